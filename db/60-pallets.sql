-- Pallets (PIAS, PIRAS, cancelados, scrap): the tables (used by MerchantBLLWinForm, WarehouseCanceledOrdersvb.vb,
-- WarehouseCycleInventory.vb, WarehouseFiscalDestrucionAddPallet.vb and the pallet procedures of 80-routines.sql)
-- and the procedures of AccessData.AD_DetallePallet.

CREATE TABLE pallet_type (
  id INT NOT NULL PRIMARY KEY,
  name VARCHAR(50) NOT NULL
);
INSERT INTO pallet_type (id, name) VALUES (1, 'PIAS'), (2, 'PIRAS'), (3, 'CANCELADOS'), (4, 'SCRAP');

CREATE TABLE pallet_status (
  pallet_status_id INT NOT NULL PRIMARY KEY,
  name VARCHAR(50) NOT NULL
);
INSERT INTO pallet_status (pallet_status_id, name) VALUES (1, 'Recibido'), (2, 'En proceso'), (3, 'Transferido');

CREATE TABLE pallet_header (
  id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_pallet_type INT NOT NULL,
  batch VARCHAR(20) NOT NULL DEFAULT '',
  fecha_recepcion DATETIME NOT NULL,
  user_id_entrega INT NULL,
  user_id_recibe INT NULL,
  warehouse_id INT NULL,
  pallet_status_id INT NOT NULL DEFAULT 1,
  destruccion_fiscal INT NOT NULL DEFAULT 0,
  id_df INT NULL,
  KEY ix_pallet_header_batch (batch)
);

-- WarehouseCanceledOrdersvb.vb inserts 17 values by position (INSERT INTO pallet_detail SELECT ...);
-- its last three values ('0') land in the last three columns, which nothing else reads.
CREATE TABLE pallet_detail (
  id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_pallet_header BIGINT NOT NULL,
  codebar VARCHAR(20) NULL,
  sku VARCHAR(15) NULL,
  seller_sku VARCHAR(30) NULL,
  supplier_id BIGINT NULL,
  cantidad BIGINT NOT NULL DEFAULT 0,
  costo_unitario DECIMAL(16,2) NOT NULL DEFAULT 0,
  costo_total DECIMAL(16,2) NOT NULL DEFAULT 0,
  product_name VARCHAR(256) NULL,
  source_location_id INT NULL,
  destination_location_id INT NULL,
  transfer_status VARCHAR(255) NULL,
  status_ajuste INT NOT NULL DEFAULT 0,
  cantidad_transferida INT NOT NULL DEFAULT 0,
  cantidad_ajuste INT NOT NULL DEFAULT 0,
  status_validacion INT NOT NULL DEFAULT 0,
  KEY ix_pallet_detail_header (id_pallet_header)
);

CREATE TABLE pallet_detail_cancel_orders (
  id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_pallet_header BIGINT NOT NULL,
  id_pallet_detail BIGINT NOT NULL,
  sale_order_id INT NULL,
  date_created DATETIME NULL
);

DELIMITER $$

-- AD_DetallePallet.GetUsersDeliveryReceptPallet: who delivered and who received the batch's pallet.
CREATE PROCEDURE SP_GetUsersDeliveryReceptPallet(IN var_batch VARCHAR(20))
BEGIN
  SELECT ue.user_name AS 'Entrega',
         ur.user_name AS 'Recibe'
  FROM pallet_header AS ph
  LEFT JOIN `user` AS ue ON ue.user_id = ph.user_id_entrega
  LEFT JOIN `user` AS ur ON ur.user_id = ph.user_id_recibe
  WHERE ph.batch = var_batch
  ORDER BY ph.id DESC
  LIMIT 1;
END$$

-- AD_DetallePallet.GetSupplierId
CREATE PROCEDURE SP_GetSupplierId(IN var_codebar VARCHAR(20))
BEGIN
  SELECT p.product_id, p.supplier_id FROM product AS p WHERE p.codebar = var_codebar LIMIT 1;
END$$

