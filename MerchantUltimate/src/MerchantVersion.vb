''' <summary>
''' Shows the program's version (the assembly's product version, as the main window's title).
''' </summary>
Public Class MerchantVersion

    Private Sub MerchantVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        VersionLbl.Text = "Versión: " & Application.ProductVersion
    End Sub

End Class
