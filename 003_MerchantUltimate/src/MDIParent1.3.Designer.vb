Partial Class MDIParent1
    Inherits Telerik.WinControls.UI.RadForm

End Class
