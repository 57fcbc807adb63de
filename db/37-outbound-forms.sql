-- Outbound forms: the rows and the one table that WarehouseCancelationList and WarehouseEmbarqueRetail need.
SET NAMES utf8mb4;

-- WarehouseCancelationList (EsCancelacion = True): the cancellation reasons it lists, kept like
-- the other per-form lists (DataInvoiceListo_Cancel) in merchant_action.
INSERT INTO merchant_action (action_form, action_name, action_active, action_order) VALUES
 ('WarehouseCancelationList', 'Sin stock', 1, 1),
 ('WarehouseCancelationList', 'Cancelado por el cliente', 1, 2),
 ('WarehouseCancelationList', 'Cancelado por el marketplace', 1, 3),
 ('WarehouseCancelationList', 'Direccion incorrecta', 1, 4),
 ('WarehouseCancelationList', 'Pedido duplicado', 1, 5);

-- WarehouseEmbarqueRetail: the boxes of a retail shipment (one row per box), by batch.
CREATE TABLE retail_shipment_box (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  batch VARCHAR(50) NOT NULL,
  sale_order_id INT NOT NULL,
  reference_order_number VARCHAR(100) NULL,
  box_number INT NOT NULL,
  product_id INT NOT NULL,
  codebar VARCHAR(50) NULL,
  quantity INT NOT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_rsb_batch (batch),
  KEY ix_rsb_so (sale_order_id)
);
