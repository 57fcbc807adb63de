Namespace My

    ' The events of MyApplication that the program handles.
    Partial Friend Class MyApplication

        ' An exception that reaches an event handler: its message in a box, and the program goes on,
        ' as the host's default does on .NET (Mono's ends the program).
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MessageBox.Show(e.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.ExitApplication = False
        End Sub

    End Class

End Namespace
