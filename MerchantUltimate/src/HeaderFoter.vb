''' <summary>
''' The page header and footer of the pallet PDFs; the drawing is MerchantBLLWinForm.Clases.HeaderFoter.
''' </summary>
Public Class HeaderFoter
    Inherits MerchantBLLWinForm.Clases.HeaderFoter

    Public Sub New(ByVal batch As String, ByVal username As String, ByVal namerecibe As String, ByVal tipopallet As String)
        MyBase.New(batch, username, namerecibe, tipopallet)
    End Sub

End Class
