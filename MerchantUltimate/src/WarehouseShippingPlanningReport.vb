' Loads four Decimal planning settings (cobertura and reorden for AZ and Meli) from the
' m_configuration table when the form opens and shows them in text boxes. On a button click, it
' runs one of three searches, chosen by the item picked in the fulfillment combo box. The load
' handler fills the text boxes; the click handler reads only the combo box.
Imports MySqlConnector

Partial Public Class WarehouseShippingPlanningReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents FulfillmentSelect As ComboBox
    Friend WithEvents AZReordenTxt As TextBox
    Friend WithEvents AZCoberturaMaxTxt As TextBox
    Friend WithEvents MeliReordenTxt As TextBox
    Friend WithEvents MeliCoberturaMaxTxt As TextBox

    Private Sub WarehouseShippingPlanningReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim SQL_Command As New MySqlCommand
        Dim SQL_Command2 As New MySqlCommand
        Dim SQL_Command3 As New MySqlCommand
        Dim SQL_Command4 As New MySqlCommand
        ' Each setting is read with its own single-value query. CDec turns the result into a
        ' Decimal and throws if the stored value is not numeric.
        SQL_Command.CommandText = "SELECT config.`value` FROM m_configuration AS config WHERE config.`name` = 'AZ_PLANNING_REPORT_COBERTURA';"
        Dim AZPlanningReportCobertura As Decimal = CDec(ModelMain._execScalar(SQL_Command))
        SQL_Command2.CommandText = "SELECT config.`value` FROM m_configuration AS config WHERE config.`name` = 'AZ_PLANNING_REPORT_REORDEN';"
        Dim AZPlanningReportReorden As Decimal = CDec(ModelMain._execScalar(SQL_Command2))
        SQL_Command3.CommandText = "SELECT config.`value` FROM m_configuration AS config WHERE config.`name` = 'MELI_PLANNING_REPORT_COBERTURA';"
        Dim MeliPlanningReportCobertura As Decimal = CDec(ModelMain._execScalar(SQL_Command3))
        SQL_Command4.CommandText = "SELECT config.`value` FROM m_configuration AS config WHERE config.`name` = 'MELI_PLANNING_REPORT_REORDEN';"
        Dim MeliPlanningReportReorden As Decimal = CDec(ModelMain._execScalar(SQL_Command4))

        ' CStr formats with the current culture, so 1.5 may show as 1,5.
        AZCoberturaMaxTxt.Text = CStr(AZPlanningReportCobertura)
        AZReordenTxt.Text = CStr(AZPlanningReportReorden)
        MeliCoberturaMaxTxt.Text = CStr(MeliPlanningReportCobertura)
        MeliReordenTxt.Text = CStr(MeliPlanningReportReorden)
    End Sub

    'Search a base on the Fulfillment Select
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim FulfillmentSelected As String = CStr(FulfillmentSelect.SelectedItem)

        ' Only these three exact item texts start a search. Any other selection, including none,
        ' does nothing.
        Select Case FulfillmentSelected
            Case "FBA"
                _SearchFBA()
                Exit Select
            Case "FBM"
                _SearchFBM()
                Exit Select
            Case "FBM-NoFulfillment"
                _SearchFBMNoFulfillment()
                Exit Select
        End Select

    End Sub

End Class
