''' <summary>
''' Lists whole numbers from 1 to the label's maximum, then returns the chosen one to the stock-take
''' form and closes.
''' </summary>
Public Class WarehouseStockTakeMultiBoxSelector

    Private Sub WarehouseStockTakeMultiBoxSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MaxQuantity As Integer = CInt(BoxQuantityMaxLbl.Text)
        BoxQuantitySelectorCB.Items.Clear()
        ' A maximum below 1 adds nothing, leaving the list empty.
        For BoxQuantitySelect As Integer = 1 To MaxQuantity
            BoxQuantitySelectorCB.Items.Add(BoxQuantitySelect)
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        My.Forms.WarehouseStockTake.BoxQuantitySelectedLbl.Text = CStr(BoxQuantitySelectorCB.SelectedItem)
        Dispose()
    End Sub
End Class
