' Under Mono every WindowsFormsSynchronizationContext posts through one control, made on the thread
' that first used the class. After an awaited test (CarrierTests) xunit goes on in another thread,
' whose message loop (DoEvents, a dialog) never runs what is posted there, so a form's Async Sub
' would never get past its Await. Set just before such a handler runs (Mono puts its own back when
' the next control is made), this posts through the form to the thread that made it, as .NET's does.
Friend NotInheritable Class FormContext
    Inherits Threading.SynchronizationContext

    Private ReadOnly form As Control

    Private Sub New(form As Control)
        Me.form = form
    End Sub

    Public Shared Sub Install(form As Control)
        SetSynchronizationContext(New FormContext(form))
    End Sub

    Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
        form.BeginInvoke(d, state)
    End Sub

End Class
