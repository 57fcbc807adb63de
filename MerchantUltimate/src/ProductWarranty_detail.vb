' Lets the user pick which lines of a sale order to claim under warranty for one product. The
' fields are set before the form loads; Load then runs one query chosen by warranty type and fills
' a grid with one row per sale line, or per kit component when the type is 5. The user ticks rows
' and may lower the editable quantity, which CellValidating keeps between 1 and the current cell
' value. Button1 copies the ticked rows into productos_seleccinados and closes the form, so
' whoever opened the form reads that table afterwards.
Imports MySqlConnector
Public Class ProductWarranty_detail
    ''' <summary>
    ''' Read by Load and passed to the query, so it must be assigned before the form is shown.
    ''' </summary>
    Public product_id As Integer
    Public sale_order_id As Integer
    ''' <summary>
    ''' Picks the query and which grid columns are visible: 3 gives one row per sale line, 5 expands
    ''' a kit into its components. It is also copied into every selected row.
    ''' </summary>
    Public warranty_type_id As Integer
    Public warranty_user_id As Integer
    ''' <summary>
    ''' The comments and the user id are not used by the form itself; Button1 copies them into each
    ''' selected row.
    ''' </summary>
    Public warranty_comments As String
    ''' <summary>
    ''' Output table. It gets its columns in Load and its rows in Button1_Click, one row per ticked
    ''' grid row.
    ''' </summary>
    Public productos_seleccinados As DataTable = New DataTable
    Private Sub ProductWarranty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        ' For an Integer, comparing with Nothing means comparing with 0. A zero product_id
        ' therefore skips both the grid load and the column setup of productos_seleccinados.
        If product_id <> Nothing Then
            _ProductWarranty_Load(product_id, sale_order_id, warranty_type_id)
            productos_seleccinados.Columns.Add("var_sale_order_origen_warranty_id")
            productos_seleccinados.Columns.Add("var_sale_order_detail_origen_warranty_id")
            productos_seleccinados.Columns.Add("var_quantity_detail")
            productos_seleccinados.Columns.Add("var_warranty_type_id")
            productos_seleccinados.Columns.Add("var_comments_warranty")
            productos_seleccinados.Columns.Add("var_user_warranty_id")
            productos_seleccinados.Columns.Add("var_kit_product_id")

        End If

    End Sub
    ''' <summary>
    ''' Builds the query for the warranty type, runs it through ModelMain._GetDataTable, lays out
    ''' the grid columns by hand and then adds rows one by one from the result.
    ''' </summary>
    Private Sub _ProductWarranty_Load(ByVal product_id As Integer,
                                      ByVal sale_order_id As Integer,
                                      ByVal warranty_type_id As Integer)
        Dim dt_details As DataTable
        Dim cmd_detail As New MySqlCommand

        ' Clearing the columns and the DataSource first lets the manual layout below start from an
        ' empty grid.
        DataGridProductWarranty.Columns.Clear()
        DataGridProductWarranty.DataSource = Nothing

        If warranty_type_id = 3 Then
            ' Type 3 reports the sold product itself: kit_product_id repeats product_id, qty
            ' equals the sold quantity, qty_for_kit is 0, and the two stock sums cover that
            ' product at two locations.
            cmd_detail.CommandText = "SELECT
	                            a.sale_order_id,
	                            a.sale_order_detail_id,
	                            b.product_id,
	                            b.product_id AS kit_product_id,
	                            b.seller_sku,
	                            b.product_name,
	                            a.quantity AS qty_sod,
                                a.quantity as qty,
	                            0 AS qty_for_kit,
	                            ( SELECT sum( `pi_x5`.`quantity` ) FROM `merchantu`.`product_location` `pi_x5` WHERE `pi_x5`.`product_id` = b.`product_id` AND `pi_x5`.`location_id` = 4 ) AS qty_available_sydarex,
	                            ( SELECT sum( `pi_x5`.`quantity` ) FROM `merchantu`.`product_location` `pi_x5` WHERE `pi_x5`.`product_id` = b.`product_id` AND `pi_x5`.`location_id` = 398 ) AS qty_available_CTI,
                                b.is_kit
                            FROM
	                            sale_order_detail AS a
	                            LEFT JOIN product AS b ON a.product_id = b.product_id
                            WHERE  sale_order_id = @sale_order_id and a.product_id = @product_id"
        ElseIf warranty_type_id = 5 Then

            ' Type 5 joins product_kit, so there is one row per component of the sold kit. qty is
            ' sold kits times the pieces per kit; for example, 2 kits of a kit needing 3 pieces
            ' gives qty_sod 2, qty_for_kit 3 and qty 6. The stock sums are taken for the
            ' component, not for the kit.
            cmd_detail.CommandText = "SELECT
	                            a.sale_order_id,
	                            a.sale_order_detail_id,
	                            b.product_id,
	                            c.kit_product_id,
	                            d.seller_sku,
	                            d.product_name,
	                            a.quantity AS qty_sod,
	                            a.quantity * c.quantity AS qty,
	                            c.quantity AS qty_for_kit,
	                            ( SELECT sum( `pi_x5`.`quantity` ) FROM `merchantu`.`product_location` `pi_x5` WHERE `pi_x5`.`product_id` = c.`kit_product_id` AND `pi_x5`.`location_id` = 4 ) AS qty_available_sydarex,
	                            ( SELECT sum( `pi_x5`.`quantity` ) FROM `merchantu`.`product_location` `pi_x5` WHERE `pi_x5`.`product_id` = c.`kit_product_id` AND `pi_x5`.`location_id` = 398 ) AS qty_available_CTI,
                                b.is_kit
                            FROM
	                            sale_order_detail AS a
	                            LEFT JOIN product AS b ON a.product_id = b.product_id
	                            LEFT JOIN product_kit AS c ON b.product_id = c.product_id
	                            LEFT JOIN product AS d ON d.product_id = c.kit_product_id 
                            WHERE sale_order_id = @sale_order_id and a.product_id = @product_id"

        End If
        ' Both queries use the same two named parameters, so they are added once after the text is
        ' chosen.
        cmd_detail.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd_detail.Parameters.AddWithValue("@product_id", product_id)

        dt_details = ModelMain._GetDataTable(cmd_detail)

        DataGridProductWarranty.AutoGenerateColumns = False
        ' Creates 12 plain columns at indexes 0 to 11. Inserting the checkbox at index 0 shifts
        ' them to 1 to 12, which is why the code below addresses indexes 1 to 12.
        DataGridProductWarranty.ColumnCount = 12

        Dim chk As New DataGridViewCheckBoxColumn

        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"

        ' The checkbox is named chk, and Button1_Click finds it by that name.
        DataGridProductWarranty.Columns.Insert(0, chk)

        DataGridProductWarranty.Columns(1).Name = "sale_order_id"
        DataGridProductWarranty.Columns(1).HeaderText = "sale_order_id"
        DataGridProductWarranty.Columns(1).DataPropertyName = "sale_order_id"
        DataGridProductWarranty.Columns(1).ReadOnly = True
        DataGridProductWarranty.Columns(1).Visible = False

        DataGridProductWarranty.Columns(2).Name = "sale_order_detail_id"
        DataGridProductWarranty.Columns(2).HeaderText = "sale_order_detail_id"
        DataGridProductWarranty.Columns(2).DataPropertyName = "sale_order_detail_id"
        DataGridProductWarranty.Columns(2).ReadOnly = True
        DataGridProductWarranty.Columns(2).Visible = False

        DataGridProductWarranty.Columns(3).Name = "produc_id"
        DataGridProductWarranty.Columns(3).HeaderText = "produc_id"
        DataGridProductWarranty.Columns(3).DataPropertyName = "produc_id"
        DataGridProductWarranty.Columns(3).ReadOnly = True
        DataGridProductWarranty.Columns(3).Visible = True

        DataGridProductWarranty.Columns(4).Name = "kit_product_id"
        DataGridProductWarranty.Columns(4).HeaderText = "kit_product_id"
        DataGridProductWarranty.Columns(4).DataPropertyName = "kit_product_id"
        DataGridProductWarranty.Columns(4).ReadOnly = True
        If warranty_type_id = 5 Then
            DataGridProductWarranty.Columns(4).Visible = True
        Else
            DataGridProductWarranty.Columns(4).Visible = False
        End If

        DataGridProductWarranty.Columns(5).Name = "seller_sku"
        DataGridProductWarranty.Columns(5).HeaderText = "sku"
        DataGridProductWarranty.Columns(5).DataPropertyName = "seller_sku"
        DataGridProductWarranty.Columns(5).ReadOnly = True
        DataGridProductWarranty.Columns(5).Visible = True

        DataGridProductWarranty.Columns(6).Name = "product_name"
        DataGridProductWarranty.Columns(6).HeaderText = "producto"
        DataGridProductWarranty.Columns(6).DataPropertyName = "product_name"
        DataGridProductWarranty.Columns(6).ReadOnly = True
        DataGridProductWarranty.Columns(6).Visible = True

        DataGridProductWarranty.Columns(7).Name = "qty_sod"
        DataGridProductWarranty.Columns(7).HeaderText = "Cantidad Kits"
        DataGridProductWarranty.Columns(7).DataPropertyName = "qty_sod"
        DataGridProductWarranty.Columns(7).ReadOnly = True
        If warranty_type_id = 5 Then
            DataGridProductWarranty.Columns(7).Visible = True
        Else
            DataGridProductWarranty.Columns(7).Visible = False
        End If

        DataGridProductWarranty.Columns(8).Name = "qty"
        DataGridProductWarranty.Columns(8).HeaderText = "Cantidad Piezas"
        DataGridProductWarranty.Columns(8).DataPropertyName = "qty"
        ' qty is the only data column left editable. CellValidating and CellFormatting both look
        ' it up by the name qty.
        DataGridProductWarranty.Columns(8).ReadOnly = False
        DataGridProductWarranty.Columns(8).Visible = True

        DataGridProductWarranty.Columns(9).Name = "qty_for_kit"
        DataGridProductWarranty.Columns(9).HeaderText = "Cantida Requerida para Kit"
        DataGridProductWarranty.Columns(9).DataPropertyName = "qty_for_kit"
        DataGridProductWarranty.Columns(9).ReadOnly = True
        If warranty_type_id = 5 Then
            DataGridProductWarranty.Columns(9).Visible = True
        Else
            DataGridProductWarranty.Columns(9).Visible = False
        End If

        DataGridProductWarranty.Columns(10).Name = "qty_available_Sydarex"
        DataGridProductWarranty.Columns(10).HeaderText = "inv_Sydarex"
        DataGridProductWarranty.Columns(10).DataPropertyName = "qty_available_Sydarex"
        DataGridProductWarranty.Columns(10).ReadOnly = True
        DataGridProductWarranty.Columns(10).Visible = True

        DataGridProductWarranty.Columns(11).Name = "qty_onhand_CTI"
        DataGridProductWarranty.Columns(11).HeaderText = "inv_CTI"
        DataGridProductWarranty.Columns(11).DataPropertyName = "qty_onhand_CTI"
        DataGridProductWarranty.Columns(11).ReadOnly = True
        DataGridProductWarranty.Columns(11).Visible = True

        DataGridProductWarranty.Columns(12).Name = "is_kit"
        DataGridProductWarranty.Columns(12).HeaderText = "is_kit"
        DataGridProductWarranty.Columns(12).DataPropertyName = "is_kit"
        DataGridProductWarranty.Columns(12).ReadOnly = True
        DataGridProductWarranty.Columns(12).Visible = False

        ' A Nothing result adds no rows and shows no message. An empty result shows the message
        ' below instead.
        If Not dt_details Is Nothing Then
            Dim Cont As Object = 0
            Dim qty_sod As Integer
            Dim qty As Integer
            Dim qty_for_kit As Integer
            Dim qty_available_Sydarex As Integer
            Dim qty_onhand_CTI As Integer
            Dim is_kit As Integer
            Cont = dt_details.Rows.Count

            If Cont = 0 Then

                MsgBox("Sin resultados en la busqueda, el producto no se encuentra la tabla de Kits", MsgBoxStyle.Critical, "Sin resultados")

            Else
                lbl_sale_order_id_valor.Text = sale_order_id

                For Each row As DataRow In dt_details.Rows

                    ' Each nullable column is read as 0 when it is DBNull, so that the Integer
                    ' assignments do not fail. This covers the LEFT JOINs and the stock SUMs that
                    ' find no rows.
                    If IsDBNull(row("is_kit")) Then
                        is_kit = 0
                    Else
                        is_kit = row("is_kit")
                    End If

                    ' For type 5 the product must carry the kit flag. is_kit comes from the sold
                    ' product, so it is the same on every row, and the check therefore stops on
                    ' the first row. Return leaves the grid with any rows added so far.
                    If warranty_type_id = 5 Then
                        If Not is_kit = "1" Then
                            MsgBox("Sin resultados en la busqueda, el producto no tiene la bandera de Kit", MsgBoxStyle.Critical, "Sin resultados")
                            Return

                        End If
                    End If

                    If IsDBNull(row("qty_sod")) Then
                        qty_sod = 0
                    Else
                        qty_sod = row("qty_sod")
                    End If

                    If IsDBNull(row("qty")) Then
                        qty = 0
                    Else
                        qty = row("qty")
                    End If


                    If IsDBNull(row("qty_for_kit")) Then
                        qty_for_kit = 0
                    Else
                        qty_for_kit = row("qty_for_kit")
                    End If

                    If IsDBNull(row("qty_available_Sydarex")) Then
                        qty_available_Sydarex = 0
                    Else
                        qty_available_Sydarex = row("qty_available_Sydarex")
                    End If

                    If IsDBNull(row("qty_available_CTI")) Then
                        qty_onhand_CTI = 0
                    Else
                        qty_onhand_CTI = row("qty_available_CTI")
                    End If

                    ' The values fill the grid columns by position, starting with the checkbox at
                    ' index 0. False and the numbers are stored as strings.
                    Dim ro As String() = New String() {False, row("sale_order_id").ToString(), row("sale_order_detail_id").ToString(), row("product_id").ToString(), row("kit_product_id").ToString(), row("seller_sku").ToString(), row("product_name").ToString(), qty_sod, qty, qty_for_kit, qty_available_Sydarex, qty_onhand_CTI}
                    DataGridProductWarranty.Rows.Add(ro)

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks every grid row and copies each ticked one into productos_seleccinados. The form closes
    ''' only if at least one row was copied.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim row As DataRow
        Dim rows_selected As Integer
        rows_selected = DataGridProductWarranty.Rows.Count - 1

        For i As Integer = 0 To rows_selected

            ' An unticked checkbox cell may hold Nothing, which VB converts to False in this test.
            If DataGridProductWarranty.Rows(i).Cells("chk").Value Then
                row = productos_seleccinados.NewRow

                row.Item("var_sale_order_origen_warranty_id") = DataGridProductWarranty.Rows(i).Cells("sale_order_id").Value
                row.Item("var_sale_order_detail_origen_warranty_id") = DataGridProductWarranty.Rows(i).Cells("sale_order_detail_id").Value
                ' This takes the qty shown in the grid, including any edit the user made, not the
                ' quantity from the query.
                row.Item("var_quantity_detail") = DataGridProductWarranty.Rows(i).Cells("qty").Value
                row.Item("var_warranty_type_id") = warranty_type_id
                row.Item("var_comments_warranty") = warranty_comments
                row.Item("var_user_warranty_id") = warranty_user_id
                ' For type 3 this is the product itself; for type 5 it is the component of the
                ' kit.
                row.Item("var_kit_product_id") = DataGridProductWarranty.Rows(i).Cells("kit_product_id").Value
                productos_seleccinados.Rows.Add(row)

            End If
        Next

        ' The count covers the whole table, so rows added by an earlier click also count.
        If productos_seleccinados.Rows.Count = 0 Then
            MsgBox("Debe de selecionar por lo menos una registro para crear la garantia.", MsgBoxStyle.Critical, "Sin resultados")
        Else
            Close()
        End If

    End Sub
    ''' <summary>
    ''' Runs before an edited cell is committed. For the qty column, the typed text must be a
    ''' positive integer and no larger than the value the cell holds before the edit.
    ''' </summary>
    Private Sub DataGridProductWarranty_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridProductWarranty.CellValidating
        ' Verificar las columnas específicas
        If DataGridProductWarranty.Columns(e.ColumnIndex).Name = "qty" Then
            ' Obtener el valor de la celda que se está validando
            Dim newValue As String = e.FormattedValue.ToString()

            ' Validar el valor de la celda
            If Not IsValidValue(newValue) OrElse Integer.Parse(newValue) <= 0 Then
                ' Si el valor no es válido, cancelar la edición y mostrar un mensaje de error
                DataGridProductWarranty.Rows(e.RowIndex).ErrorText = "El valor no es válido"
                ' Cancelling keeps the cell in edit mode until an acceptable value is typed. The
                ' row's ErrorText shows the reason.
                e.Cancel = True
            Else
                ' Leer el valor actual de la columna qty
                Dim referenceValue As String = DataGridProductWarranty.Rows(e.RowIndex).Cells("qty").Value

                ' Comparar los valores de las columnas
                If Not IsMinor(referenceValue, newValue) Then

                    ' Si el nuevo valor es mayor, cancelar la edición y mostrar un mensaje de error
                    DataGridProductWarranty.Rows(e.RowIndex).ErrorText = "El valor tiene que ser menor o igual"
                    ' Zero and negative numbers are already rejected by the first check.
                    e.Cancel = True
                Else
                    ' Si el valor es válido, borrar cualquier mensaje de error
                    DataGridProductWarranty.Rows(e.RowIndex).ErrorText = String.Empty
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True exactly when Integer.TryParse succeeds. Surrounding spaces and a sign are
    ''' accepted, while decimals and empty text are not.
    ''' </summary>
    Public Function IsValidValue(ByVal value As String) As Boolean
        ' Intentar convertir el valor a un entero
        Dim intValue As Integer
        If Integer.TryParse(value, intValue) Then
            ' Si se puede convertir a un entero, el valor es válido
            Return True
        Else
            ' Si no se puede convertir a un entero, el valor no es válido
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when value2 is less than or equal to value1. If either string cannot be parsed,
    ''' the exception is caught and the result is False, so the edit is rejected.
    ''' </summary>
    Public Function IsMinor(ByVal value1 As String, ByVal value2 As String) As Boolean
        ' Comprobar si el segundo valor es menor o igual al primero
        Try
            If Integer.Parse(value2) <= Integer.Parse(value1) Then


                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Paints the qty cells cyan to mark the one editable quantity column. Cells in other columns
    ''' keep their default colour.
    ''' </summary>
    Private Sub DataGridProductWarranty_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridProductWarranty.CellFormatting
        Try


            ' Verificar las columnas específicas
            If DataGridProductWarranty.Columns(e.ColumnIndex).Name = "qty" Then
                e.CellStyle.BackColor = Color.Cyan
            End If
        Catch ex As Exception
        End Try

    End Sub


End Class
