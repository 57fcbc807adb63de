''' <summary>
''' The result window of the bulk actions: each job adds one row per order
''' ({id, "OK"/"ERROR", message}) to DataGridView1 and then shows this form.
''' </summary>
Public Class WarehouseDeliveryOrderListLog

End Class
