''' <summary>
''' Takes two typed quantities for the barcode in CodebarLbl and checks their product against the
''' remaining requested amount. If it fits, it calls WarehouseEmbarqueRetail._AddItemsToGrid once
''' per unit of the first quantity, then disposes the form.
''' </summary>
Public Class WarehouseEmbarqueRetailBoxes
    Private Sub WarehouseEmbarqueRetailBoxes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CartonQuantityTxt.Select()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim CodebarText As String
        Dim CartonQuantity As Integer
        Dim MasterCartonQuantity As Integer
        Dim CantidadLineaOrden As Integer
        Dim CantidadLineaOrdenRegistrada As Integer
        Dim CantidadMaxima As Integer

        CodebarText = CodebarLbl.Text
        ' Quantities typed by the user are parsed; empty or non-numeric text stops the handler.
        If Not Integer.TryParse(CartonQuantityTxt.Text, CartonQuantity) OrElse Not Integer.TryParse(MasterCartonQuantityTxt.Text, MasterCartonQuantity) Then
            MsgBox("La cantidad no es valida")
            Exit Sub
        End If

        ' Label texts convert to Integer implicitly, so non-numeric text throws instead of showing
        ' a message.
        CantidadLineaOrden = TotalQuantityRequestedLbl.Text
        CantidadLineaOrdenRegistrada = ScannedQuantityLbl.Text

        ' For example, 3 and 12 give 36.
        CantidadMaxima = CartonQuantity * MasterCartonQuantity

        ' With 50 requested and 20 already recorded, 36 + 20 = 56 exceeds 50 and is rejected,
        ' while 30 would pass.
        If CantidadMaxima + CantidadLineaOrdenRegistrada > CantidadLineaOrden Then
            MsgBox("La cantidad es mayor a la solicitada")
            Exit Sub
        End If

        ' Zero or negative CartonQuantity adds no rows but still disposes the form.
        For index = 1 To CartonQuantity
            WarehouseEmbarqueRetail._AddItemsToGrid(CodebarText, MasterCartonQuantity)
        Next
        Me.Dispose()
    End Sub
End Class
