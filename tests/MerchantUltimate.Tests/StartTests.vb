' The start (#18): the main window as My.Application creates it, its login and its menu, against the
' MariaDB that .ci/run loaded (seeded user admin@merchant.mx / merchant, user_id 1).
Public Class StartTests
    Implements IDisposable

    Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly uiCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture

    Private Shared ReadOnly Property Forms As Global.MerchantUltimate.My.MyProject.MyForms
        Get
            Return Global.MerchantUltimate.My.MyProject.Forms
        End Get
    End Property

    ' MDIParent1_Load sets es-MX on the thread; the other tests keep theirs.
    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Threading.Thread.CurrentThread.CurrentUICulture = uiCulture
    End Sub

    ' The main window as the program's start makes it: My.Application's OnCreateMainForm, on a
    ' fresh default instance (the other tests' one is dropped first).
    Private Shared Function NewMainForm() As Global.MerchantUltimate.MDIParent1
        Forms.MDIParent1 = Nothing
        Dim app As New Global.MerchantUltimate.My.MyApplication
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Return GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", flags).GetValue(app)
    End Function

    ' Answers the login dialog that MDIParent1_Load shows modally: each login attempt gets the next
    ' password of the list; once the list is used up, Cancelar. Message boxes are closed and their
    ' texts kept (by a timer of their own: under Mono a timer does not tick again while its handler
    ' waits in a modal dialog).
    Private NotInheritable Class LoginAnswers
        Implements IDisposable
        Public ReadOnly Shown As New List(Of String)
        Private ReadOnly passwords As Queue(Of String)
        Private WithEvents Boxes As New Timer With {.Interval = 50, .Enabled = True}
        Private WithEvents Logins As New Timer With {.Interval = 50, .Enabled = True}
        Public Sub New(ParamArray passwords() As String)
            Me.passwords = New Queue(Of String)(passwords)
        End Sub
        Private Sub Boxes_Tick(sender As Object, e As EventArgs) Handles Boxes.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name.Contains("MessageBox") Then
                    ' Mono's message box keeps its text in a field and paints it.
                    Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Shown.Add(f.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(f))))
                    f.Close()
                End If
            Next
        End Sub
        Private Sub Logins_Tick(sender As Object, e As EventArgs) Handles Logins.Tick
            Dim login = Application.OpenForms.OfType(Of Global.MerchantUltimate.Loginfrm).FirstOrDefault(Function(f) f.Visible)
            If login Is Nothing Then Return
            If passwords.Count > 0 Then
                login.EmailTxt.Text = "admin@merchant.mx"
                login.PasswordTxt.Text = passwords.Dequeue()
                login.Button1.PerformClick()
            Else
                login.Button2.PerformClick()
            End If
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Boxes.Dispose()
            Logins.Dispose()
        End Sub
    End Class

    <Fact>
    Public Sub StartAsksForTheLoginAndTheSeededUserGetsIn()
        Dim main = NewMainForm()
        Assert.Same(Forms.MDIParent1, main)
        Assert.Equal({"Ventas", "Compras", "Facturación", "Servicio a Clientes", "Almacén", "Catalogo", "Bitacoras", "Admin"},
                     main.MenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
        Assert.Equal("0", main.UserID_lbl.Text)

        Using answers As New LoginAnswers("merchant")
            main.Show()
        End Using

        Assert.True(main.Visible)
        Assert.True(main.IsMdiContainer)
        Assert.Equal("Merchant U. MX - Version: " & Application.ProductVersion, main.Text)
        Assert.Equal("1", main.UserID_lbl.Text)
        Assert.Equal("admin@merchant.mx", main.UserEmail_lbl.Text)
        Assert.Equal("admin@merchant.mx", Global.MerchantUltimate.ModelUser.ds_userinfo.Tables(0).Rows(0)("email"))
        Assert.Equal("es-MX", Threading.Thread.CurrentThread.CurrentCulture.Name)
        main.Close()
    End Sub

    ' A wrong password is refused and the login stays; cancelling it then closes the main window.
    <Fact>
    Public Sub WrongPasswordIsRefusedAndACancelledLoginClosesTheProgram()
        Global.MerchantUltimate.ModelUser.ds_userinfo = Nothing
        Dim main = NewMainForm()

        Using answers As New LoginAnswers("otra")
            main.Show()
            Assert.Equal(1, answers.Shown.Count)
            Assert.Contains("incorrectos", answers.Shown(0))
        End Using

        Assert.Equal("0", main.UserID_lbl.Text)
        Assert.Null(Global.MerchantUltimate.ModelUser.ds_userinfo)
        Assert.True(main.IsDisposed OrElse Not main.Visible)
    End Sub

    ' One item of each top menu, clicked on the logged-in main window, opens its form inside it.
    <Fact>
    Public Sub AnItemOfEachTopMenuOpensItsForm()
        Dim user As New DataSet
        Using da As New MySqlDataAdapter("SELECT * FROM `user` WHERE user_id = 1", System.Configuration.ConfigurationManager.ConnectionStrings("db_conn").ConnectionString)
            da.Fill(user)
        End Using
        Global.MerchantUltimate.ModelUser.ds_userinfo = user
        Dim main = NewMainForm()
        main.UserID_lbl.Text = "1"
        main.Show()

        Dim opens As New List(Of Tuple(Of ToolStripMenuItem, String)) From {
            Tuple.Create(main.VentasNuevaMenuItem, "SaleOrderFormfrm"),
            Tuple.Create(main.ComprasListadoComprasMenuItem, "PurchaseOrderList"),
            Tuple.Create(main.ConciliaciónFacturaciónToolStripMenuItem, "ConciliacionFacturacion"),
            Tuple.Create(main.CSSaleOrderListMenuItem, "BitacoraVentasCS"),
            Tuple.Create(main.ValidarEmpacadoToolStripMenuItem, "WarehouseValidaEmpacado"),
            Tuple.Create(main.PedidosPendientesToolStripMenuItem, "CatPendingOrders"),
            Tuple.Create(main.BitacoraCTToolStripMenuItem, "BitacoraCTI"),
            Tuple.Create(main.VersionToolStripMenuItem, "MerchantVersion")}
        Using answers As New LoginAnswers()
            For Each o In opens
                o.Item1.PerformClick()
                Assert.Contains(o.Item2, main.MdiChildren.Select(Function(f) f.GetType().Name))
            Next
        End Using
        main.Close()
    End Sub

End Class
