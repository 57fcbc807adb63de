' What the test classes share.
Friend Module TestKit

    Friend Const Api As String = "http://127.0.0.1:8089"
    Friend ReadOnly Rnd As New Random()

    Friend ReadOnly Property Forms As Global.MerchantUltimate.My.MyProject.MyForms
        Get
            Return Global.MerchantUltimate.My.MyProject.Forms
        End Get
    End Property

    Friend Function Sql(text As String, ParamArray values() As Object) As String
        Using cn As New MySqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("db_conn").ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(text, cn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return Convert.ToString(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ' The admin logged in, as Loginfrm leaves it.
    Friend Sub LogIn()
        Forms.MDIParent1.UserID_lbl.Text = "1"
        Dim user As New DataSet
        Using da As New MySqlDataAdapter("SELECT * FROM `user` WHERE user_id = 1", System.Configuration.ConfigurationManager.ConnectionStrings("db_conn").ConnectionString)
            da.Fill(user)
        End Using
        ModelUser.ds_userinfo = user
    End Sub

    ' A private handler or routine of a form, called as the program calls it; what it returns.
    Friend Function Raise(form As Object, handler As String, ParamArray args() As Object) As Object
        Return form.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, args)
    End Function

    ' The outside service's own side of a test's setting (what the marketplace has before the
    ' program asks), straight to the stand-in server.
    Friend Function Http(url As String, Optional body As String = Nothing, Optional bearer As String = Nothing, Optional contentType As String = "application/json") As String
        Using wc As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
            If bearer IsNot Nothing Then wc.Headers("Authorization") = "Bearer " & bearer
            If body Is Nothing Then Return wc.DownloadString(url)
            wc.Headers("Content-Type") = contentType
            Return wc.UploadString(url, body)
        End Using
    End Function

End Module

' Answers what a form asks while a test runs (under Mono a message box, an InputBox and a file
' dialog are forms): a message box with the first of the given buttons it has, keeping its text in
' Shown; an InputBox with Answer; a file dialog with FileName.
Friend NotInheritable Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Public FileName As String
    Public Answer As String = ""
    Private ReadOnly buttons() As String
    Private WithEvents Tick As New Timer With {.Interval = 100, .Enabled = True}

    Public Sub New(ParamArray buttons() As String)
        Me.buttons = If(buttons.Length = 0, {"OK"}, buttons)
    End Sub

    Private Shared Iterator Function All(c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each grandchild In All(child)
                Yield grandchild
            Next
        Next
    End Function

    Private Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim kind As String = f.GetType().Name
            If kind = "MessageBoxForm" Then
                Shown.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                Dim choices = f.Controls.OfType(Of Button)().ToList()
                buttons.Select(Function(t) choices.FirstOrDefault(Function(b) b.Text.Replace("&", "") = t)).First(Function(b) b IsNot Nothing).PerformClick()
            ElseIf f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox)().Count = 1 AndAlso f.Controls.OfType(Of Label)().Count = 1 Then
                Shown.Add(f.Controls.OfType(Of Label)().First().Text)
                f.Controls.OfType(Of TextBox)().First().Text = Answer
                f.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
            ElseIf kind = "DialogForm" AndAlso FileName IsNot Nothing Then
                All(f).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                All(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Dispose()
    End Sub

End Class
