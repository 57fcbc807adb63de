' Quotes every configured carrier for the current sale order and shows the offers in a grid,
' cheapest first. The order is loaded through a stored procedure and the sender from a fixed
' warehouse row. Each carrier then gets UpdateProps and an asynchronous quote, and all quotes are
' awaited together. The non-empty results are flattened into grid rows, sorted by price, and
' passed to _getCheaper. Both buttons stay disabled while this runs and are re-enabled before each
' early return and at the end.
Imports MySqlConnector
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MerchantUltimate.MerchantUltimate
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Converters
Imports Telerik.WinControls.Data
Partial Public Class ShippmentReturnList
    Inherits RadForm

    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Clearing first means that when no carrier covers the order, the row count below is zero.
        DataGridViewSrEnvios.Rows.Clear()
        Button1.Enabled = False
        btnCreateLabel.Enabled = False

        Dim quotes As New List(Of String())
        Dim orderCommand As New MySqlCommand("CALL SP_Merch_Get_Shippment_Info(@orderId)")
        orderCommand.Parameters.AddWithValue("@orderId", SaleOrderIdLbl.Text)
        ' _transientDT is reused for the warehouse query, so _order must be built before that
        ' query replaces it.
        _transientDT = ModelMain._GetDataTable(orderCommand)
        If _transientDT IsNot Nothing Then
            _order = New Models.DB.RequiredCarriersProps(_transientDT)
        Else
            RadMessageBox.Show("No pudo cargar la indormación del pedido, intentelo de nuevo.", "Error al cargar la orden", MessageBoxButtons.OK, RadMessageIcon.Error)
            Button1.Enabled = True
            btnCreateLabel.Enabled = True
            Return
        End If

        _transientDT = ModelMain._GetDataTable(New MySqlCommand("select * from warehouse where warehouse_id = 34"))
        If _transientDT IsNot Nothing Then
            _sender = New Models.DB.TableWarehouse(_transientDT)
        Else
            RadMessageBox.Show("No pudo cargar la indormación del almacen, intentelo de nuevo.", "Error al cargar almacen", MessageBoxButtons.OK, RadMessageIcon.Error)
            Button1.Enabled = True
            btnCreateLabel.Enabled = True
            Return
        End If

        _quoteList.Clear()

        Dim quoteTasks As New List(Of Task(Of List(Of String())))

        For Each _carrier In _carrierList
            ' UpdateProps runs before each carrier's quote is started, so every quote starts from
            ' refreshed properties.
            UpdateProps(_carrier)
            quoteTasks.Add(_carrier.QuoteListAsync())
        Next

        ' Esperar todas las cotizaciones y extraer los resultados
        Dim results As List(Of String())()
        Try
            ' WhenAll fails if any single quote fails, so one failing carrier discards every other
            ' carrier's offers as well. Results come back in the same order as quoteTasks.
            results = Await Task.WhenAll(quoteTasks)
        Catch ex As Exception
            RadMessageBox.Show("No se pudieron obtener las cotizaciones, intentelo de nuevo.", "Error al cotizar", MessageBoxButtons.OK, RadMessageIcon.Error)
            Button1.Enabled = True
            btnCreateLabel.Enabled = True
            Return
        End Try

        quotes.Clear()

        For Each _quote As List(Of String()) In results

            ' A carrier that returns Nothing or an empty list adds no rows.
            If _quote IsNot Nothing Then

                If _quote.Count > 0 Then

                    For Each _q In _quote
                        quotes.Add(_q)
                    Next

                End If


            End If
        Next

        quotes.ForEach(Sub(_quote)
                           fillDataGridView(_quote)
                       End Sub)

        If DataGridViewSrEnvios.Rows.Count = 0 Then
            RadMessageBox.Show("No se encontro cobertura en ninguna paquetera.", "Pedido sin cobertura", MessageBoxButtons.OK, RadMessageIcon.Error)
        Else
            Dim dataGridViewRows = DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow)()
            ' Column 4 must parse as a number. For example, rows priced 210 and 150.5 end up
            ' ordered 150.5 then 210.
            Dim filteredOrderedRows = dataGridViewRows.Where(Function(row) Not row.IsNewRow).OrderBy(Function(row) Double.Parse(CStr(row.Cells(4).Value)))
            Dim sortedRowList = filteredOrderedRows.ToList()

            Dim sortedRows = DataGridViewSrEnvios.Rows
            Debug.WriteLine(DataGridViewSrEnvios.Rows.Count)
            ' The original row objects stay in sortedRowList after the clear, so their values can
            ' still be copied into the new rows.
            sortedRows.Clear()
            Dim _cloneItems As DataGridViewRow
            For Each item In sortedRowList
                _cloneItems = item.Clone
                sortedRows.Add(New Object() {_cloneItems})
                For index = 0 To item.Cells.Count - 1
                    ' Each cell is copied from the original row, replacing whatever Add placed
                    ' there.
                    sortedRows(sortedRows.Count - 1).Cells(index).Value = item.Cells(index).Value
                Next
            Next

            _getCheaper()

        End If

        Button1.Enabled = True
        btnCreateLabel.Enabled = True

    End Sub

End Class
