-- Outbound forms (#15): the rows and the one table the missing outbound forms need.
SET NAMES utf8mb4;

-- WarehouseCancelationList (EsCancelacion = True): the cancellation reasons it lists, kept like
-- the other per-form lists (DataInvoiceListo_Cancel) in merchant_action.
INSERT INTO merchant_action (action_form, action_name, action_active, action_order) VALUES
 ('WarehouseCancelationList', 'Sin stock', 1, 1),
 ('WarehouseCancelationList', 'Cancelado por el cliente', 1, 2),
 ('WarehouseCancelationList', 'Cancelado por el marketplace', 1, 3),
 ('WarehouseCancelationList', 'Direccion incorrecta', 1, 4),
 ('WarehouseCancelationList', 'Pedido duplicado', 1, 5);
