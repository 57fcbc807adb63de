' Inventory reconciliation form: when it loads, it fills the SKU box with product suggestions. A
' search reads either the whole reconciliation view or one product's rows into the grid. Export
' then writes the same table to a timestamped Excel file. The shared dt field links search and
' export, so an export writes whatever the most recent successful search loaded.
Imports MerchantBLLWinForm
Imports MySqlConnector
Imports Telerik.WinControls.UI.Data

Public Class InventoryReportConciliation_vb
    Private Sub InventoryReportConciliation_vb_Load(sender As Object, e As EventArgs) Handles Me.Load
        CargaProductos()
        Me.MdiParent = MDIParent1
    End Sub
    ''' <summary>
    ''' Holds the table last shown in dgvConciliation; it stays Nothing until BtnBuscar_Click loads
    ''' a result.
    ''' </summary>
    Dim dt As DataTable

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Dim fechaActual As DateTime = DateTime.Now

        ' Define la carpeta de destino
        Dim carpetaDestino As String = "C:\MerchantExport"

        ' Verifica si la carpeta no existe, en cuyo caso la crea
        If Not System.IO.Directory.Exists(carpetaDestino) Then
            System.IO.Directory.CreateDirectory(carpetaDestino)
        End If

        Dim expRepColec As New Exporta_dt_to_excel
        ' Define la ruta del archivo
        Dim rutaArchivo As String = carpetaDestino & "\" & "Concilizacion_Inventario_" & fechaActual.ToString("yyyyMMddHHmmss") & ".xlsx"
        If expRepColec.GeneraExcel(dt, rutaArchivo) = False Then
            MsgBox(" Error al generar el archivo, consulta a tu area de IT")
        Else
            ' Opens the new workbook with whatever program the system associates with .xlsx.
            Process.Start(rutaArchivo)
        End If
    End Sub
    Sub CargaProductos()


        Dim Selectproductos As New MySqlCommand With {
                    .CommandText = "SELECT * from vw_productos_inventario"
                }
        Dim ds_productos_list As DataSet = _GetDataSet(Selectproductos, "ds_productos_list")
        LoadProductosListSuggestByProductName(ds_productos_list)
    End Sub

    Private Sub LoadProductosListSuggestByProductName(ds_productos_list As DataSet)

        Dim sugerencias As New AutoCompleteStringCollection()
        Dim i As Integer


        For i = 0 To ds_productos_list.Tables(0).Rows.Count - 1
            ' Each suggestion reads "Producto *product_id -> Adicional". BtnBuscar_Click relies on
            ' this layout: product_id is the only text between "*" and " -".
            sugerencias.Add(ds_productos_list.Tables(0).Rows(i).Item("Producto").ToString & " *" & ds_productos_list.Tables(0).Rows(i).Item("product_id").ToString & " -> " & ds_productos_list.Tables(0).Rows(i).Item("Adicional").ToString)
            ' Lets the form handle pending messages while the loop runs, so a long product list
            ' does not freeze the UI.
            Application.DoEvents()
        Next

        TexSku.AutoCompleteSource = AutoCompleteSource.CustomSource
        TexSku.AutoCompleteCustomSource = sugerencias
        TexSku.AutoCompleteMode = AutoCompleteMode.SuggestAppend

    End Sub

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        Dim valor As String
        Try
            ' If nothing is selected, SelectedItem is Nothing and this throws; the catch turns
            ' that into an empty action.
            valor = ActionMerchantCB.SelectedItem.Text
        Catch ex As Exception
            valor = ""
        End Try
        If valor = "" Then
            MsgBox("Seleccione una accion valida", vbInformation, "Aviso")
            Exit Sub
        End If

        '---------------------------------------------------------------
        If valor = "TODOS" Then
            Dim cmd As New MySqlCommand With {
                        .CommandText = "select * from vw_Conciliacion_fenvevia_sydarex_new ORDER BY product_id"
                    }
            Dim ds_conciliacion As DataSet = _GetDataSet(cmd, "ds_conciliacion")
            dgvConciliation.DataSource = ds_conciliacion.Tables(0)
            dt = ds_conciliacion.Tables(0)

        ElseIf valor = "SKU UNICO" Then
            Dim cmd As New MySqlCommand
            ' Uses the "*" and " -" delimiters from the suggestion text, so "Shirt *123 -> Blue"
            ' yields "123".
            Dim sku As String = _ScrapBetween(TexSku.Text, "*", " -")
            Dim ds_product As DataSet = buscarProducto(sku)
            ' An empty or unknown id stops here, before the view is queried, so the previous grid
            ' and dt stay in place.
            If sku = "" OrElse ds_product.Tables(0).Rows.Count = 0 Then
                MsgBox("Producto invalido", vbCritical, "Sin resultados")
                TexSku.Focus()
                Exit Sub
            End If
            ' The id is taken from the row the database returned rather than from the typed text;
            ' Rows(0) is safe because the count was checked above.
            cmd.CommandText = "select * from vw_Conciliacion_fenvevia_sydarex_new where product_id = " & ds_product.Tables(0).Rows(0).Item("product_id")

            Dim ds_conciliacion As DataSet = _GetDataSet(cmd, "ds_conciliacion")
            dgvConciliation.DataSource = ds_conciliacion.Tables(0)
            dt = ds_conciliacion.Tables(0)

        End If

        '--------------------------------------------------------

        TexSku.Text = ""
    End Sub
    Function buscarProducto(product_id) As DataSet

        Dim Selectproductos As New MySqlCommand With {
                    .CommandText = "SELECT a.product_id, seller_sku as producto, product_name as adicional, a.codebar  FROM product as a where product_id=@product_id"
                }
        ' Passed as a parameter, so the typed id cannot change the SQL text.
        Selectproductos.Parameters.AddWithValue("@product_id", product_id)

        Return _GetDataSet(Selectproductos, "ds_product_list")

    End Function

    Private Sub ActionMerchantCB_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles ActionMerchantCB.SelectedIndexChanged
        ' Clears the SKU box so text from the previous action does not carry over into a search
        ' with the new one.
        TexSku.Text = ""
    End Sub


End Class