-- AD_DetallePallet.GetPalletDetail: DetallePallet reads the columns by these names and
-- "status transfer" as the 12th column.
CREATE PROCEDURE SP_GetPalletDetail(IN var_batch VARCHAR(20))
BEGIN
  SELECT ph.id AS 'Id Pallet',
         ph.batch AS 'Batch',
         pt.name AS 'Tipo',
         pd.codebar AS 'Codogo de Barras',
         pd.sku AS 'SKU',
         pd.seller_sku AS 'Seller SKU',
         pd.product_name AS 'Descripcion',
         pd.supplier_id AS 'Proveedor',
         pd.cantidad AS 'Cantidad',
         pd.costo_unitario AS 'Costo Unitario',
         pd.costo_total AS 'Costo Total',
         pd.transfer_status AS 'status transfer'
  FROM pallet_header AS ph
  INNER JOIN pallet_detail AS pd ON pd.id_pallet_header = ph.id
  INNER JOIN pallet_type AS pt ON pt.id = ph.id_pallet_type
  WHERE ph.batch = var_batch
  ORDER BY pd.id;
END$$

-- AD_DetallePallet.InsertEstatusTransfer: the result of a row's transfer, kept on the row.
CREATE PROCEDURE SP_InsertEstatusTransfer(IN var_source_location_id INT, IN var_destination_location_id INT,
                                          IN var_status_transfer VARCHAR(255), IN var_id_pallet_header INT, IN var_codebar VARCHAR(20))
BEGIN
  UPDATE pallet_detail
  SET source_location_id = var_source_location_id,
      destination_location_id = var_destination_location_id,
      transfer_status = var_status_transfer
  WHERE id_pallet_header = var_id_pallet_header AND codebar = var_codebar;
END$$

-- AD_DetallePallet.Transfer: moves the quantity from the source location to the destination and
-- records both moves in stock_move, as ModelStock._ProductStockUpdate / _AddStockMove do for move type 2.
CREATE PROCEDURE SP_TransferPallet(IN var_product_id INT, IN var_quantity INT, IN var_move_type_id INT, IN var_source INT,
                                   IN var_comments VARCHAR(255), IN var_source_location_id INT, IN var_destination_location_id INT)
BEGIN
  DECLARE v_balance INT;

  UPDATE product_location SET quantity = (quantity - var_quantity)
  WHERE product_id = var_product_id AND location_id = var_source_location_id;

  IF EXISTS (SELECT 1 FROM product_location WHERE product_id = var_product_id AND location_id = var_destination_location_id) THEN
    UPDATE product_location SET quantity = (quantity + var_quantity), date_updated = NOW()
    WHERE product_id = var_product_id AND location_id = var_destination_location_id;
  ELSE
    INSERT INTO product_location (location_id, product_id, quantity, date_creation)
    VALUES (var_destination_location_id, var_product_id, var_quantity, NOW());
  END IF;

  SELECT SUM(pi_x6.quantity) INTO v_balance
  FROM mu_v_product_to_location AS pi_x6
  WHERE pi_x6.warehouse_type_id = 1 AND pi_x6.location_type_id IN (1, 6)
    AND pi_x6.warehouse_id IN (1, 28, 11, 34) AND pi_x6.product_id = var_product_id;

  INSERT INTO stock_move (user_id, product_id, source_location_id, destination_location_id, status_id, move_type_id, source, quantity, balance, date_created, comments)
  VALUES (NULL, var_product_id, var_source_location_id, var_destination_location_id, 2, var_move_type_id, var_source, var_quantity * -1, IFNULL(v_balance, 0), NOW(), var_comments);
  CALL ver4_0_SP_TrazabilidadExtendida_Live(LAST_INSERT_ID());
  INSERT INTO stock_move (user_id, product_id, source_location_id, destination_location_id, status_id, move_type_id, source, quantity, balance, date_created, comments)
  VALUES (NULL, var_product_id, var_destination_location_id, var_source_location_id, 2, var_move_type_id, var_source, var_quantity, IFNULL(v_balance, 0), NOW(), var_comments);
  CALL ver4_0_SP_TrazabilidadExtendida_Live(LAST_INSERT_ID());
END$$

-- AD_DetallePallet.UpdatePalletStatus (3 = transferred).
CREATE PROCEDURE SP_UpdatePalletStatus(IN var_id INT, IN var_pallet_status_id INT)
BEGIN
  UPDATE pallet_header SET pallet_status_id = var_pallet_status_id WHERE id = var_id;
END$$

DELIMITER ;
