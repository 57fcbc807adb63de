' Searches inventory captures for warehouse 11 by folio or by location, fills the list view and
' shows the total quantity and the line count. The search handler builds one parameterized query
' and loads its rows through ModelMain._GetDataTable. The clear handler resets the same controls
' that the search resets when nothing is found.
Imports MySqlConnector

Public Class InventoryList

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click

        Lista.Items.Clear()

        Dim Command As New MySqlCommand

        ' The radio button decides whether TexFolio's text is matched as a folio or as a location;
        ' the two queries differ only in that filter.
        If RdbFolio.Checked = True Then
            Command.CommandText = "select c.location as ubicacion, seller_sku, product_name, ifnull(b.total,0) as total, user_fullname as Usuario from inventories_capture_header as a left join inventories_capture_detail as b on a.Capture_ID=b.Capture_ID left join inventories_locations_sydarex as c on b.inventories_location_id=c.inventoriers_locations_Id left join product as d on d.product_id=b.product_id left join user as e on a.user_id=e.user_id where a.folio = @folio and a.warehouse_id = 11 order by Capture_detail_ID;"
            Command.Parameters.AddWithValue("@folio", TexFolio.Text)
        Else
            Command.CommandText = "select c.location as ubicacion, seller_sku, product_name, ifnull(b.total,0) as total, user_fullname as Usuario from inventories_capture_header as a left join inventories_capture_detail as b on a.Capture_ID=b.Capture_ID left join inventories_locations_sydarex as c on b.inventories_location_id=c.inventoriers_locations_Id left join product as d on d.product_id=b.product_id left join user as e on a.user_id=e.user_id where c.location = @location and a.warehouse_id = 11 order by Capture_detail_ID;"
            Command.Parameters.AddWithValue("@location", TexFolio.Text)
        End If

        Dim Table As DataTable
        Table = ModelMain._GetDataTable(Command)

        ' A Nothing table counts as no records, so the fields are cleared and focus returns to
        ' TexFolio for a new entry.
        If IsNothing(Table) Then
            MsgBox("Sin registros encontrados", MsgBoxStyle.Information)
            TexSumLineas.Text = ""
            TexTotal.Text = ""
            TexFolio.Text = ""
            TexFolio.Focus()
        Else

            ' Both counters are locals, so they restart at zero on every search.
            Dim subtotal As Integer
            Dim lineas As Integer

            For Each row As DataRow In Table.Rows

                Dim lvi As New System.Windows.Forms.ListViewItem(row("ubicacion").ToString)
                lvi.SubItems.Add(row("seller_sku").ToString)
                lvi.SubItems.Add(row("product_name").ToString)
                lvi.SubItems.Add(row("total").ToString)
                lvi.SubItems.Add(row("usuario").ToString)

                Lista.Items.Add(lvi)

                ' Each total is parsed as a Double and summed, then CInt rounds to even: 3 + 2.5
                ' gives 6, and 2 + 2.5 gives 4.
                subtotal = CInt(subtotal + CDbl(row("total").ToString))
                lineas = lineas + 1
            Next

            ' A zero sum with rows present means the folio was captured with only zero totals, or
            ' with none.
            If subtotal = 0 Then
                MsgBox("Folio Capturado en Blanco", MsgBoxStyle.Information)
            End If

            TexTotal.Text = CStr(subtotal)
            TexSumLineas.Text = CStr(lineas)

        End If

    End Sub

    ''' <summary>
    ''' Resets the list, both sums and the search box, the same reset used when no records are
    ''' found.
    ''' </summary>
    Private Sub BtnLimpiar_Click(sender As Object, e As EventArgs) Handles BtnLimpiar.Click

        Lista.Items.Clear()
        TexSumLineas.Text = ""
        TexTotal.Text = ""
        TexFolio.Text = ""
        TexFolio.Focus()

    End Sub

End Class
