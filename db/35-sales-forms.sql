-- Sales forms: rows they read that the other db/ files do not hold.

-- PurchaseOrderCancelList: the reasons a purchase order is cancelled; action_order is the
-- cancel type kept in purchase_order_header.cancel_type.
INSERT INTO merchant_action (action_form, action_name, action_active, action_order) VALUES
 ('PurchaseOrderCancelList', 'Proveedor sin stock', 1, 1),
 ('PurchaseOrderCancelList', 'Cambio de precio del proveedor', 1, 2),
 ('PurchaseOrderCancelList', 'Venta cancelada', 1, 3),
 ('PurchaseOrderCancelList', 'Error de captura', 1, 4);
