Partial Public Class ShippmentReturnList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Adds one quote to the grid. The carriers' QuoteList rows come in the grid's column order:
    ''' chk, provider, service_level_name, days, total_pricing, id_rate.
    ''' </summary>
    Private Sub fillDataGridView(quote As String())
        DataGridViewSrEnvios.Rows.Add(quote)
    End Sub

End Class
