''' <summary>
''' Supplier advances (anticipos): the pay note list over the advances (payment_type_id 1) that
''' are paid on a purchase order before its goods arrive.
''' </summary>
Public Class AccountingAdvanceSupplierList

    Public Sub New()
        InitializeComponent()
        payment_type_id = 1
    End Sub

End Class
