Partial Public Class ShippmentReturnList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Adds one quote to the grid. The carriers' QuoteList rows come in the grid's column order:
    ''' chk, provider, service_level_name, days, total_pricing, id_rate; what a quote has past them
    ''' (box, zip code) stays out, as .NET leaves it (Mono would add cells for it).
    ''' </summary>
    Private Sub fillDataGridView(quote As String())
        DataGridViewSrEnvios.Rows.Add(quote.Take(DataGridViewSrEnvios.ColumnCount).ToArray())
    End Sub

End Class
