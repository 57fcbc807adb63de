' Exports the checked rows of the planning grid to a dated CSV file, lets the user tick or untick
' every row, and saves two numeric settings per channel into m_configuration. Export flows from
' the action button into _ExportCSV, which picks rows by the grid's "chk" column, so the grid must
' have a column with that name. Both save handlers follow one order: parse and store the first
' text box, then parse and store the second.
Imports System.IO
Imports MySqlConnector
Partial Public Class WarehouseShippingPlanningReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ActionCB As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Only the "Exportar" choice does anything; any other selection, or none, leaves this handler
    ''' without effect.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim selectedAction As String = ActionCB.SelectedItem
        If selectedAction = "Exportar" Then
            _ExportCSV()
        End If

    End Sub

    Private Sub _ExportCSV()
        Dim Fulfillment As String = FulfillmentSelect.SelectedItem
        Dim CSVFolder = "C:\MerchantExport\PlanEnvios"
        If Not Directory.Exists(CSVFolder) Then
            Directory.CreateDirectory(CSVFolder)
        End If
        Dim TodaysDate As DateTime = DateTime.Now
        Dim today = TodaysDate.ToString("ddMMMyyyy")
        ' The name joins the day, the current culture's abbreviated month, the four-digit year and
        ' the selected fulfillment, so a second export on the same day with the same fulfillment
        ' replaces the earlier file.
        Dim SKUCSVFileName As String = "planenvio_" & today & "_" & Fulfillment & ".csv"
        Dim SKUCSVFile As String = CSVFolder + "\" + SKUCSVFileName

        Using writer As New StreamWriter(SKUCSVFile)
            ' Header
            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                If i > 0 Then
                    writer.Write(",")
                End If
                writer.Write(DataGridView1.Columns(i).HeaderText)
            Next
            writer.WriteLine()

            ' Data
            For Each row As DataGridViewRow In DataGridView1.Rows
                ' Convert.ToBoolean turns a Nothing value into False, so rows whose box was never
                ' touched are left out.
                Dim isActive As Boolean = Convert.ToBoolean(row.Cells("chk").Value)
                If isActive Then
                    For i As Integer = 0 To DataGridView1.Columns.Count - 1
                        If i > 0 Then
                            writer.Write(",")
                        End If
                        ' Empty cells become empty fields, and commas inside a value become
                        ' semicolons so one cell never splits into two fields.
                        Dim cellValue As Object = If(row.Cells(i).Value, String.Empty)
                        writer.Write(Convert.ToString(cellValue).Replace(",", ";"))
                    Next
                    writer.WriteLine()
                End If
            Next
        End Using

        MsgBox("Se exporto correctamente")
        ' Runs after the Using block has closed the file, so the folder shows the finished CSV.
        Process.Start("C:\MerchantExport\PlanEnvios")
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Sets each row's "chk" cell, so a following export writes every row.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim commandDatabase As New MySqlCommand
        Dim _AZCoberturaMax As String = AZCoberturaMaxTxt.Text
        Dim _AZReorden As String = AZReordenTxt.Text
        Dim azCoberturaMaxtxtValue As Decimal
        ' If this value is invalid, the method returns before the second setting is read; if only
        ' the second is invalid, the first has already been stored.
        If Decimal.TryParse(_AZCoberturaMax, azCoberturaMaxtxtValue) Then

            commandDatabase.CommandText = "UPDATE m_configuration SET `value`='" & azCoberturaMaxtxtValue & "' WHERE `name` = 'AZ_PLANNING_REPORT_COBERTURA';"
            ModelMain._InsertUpdateData(commandDatabase)
        Else
            MessageBox.Show("Por favor, ingrese un valor numérico válido para la Cobertura de Amazon.", "Valor inválido", MessageBoxButtons.OK, MessageBoxIcon.Error)
            AZCoberturaMaxTxt.Focus()
            Return
        End If

        Dim azReordenRstValue As Decimal
        If Decimal.TryParse(_AZReorden, azReordenRstValue) Then
            ' The same command object is reused, with only its CommandText replaced before the
            ' second write.
            commandDatabase.CommandText = "UPDATE m_configuration SET `value`='" & azReordenRstValue & "' WHERE `name` = 'AZ_PLANNING_REPORT_REORDEN';"
            ModelMain._InsertUpdateData(commandDatabase)
        Else
            MessageBox.Show("Por favor, ingrese un valor numérico válido para el punto de Reorden de Amazon.", "Valor inválido", MessageBoxButtons.OK, MessageBoxIcon.Error)
            AZReordenTxt.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Follows the same steps as Button3_Click, but for the two MELI setting names and their text
    ''' boxes.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim commandDatabase As New MySqlCommand
        Dim _MeliCoberturaMax As String = MeliCoberturaMaxTxt.Text
        Dim _MeliReorden As String = MeliReordenTxt.Text
        Dim meliCoberturaMaxtxtValue As Decimal
        If Decimal.TryParse(_MeliCoberturaMax, meliCoberturaMaxtxtValue) Then

            commandDatabase.CommandText = "UPDATE m_configuration SET `value`='" & meliCoberturaMaxtxtValue & "' WHERE `name` = 'MELI_PLANNING_REPORT_COBERTURA';"
            ModelMain._InsertUpdateData(commandDatabase)
        Else
            MessageBox.Show("Por favor, ingrese un valor numérico válido para la Cobertura de Mercado Libre.", "Valor inválido", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MeliCoberturaMaxTxt.Focus()
            Return
        End If

        Dim MeliReordenRstValue As Decimal
        If Decimal.TryParse(_MeliReorden, MeliReordenRstValue) Then
            commandDatabase.CommandText = "UPDATE m_configuration SET `value`='" & MeliReordenRstValue & "' WHERE `name` = 'MELI_PLANNING_REPORT_REORDEN';"
            ModelMain._InsertUpdateData(commandDatabase)
        Else
            MessageBox.Show("Por favor, ingrese un valor numérico válido para el punto de Reorden de Mercado Libre.", "Valor inválido", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MeliReordenTxt.Focus()
        End If

    End Sub


End Class
