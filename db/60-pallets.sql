-- Pallets (PIAS, PIRAS, cancelados, scrap): tables and the procedures of the pallet screens
-- (MerchantBLLWinForm AD_ControlPiasPiras / AD_DetallePallet, AD_WarehouseControlCancelados.vb,
-- WarehouseCanceledOrdersvb.vb, WarehouseCycleInventory.vb, WarehouseFiscalDestrucionAddPallet.vb).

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
  id_Pallet_type INT NOT NULL,
  batch VARCHAR(20) NOT NULL DEFAULT '',
  fecha_recepcion DATETIME NOT NULL,
  user_id_entrega INT NULL,
  user_id_recibe INT NULL,
  user_name_recibe VARCHAR(30) NULL,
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
  proveedor BIGINT NULL,
  cantidad BIGINT NOT NULL DEFAULT 0,
  costo_unitario DECIMAL(16,2) NOT NULL DEFAULT 0,
  costo_total DECIMAL(16,2) NOT NULL DEFAULT 0,
  item VARCHAR(256) NULL,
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

-- AD_ControlPiasPiras.ValidaBatch: any row means the batch is already stored.
CREATE PROCEDURE SP_GetBatch(IN var_batch VARCHAR(20))
BEGIN
  SELECT id, batch FROM pallet_header WHERE batch = var_batch;
END$$

-- AD_ControlPiasPiras.SaveHeader: returns the new header's key as "Id".
CREATE PROCEDURE `SP_InsertPälletHeader`(IN var_IdPalletType INT, IN var_Batch VARCHAR(20), IN var_userId_Entrega INT,
                                       IN var_UserName_Recibe VARCHAR(30), IN var_warehouse_id INT)
BEGIN
  INSERT INTO pallet_header (id_Pallet_type, batch, fecha_recepcion, user_id_entrega, user_id_recibe, user_name_recibe, warehouse_id, pallet_status_id)
  VALUES (var_IdPalletType, var_Batch, NOW(), var_userId_Entrega,
          (SELECT u.user_id FROM `user` AS u WHERE u.user_name = var_UserName_Recibe LIMIT 1),
          var_UserName_Recibe, var_warehouse_id, 1);
  SELECT LAST_INSERT_ID() AS Id;
END$$

-- AD_ControlPiasPiras.SaveDetail
CREATE PROCEDURE SP_InsertPalletDetail(IN var_IdPalletHeader BIGINT, IN var_Codebar VARCHAR(13), IN var_Sku VARCHAR(15),
                                       IN var_Seller_sku VARCHAR(30), IN var_Proveedor BIGINT, IN var_Cantidad BIGINT,
                                       IN var_CostoUnitario DECIMAL(16,2), IN var_CostoTotal DECIMAL(16,2), IN var_Item VARCHAR(256))
BEGIN
  INSERT INTO pallet_detail (id_pallet_header, codebar, sku, seller_sku, proveedor, cantidad, costo_unitario, costo_total, item)
  VALUES (var_IdPalletHeader, var_Codebar, var_Sku, var_Seller_sku, var_Proveedor, var_Cantidad, var_CostoUnitario, var_CostoTotal, var_Item);
END$$

-- AD_WarehouseControlCancelados.GetPalletsCancelled (WarehouseListPalletsCancelled): pallets of every type;
-- var_Check filters by reception date, var_todos = all warehouses, a batch text filters by batch.
CREATE PROCEDURE SP_SelectPalletsCancelled(IN var_FechaInicio DATETIME, IN var_FechaFin DATETIME, IN var_Check BIT,
                                           IN var_warehouse INT, IN var_todos BIT, IN var_Batch VARCHAR(20))
BEGIN
  SELECT ph.id AS 'Id',
         ph.batch AS '#Pallet',
         ph.id_Pallet_type AS 'Id tipo pallet',
         pt.name AS 'Tipo',
         w.warehouse_name AS 'Almacen',
         ph.user_id_entrega AS 'Id Entrego',
         ue.user_name AS 'Entrego',
         ph.user_id_recibe AS 'Id Recibio',
         COALESCE(ur.user_name, ph.user_name_recibe) AS 'Recibio',
         ph.fecha_recepcion AS 'FechaCreacion',
         ps.name AS 'Estatus',
         (SELECT SUM(pd.cantidad) FROM pallet_detail AS pd WHERE pd.id_pallet_header = ph.id) AS 'Total'
  FROM pallet_header AS ph
  INNER JOIN pallet_type AS pt ON pt.id = ph.id_Pallet_type
  LEFT JOIN pallet_status AS ps ON ps.pallet_status_id = ph.pallet_status_id
  LEFT JOIN warehouse AS w ON w.warehouse_id = ph.warehouse_id
  LEFT JOIN `user` AS ue ON ue.user_id = ph.user_id_entrega
  LEFT JOIN `user` AS ur ON ur.user_id = ph.user_id_recibe
  WHERE (var_Check = 0 OR ph.fecha_recepcion BETWEEN var_FechaInicio AND var_FechaFin)
    AND (var_todos = 1 OR ph.warehouse_id = var_warehouse)
    AND (IFNULL(var_Batch, '') = '' OR ph.batch = var_Batch)
  ORDER BY ph.id DESC;
END$$

-- AD_DetallePallet.GetUsersDeliveryReceptPallet: who delivered and who received the batch's pallet.
CREATE PROCEDURE SP_GetUsersDeliveryReceptPallet(IN var_batch VARCHAR(20))
BEGIN
  SELECT ue.user_name AS 'Entrega',
         COALESCE(ur.user_name, ph.user_name_recibe) AS 'Recibe'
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
         pd.item AS 'Descripcion',
         pd.proveedor AS 'Proveedor',
         pd.cantidad AS 'Cantidad',
         pd.costo_unitario AS 'Costo Unitario',
         pd.costo_total AS 'Costo Total',
         pd.transfer_status AS 'status transfer'
  FROM pallet_header AS ph
  INNER JOIN pallet_detail AS pd ON pd.id_pallet_header = ph.id
  INNER JOIN pallet_type AS pt ON pt.id = ph.id_Pallet_type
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
-- records both moves in stock_move, as ModelStock._ProductStockUpdate does for move type 2.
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
  VALUES (NULL, var_product_id, var_source_location_id, var_destination_location_id, 2, var_move_type_id, var_source, var_quantity * -1, v_balance, NOW(), var_comments);
  INSERT INTO stock_move (user_id, product_id, source_location_id, destination_location_id, status_id, move_type_id, source, quantity, balance, date_created, comments)
  VALUES (NULL, var_product_id, var_destination_location_id, var_source_location_id, 2, var_move_type_id, var_source, var_quantity, v_balance, NOW(), var_comments);
END$$

-- AD_DetallePallet.UpdatePalletStatus (3 = transferred).
CREATE PROCEDURE SP_UpdatePalletStatus(IN var_id INT, IN var_pallet_status_id INT)
BEGIN
  UPDATE pallet_header SET pallet_status_id = var_pallet_status_id WHERE id = var_id;
END$$

DELIMITER ;
