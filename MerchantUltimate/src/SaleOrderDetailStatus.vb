''' <summary>
''' sale_order_detail.sale_order_status_id values the code compares by name.
''' </summary>
Public Enum SaleOrderDetailStatus
    Printed = 7
End Enum
