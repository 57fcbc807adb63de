' Reads the KPI assignments view into a DataSet that becomes the chart's data source, then adds
' two bar series, "Q1" and "Q2", whose points are set directly in code. Loading the form is what
' triggers this.
Imports Telerik.Charting
Imports Telerik.WinControls.UI
Public Class FrmKpis

    ''' <summary>
    ''' Each call adds two more series without removing existing ones, so a second call duplicates
    ''' the bars.
    ''' </summary>
    Public Sub CargaDatos()

        Dim SqlCmd2 As MySqlConnector.MySqlCommand
        SqlCmd2 = New MySqlConnector.MySqlCommand
        SqlCmd2.CommandText = "SELECT * from vw_kpis_asignaciones"
        Dim ds_asignacionesdata As DataSet

        ds_asignacionesdata = ModelMain._GetDataSet(SqlCmd2, "ds_asignaciones_list")
        Me.RadChartView1.DataSource = ds_asignacionesdata

        ' The arguments name the value and category members; with points added directly, 177 and
        ' "Harley" become bar height and category.
        Dim Serie1 As BarSeries = New BarSeries("Performance", "RepresentativeName")

        Serie1.Name = "Q1"

        Serie1.DataPoints.Add(New CategoricalDataPoint(177, "Harley"))
        Serie1.DataPoints.Add(New CategoricalDataPoint(128, "White"))
        Serie1.DataPoints.Add(New CategoricalDataPoint(143, "Smith"))
        Serie1.DataPoints.Add(New CategoricalDataPoint(111, "Jones"))
        Serie1.DataPoints.Add(New CategoricalDataPoint(118, "Marshall"))

        Me.RadChartView1.Series.Add(Serie1)

        ' Reusing the same category names places Q2 bars beside Q1 bars, so "Harley" shows 177 and
        ' 153.
        Dim Serie2 As BarSeries = New BarSeries("Performance", "RepresentativeName")

        Serie2.Name = "Q2"

        Serie2.DataPoints.Add(New CategoricalDataPoint(153, "Harley"))
        Serie2.DataPoints.Add(New CategoricalDataPoint(141, "White"))
        Serie2.DataPoints.Add(New CategoricalDataPoint(130, "Smith"))
        Serie2.DataPoints.Add(New CategoricalDataPoint(88, "Jones"))
        Serie2.DataPoints.Add(New CategoricalDataPoint(109, "Marshall"))

        Me.RadChartView1.Series.Add(Serie2)

    End Sub


    ''' <summary>
    ''' Load fires once per form instance, so the chart is filled as the form first opens.
    ''' </summary>
    Private Sub FrmKpis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargaDatos()
    End Sub
End Class
