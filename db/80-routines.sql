-- Stored procedures and functions the program calls. CALLs sent as text bind by position;
-- those run with CommandType.StoredProcedure (MySqlConnector binds by name) carry the exact
-- parameter names the callers add, without the '@'.
SET NAMES utf8mb4;
DELIMITER //

-- ---------------------------------------------------------------- carriers
-- title/value pairs of one carrier's API (ApiToken, UrlQuotes, UrlShipments, ...); the ApiToken is
-- the one the carrier's client last renewed into m_configuration TOKEN_<carrier> (Sendex.RefreshToken).
CREATE PROCEDURE SP_Creator_GetCarrierCredentials(IN carrier_name VARCHAR(50))
BEGIN
  SELECT c.title, IFNULL(t.value, c.value) AS value FROM carrier_credentials c
    LEFT JOIN m_configuration t ON c.title = 'ApiToken' AND t.name = CONCAT('TOKEN_', c.carrier_name)
   WHERE c.carrier_name = carrier_name ORDER BY c.title;
END //

-- Records a label a carrier created: the label (base64 PDF) and its info row; with
-- updateHeader = 1 the order's tracking number and carrier become this label's.
CREATE PROCEDURE SP_Creator_RegisterGuides(IN saleOrderId INT, IN trackingNumber VARCHAR(100),
  IN carrierName VARCHAR(100), IN carrierId INT, IN serviceType VARCHAR(100), IN amount DECIMAL(14,2),
  IN labelType INT, IN userId INT, IN label LONGTEXT, IN updateHeader INT)
BEGIN
  INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64, label_type, date_created)
  VALUES (saleOrderId, trackingNumber, label, labelType, NOW());
  INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost,
                                   shipment_type, user_id, date_created)
  VALUES (saleOrderId, trackingNumber, carrierName, serviceType, IFNULL(amount, 0), labelType, userId, NOW());
  IF updateHeader = 1 THEN
    UPDATE sale_order_header
       SET tracking_number = trackingNumber, carrier_id = carrierId, shipment_provider = carrierName
     WHERE sale_order_id = saleOrderId;
  END IF;
END //

-- Order data a carrier needs to quote and ship (one row per line).
CREATE PROCEDURE SP_Merch_Get_Shippment_Info(IN orderId INT)
BEGIN
  SELECT soh.sale_order_id, soh.reference_order_number, sod.product_id, p.category_id, p.seller_sku,
         p.product_name, soh.shipping_recipient, soh.shipping_state, soh.shipping_neighborhood,
         soh.shipping_address1, soh.shipping_address2, soh.shipping_city, soh.shipping_phone,
         soh.customer_id, sod.quantity, soh.shipping_zipcode, p.weight, p.height, p.width, p.length,
         IFNULL(soh.comments, '') AS comments, soh.sale_order_type_id
    FROM sale_order_header soh
   INNER JOIN sale_order_detail sod ON sod.sale_order_id = soh.sale_order_id
   INNER JOIN product p ON p.product_id = sod.product_id
   WHERE soh.sale_order_id = orderId
   ORDER BY sod.sale_order_detail_id;
END //

-- Shipment monitor: list contents, one option per list; every list returns id and name.
-- 1 customers, 2 carriers, 3 order statuses, 4 marketplace statuses, 5 carrier statuses
-- (homologated), 6 warehouses, 7 actions.
CREATE PROCEDURE SP_Merch_ComboBox_Info(IN optionSP INT)
BEGIN
  CASE optionSP
    WHEN 1 THEN SELECT c.customer_id AS id, c.customer_name AS name FROM customer c WHERE c.enable = 1 ORDER BY c.customer_name;
    WHEN 2 THEN SELECT c.carrier_id AS id, c.carrier_name AS name FROM carrier c WHERE c.active = 1 ORDER BY c.carrier_name;
    WHEN 3 THEN SELECT s.sale_order_status_id AS id, s.status_name AS name FROM sale_order_status s ORDER BY s.sale_order_status_id;
    WHEN 4 THEN SELECT m.status_name AS id, m.status_name AS name FROM sale_mkp_status m ORDER BY m.status_name;
    WHEN 5 THEN SELECT x.name AS id, x.name AS name FROM
                (SELECT 'CREADA' AS name UNION SELECT 'EN TRANSITO' UNION SELECT 'ENTREGADO' UNION SELECT 'INCIDENCIA' UNION SELECT 'DEVUELTO') x;
    WHEN 6 THEN SELECT w.warehouse_id AS id, w.warehouse_name AS name FROM warehouse w WHERE w.active = 1 AND w.warehouse_type_id = 1 ORDER BY w.warehouse_name;
    ELSE SELECT a.action_name AS id, a.action_name AS name FROM merchant_action a
          WHERE a.action_form = 'Warehouse_Outs_ShipmentMonitor' AND a.action_active = 1 ORDER BY a.action_order;
  END CASE;
END //

-- A carrier status text reduced to the monitor's five statuses.
CREATE FUNCTION _homologaEstatus(status_name VARCHAR(150)) RETURNS VARCHAR(20) DETERMINISTIC
BEGIN
  RETURN CASE
    WHEN status_name IS NULL OR status_name = '' OR UPPER(status_name) IN ('CREATED', 'CREADA', 'CREADO') THEN 'CREADA'
    WHEN UPPER(status_name) LIKE '%DEVUEL%' OR UPPER(status_name) LIKE '%RETURN%' THEN 'DEVUELTO'
    WHEN UPPER(status_name) LIKE '%ENTREGAD%' OR UPPER(status_name) LIKE '%DELIVERED%' THEN 'ENTREGADO'
    WHEN UPPER(status_name) LIKE '%INCID%' OR UPPER(status_name) LIKE '%EXCEPTION%' OR UPPER(status_name) LIKE '%FALL%' THEN 'INCIDENCIA'
    ELSE 'EN TRANSITO' END;
END //

-- Shipment monitor search. Lists are comma separated ('' = all). Result layout (24 columns)
-- is the one ShipmentMonitorService.FillGrid maps by position.
CREATE PROCEDURE SP_Merch_SearchOrders_ShipmentMonitor(IN carrier TEXT, IN customer TEXT, IN statusMerch TEXT,
  IN statusMkp TEXT, IN keyword TEXT, IN warehouse_id VARCHAR(20), IN batch_number TEXT, IN dateFrom VARCHAR(20),
  IN dateTo VARCHAR(20), IN deliverType VARCHAR(2), IN statusCarrier TEXT)
BEGIN
  SET carrier = REPLACE(IFNULL(carrier, ''), ' ', ''), customer = REPLACE(IFNULL(customer, ''), ' ', ''),
      statusMerch = REPLACE(IFNULL(statusMerch, ''), ' ', ''), statusMkp = REPLACE(IFNULL(statusMkp, ''), ', ', ','),
      keyword = IFNULL(keyword, ''), batch_number = IFNULL(batch_number, ''),
      statusCarrier = REPLACE(IFNULL(statusCarrier, ''), ', ', ',');
  SELECT soh.sale_order_id, sod.sale_order_detail_id, sos.status_name AS status_merch, c.customer_name AS mkp,
         soh.reference_order_number, soh.shipping_status, p.seller_sku, soh.carrier_id,
         IFNULL(ca.carrier_name, soh.shipment_provider) AS carrier_name,
         IFNULL(lbl.tracking_number, soh.tracking_number) AS tracking_number, sod.quantity,
         CAST(deliverType AS UNSIGNED) AS shipment_type,
         CASE deliverType WHEN '2' THEN 'Devolucion' WHEN '3' THEN 'Garantia' ELSE 'Normal' END AS tipo,
         soh.carrier_shipping_status, _homologaEstatus(soh.carrier_shipping_status) AS estatus_homologado,
         soh.carrier_date_tracking, lbl.date_created AS label_date_created, soh.date_add,
         (SELECT MAX(t.date_created) FROM sale_order_tracking t
           WHERE t.sale_order_id = soh.sale_order_id AND t.sale_order_status_id = 11) AS date_shipped,
         (SELECT MAX(pk.batch) FROM picking_list pk WHERE pk.sale_order_id = soh.sale_order_id) AS batch,
         li.warehouse_id, li.warehouse_name,
         (SELECT COUNT(*) FROM shipping_label_info s
           WHERE s.sale_order_id = soh.sale_order_id AND s.shipment_type = CAST(deliverType AS UNSIGNED)) AS labels_created,
         IF(soh.multiguia_flag > 0, soh.multiguia_flag, soh.count_items) AS labels_needed
    FROM sale_order_header soh
   INNER JOIN sale_order_detail sod ON sod.sale_order_id = soh.sale_order_id
   INNER JOIN product p ON p.product_id = sod.product_id
   LEFT JOIN sale_order_status sos ON sos.sale_order_status_id = sod.sale_order_status_id
   LEFT JOIN customer c ON c.customer_id = soh.customer_id
   LEFT JOIN carrier ca ON ca.carrier_id = soh.carrier_id
   LEFT JOIN mu_v_locationinfo li ON li.location_id = soh.warehouse_id
   LEFT JOIN shipping_label_info lbl ON lbl.`key` =
        (SELECT MAX(s.`key`) FROM shipping_label_info s
          WHERE s.sale_order_id = soh.sale_order_id AND s.shipment_type = CAST(deliverType AS UNSIGNED))
   WHERE (carrier = '' OR FIND_IN_SET(soh.carrier_id, carrier))
     AND (customer = '' OR FIND_IN_SET(soh.customer_id, customer))
     AND (statusMerch = '' OR FIND_IN_SET(sod.sale_order_status_id, statusMerch))
     AND (statusMkp = '' OR FIND_IN_SET(soh.shipping_status, statusMkp))
     AND (statusCarrier = '' OR FIND_IN_SET(_homologaEstatus(soh.carrier_shipping_status), statusCarrier))
     AND (keyword = '' OR FIND_IN_SET(soh.sale_order_id, keyword) OR FIND_IN_SET(soh.reference_order_number, keyword)
          OR FIND_IN_SET(soh.tracking_number, keyword)
          OR EXISTS (SELECT 1 FROM shipping_label_info s WHERE s.sale_order_id = soh.sale_order_id AND FIND_IN_SET(s.tracking_number, keyword)))
     AND (IFNULL(warehouse_id, '') IN ('', '0') OR li.warehouse_id = warehouse_id)
     AND (batch_number = '' OR EXISTS (SELECT 1 FROM picking_list pk WHERE pk.sale_order_id = soh.sale_order_id AND FIND_IN_SET(pk.batch, batch_number)))
     AND (IFNULL(dateFrom, '') = '' OR soh.date_add >= dateFrom)
     AND (IFNULL(dateTo, '') = '' OR soh.date_add <= dateTo)
     AND (deliverType = '1' OR EXISTS (SELECT 1 FROM shipping_label_info s
                                        WHERE s.sale_order_id = soh.sale_order_id AND s.shipment_type = CAST(deliverType AS UNSIGNED)))
   ORDER BY soh.sale_order_id DESC, sod.sale_order_detail_id;
END //

-- Stores a carrier's last status of a shipment (history row once per new status) and puts it on
-- the order.
CREATE PROCEDURE SP_Updater_UpdateStatus(IN carrier_name VARCHAR(100), IN last_status VARCHAR(150),
  IN last_date VARCHAR(20), IN sale_order_id INT, IN tracking_number VARCHAR(100))
BEGIN
  IF NOT EXISTS (SELECT 1 FROM sale_order_tracking_history h
                  WHERE h.sale_order_id = sale_order_id AND h.tracking_number = tracking_number
                    AND h.status_name = last_status) THEN
    INSERT INTO sale_order_tracking_history (sale_order_id, tracking_number, carrier_name, status_name, shipment_type, date_tracking, date_created)
    VALUES (sale_order_id, tracking_number, carrier_name, last_status,
            (SELECT MAX(s.shipment_type) FROM shipping_label_info s WHERE s.sale_order_id = sale_order_id AND s.tracking_number = tracking_number),
            last_date, NOW());
  END IF;
  UPDATE sale_order_header h SET h.carrier_shipping_status = last_status, h.carrier_date_tracking = last_date
   WHERE h.sale_order_id = sale_order_id;
  SELECT ROW_COUNT();
END //

-- Marks a shipped order delivered (status 12) for the given delivery type (1 normal).
CREATE PROCEDURE SP_Merch_ValidateDeliveryType(IN sale_order_id INT, IN user_id INT, IN delivery_type INT)
BEGIN
  DECLARE n INT DEFAULT 0;
  IF delivery_type = 1 THEN
    INSERT INTO sale_order_tracking (sale_order_id, sale_order_detail_id, sale_order_status_id, user_id, date_created)
    SELECT d.sale_order_id, d.sale_order_detail_id, 12, user_id, NOW()
      FROM sale_order_detail d WHERE d.sale_order_id = sale_order_id AND d.sale_order_status_id = 11;
    UPDATE sale_order_detail d SET d.sale_order_status_id = 12
     WHERE d.sale_order_id = sale_order_id AND d.sale_order_status_id = 11;
    SET n = ROW_COUNT();
  END IF;
  SELECT n;
END //

-- ---------------------------------------------------------------- invoicing
-- Next folio of a serie, reserved free (estatus 1) for the customer and invoice type.
CREATE PROCEDURE SP_Insert_Nex_Folio(IN serie VARCHAR(10), IN id_customer INT, IN invoice_type_id INT)
BEGIN
  DECLARE nxt INT;
  SELECT IFNULL(MAX(f.folio), 0) + 1 INTO nxt FROM sale_order_folio_listo f WHERE f.serie = serie;
  INSERT INTO sale_order_folio_listo (serie, folio, id_customer, invoice_type_id, estatus, date_created)
  VALUES (serie, nxt, id_customer, invoice_type_id, 1, NOW());
  SELECT nxt AS folio;
END //

-- UUID(s) of an order's active invoices.
CREATE FUNCTION _getObtieneUUID(p_sale_order_id INT) RETURNS VARCHAR(500) READS SQL DATA
BEGIN
  DECLARE r VARCHAR(500);
  SELECT GROUP_CONCAT(l.uuid ORDER BY l.date_created SEPARATOR ',') INTO r
    FROM vw_listo_combined l WHERE l.sale_order_id = p_sale_order_id AND l.status = 1 AND IFNULL(l.uuid, '') <> '';
  RETURN IFNULL(r, '');
END //

-- Number of an order's active Listo documents of one invoice type for the customer's folios.
CREATE FUNCTION _countListoDocs(p_sale_order_id INT, p_customer_id INT, p_type INT) RETURNS INT READS SQL DATA
BEGIN
  DECLARE n INT;
  SELECT COUNT(*) INTO n
    FROM listo_request l
   INNER JOIN sale_order_folio_listo f ON f.serie = l.serie AND f.folio = l.folio
   WHERE l.sale_order_id = p_sale_order_id AND l.status <> 0 AND f.invoice_type_id = p_type
     AND f.id_customer = p_customer_id;
  RETURN n;
END //

CREATE FUNCTION _getFacturas(p_sale_order_id INT, p_customer_id INT) RETURNS INT READS SQL DATA
BEGIN
  RETURN _countListoDocs(p_sale_order_id, p_customer_id, 1);
END //

CREATE FUNCTION _getNotas(p_sale_order_id INT, p_customer_id INT) RETURNS INT READS SQL DATA
BEGIN
  RETURN _countListoDocs(p_sale_order_id, p_customer_id, 7);
END //

-- ---------------------------------------------------------------- balances (Mercado Libre)
-- Per-order statement from the marketplace movements and the billing lines.
CREATE PROCEDURE sp_calcula_saldo()
BEGIN
  REPLACE INTO sale_order_statement (sale_order_id, charges, comission, shipping_charge, others, balance)
  SELECT x.sale_order_id, x.charges, x.comission, x.shipping_charge, x.others,
         x.charges - x.comission - x.shipping_charge - x.others
    FROM (SELECT soh.sale_order_id,
                 IFNULL((SELECT SUM(m.amount) FROM m_melimovements m
                          WHERE m.reference_order_number = soh.reference_order_number AND m.type_operation = 'Cobro'), 0) AS charges,
                 IFNULL((SELECT SUM(ABS(m.amount)) FROM m_melimovements m
                          WHERE m.reference_order_number = soh.reference_order_number AND m.type_operation LIKE 'Comisi%'), 0) AS comission,
                 IFNULL((SELECT SUM(b.monto) FROM m_bml_billing b
                          WHERE b.reference_order_number = soh.reference_order_number AND b.concepto LIKE '%nv%o%'), 0) AS shipping_charge,
                 IFNULL((SELECT SUM(b.monto) FROM m_bml_billing b
                          WHERE b.reference_order_number = soh.reference_order_number AND b.concepto NOT LIKE '%nv%o%'), 0) AS others
            FROM sale_order_header soh
           WHERE EXISTS (SELECT 1 FROM m_melimovements m WHERE m.reference_order_number = soh.reference_order_number)
              OR EXISTS (SELECT 1 FROM m_bml_billing b WHERE b.reference_order_number = soh.reference_order_number)) x;
END //

-- Mercado Libre balance per customer from the order statements.
CREATE PROCEDURE SP_calcula_balance_ml()
BEGIN
  INSERT INTO balance_header_new (channel_suffix, customer_id, charges, payments, balance, date_created)
  SELECT 'ML', soh.customer_id,
         SUM(st.comission + st.shipping_charge + st.others), SUM(st.charges), SUM(st.balance), NOW()
    FROM sale_order_statement st
   INNER JOIN sale_order_header soh ON soh.sale_order_id = st.sale_order_id
   INNER JOIN balances_customers bc ON bc.customer_id = soh.customer_id AND bc.active = 1
   GROUP BY soh.customer_id;
END //

-- ---------------------------------------------------------------- stock
-- After a stock move: the move gets the product's costs, and the average cost history a new
-- row (weighted by the stock before the move for incoming moves that carry a cost).
CREATE PROCEDURE ver4_0_SP_TrazabilidadExtendida_Live(IN p_stock_move_id INT)
BEGIN
  DECLARE v_product INT; DECLARE v_qty INT; DECLARE v_balance INT;
  DECLARE v_c1, v_c2, v_c3, o1, o2, o3 DECIMAL(14,4);
  DECLARE prev_stock INT;
  SELECT m.product_id, m.quantity, m.balance, m.c1, m.c2, m.c3
    INTO v_product, v_qty, v_balance, v_c1, v_c2, v_c3
    FROM stock_move m WHERE m.stock_move_id = p_stock_move_id;
  IF v_product IS NOT NULL THEN
    SELECT a.cpp1, a.cpp2, a.cpp3 INTO o1, o2, o3 FROM ver4_0_product_avg_cost a
     WHERE a.product_id = v_product ORDER BY a.date_created DESC, a.id DESC LIMIT 1;
    IF o1 IS NULL THEN
      SELECT p.cost_tax_exc, p.cost_tax_inc, IF(p.product_real_cost > 0, p.product_real_cost, p.cost_tax_exc)
        INTO o1, o2, o3 FROM product p WHERE p.product_id = v_product;
    END IF;
    SET prev_stock = GREATEST(IFNULL(v_balance, 0) - IFNULL(v_qty, 0), 0);
    IF v_qty > 0 AND v_c1 IS NOT NULL AND (prev_stock + v_qty) > 0 THEN
      SET o1 = (IFNULL(o1, 0) * prev_stock + v_c1 * v_qty) / (prev_stock + v_qty),
          o2 = (IFNULL(o2, 0) * prev_stock + IFNULL(v_c2, v_c1) * v_qty) / (prev_stock + v_qty),
          o3 = (IFNULL(o3, 0) * prev_stock + IFNULL(v_c3, v_c1) * v_qty) / (prev_stock + v_qty);
    END IF;
    UPDATE stock_move m SET m.c1 = IFNULL(m.c1, o1), m.c2 = IFNULL(m.c2, o2), m.c3 = IFNULL(m.c3, o3)
     WHERE m.stock_move_id = p_stock_move_id;
    INSERT INTO ver4_0_product_avg_cost (stock_move_id, product_id, quantity, cpp1, cpp2, cpp3, date_created)
    VALUES (p_stock_move_id, v_product, IFNULL(v_balance, 0), IFNULL(o1, 0), IFNULL(o2, 0), IFNULL(o3, 0), NOW());
  END IF;
END //

-- Product data by code bar, SKU or id, with stock per operator warehouse.
CREATE PROCEDURE SP_SelectInfoProduct(IN var_fenvevia VARCHAR(50))
BEGIN
  SELECT p.product_id, p.seller_sku, p.product_name, p.codebar, p.supplier_id, s.supplier_name,
         p.cost_tax_inc, p.cost_tax_exc, p.is_kit,
         IFNULL((SELECT SUM(pl.quantity) FROM product_location pl WHERE pl.product_id = p.product_id AND pl.location_id = 398), 0) AS stock_fenvevia,
         IFNULL((SELECT SUM(pl.quantity) FROM product_location pl WHERE pl.product_id = p.product_id AND pl.location_id = 4), 0) AS stock_sydarex
    FROM product p
    LEFT JOIN supplier s ON s.supplier_id = p.supplier_id
   WHERE p.codebar = var_fenvevia OR p.seller_sku = var_fenvevia OR CAST(p.product_id AS CHAR) = var_fenvevia;
END //

CREATE PROCEDURE SP_GetInfoProduct(IN var_codebar VARCHAR(20))
BEGIN
  SELECT p.product_id, p.seller_sku, p.product_name, p.codebar, p.supplier_id, p.cost_tax_inc, p.cost_tax_exc
    FROM product p WHERE p.codebar = var_codebar OR p.seller_sku = var_codebar;
END //

-- ---------------------------------------------------------------- shipping
-- Manifest synced: every order of the batch is shipped (status 11) and listed as handed over.
CREATE PROCEDURE SP_ShipmentManifest(IN p_batch VARCHAR(50), IN p_carrier_name VARCHAR(100))
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmp_manifest_orders;
  CREATE TEMPORARY TABLE tmp_manifest_orders AS
  SELECT DISTINCT IFNULL(
           (SELECT MAX(h.sale_order_id) FROM sale_order_header h WHERE h.tracking_number = sm.tracking_number),
           (SELECT MAX(s.sale_order_id) FROM shipping_label_info s WHERE s.tracking_number = sm.tracking_number)) AS sale_order_id,
         sm.tracking_number, sm.warehouse_id, sm.user_id
    FROM shipment_manifest sm WHERE sm.batch = p_batch;
  DELETE FROM tmp_manifest_orders WHERE sale_order_id IS NULL;

  INSERT INTO m_order_shipping (sale_order_id, tracking_number, carrier_name, warehouse_id, date_created)
  SELECT t.sale_order_id, t.tracking_number, p_carrier_name, t.warehouse_id, NOW()
    FROM tmp_manifest_orders t
   WHERE NOT EXISTS (SELECT 1 FROM m_order_shipping m WHERE m.tracking_number = t.tracking_number);

  INSERT INTO sale_order_tracking (sale_order_id, sale_order_detail_id, sale_order_status_id, user_id, date_created)
  SELECT d.sale_order_id, d.sale_order_detail_id, 11, t.user_id, NOW()
    FROM sale_order_detail d INNER JOIN tmp_manifest_orders t ON t.sale_order_id = d.sale_order_id
   WHERE d.sale_order_status_id IN (2, 6, 7);
  UPDATE sale_order_detail d INNER JOIN tmp_manifest_orders t ON t.sale_order_id = d.sale_order_id
     SET d.sale_order_status_id = 11, d.quantity_shipped = d.quantity
   WHERE d.sale_order_status_id IN (2, 6, 7);
  DROP TEMPORARY TABLE tmp_manifest_orders;
END //

-- Lines to pack for a label scanned at the packing station (orders of the last n days).
CREATE PROCEDURE SP_LoadCartItems(IN var_tracking_number VARCHAR(20), IN dias_validaciones_empaque INT)
BEGIN
  SELECT soh.sale_order_id, soh.reference_order_number, soh.tracking_number_exception, soh.multiguia_flag,
         p.avoid_packing_count, c.customer_name, soh.customer_id, p.is_kit,
         sod.sale_order_status_id AS sale_order_detail_status_id, soh.shipping_status, sod.product_id,
         sod.quantity, soh.shipping_id_number, p.seller_sku, p.product_name, p.codebar, sod.sale_order_detail_id
    FROM sale_order_header soh
   INNER JOIN sale_order_detail sod ON sod.sale_order_id = soh.sale_order_id
   INNER JOIN product p ON p.product_id = sod.product_id
   INNER JOIN customer c ON c.customer_id = soh.customer_id
   WHERE (soh.tracking_number = var_tracking_number
          OR soh.sale_order_id IN (SELECT s.sale_order_id FROM shipping_label_info s WHERE s.tracking_number = var_tracking_number))
     AND soh.date_add >= DATE_SUB(CURDATE(), INTERVAL IFNULL(dias_validaciones_empaque, 30) DAY)
   ORDER BY sod.sale_order_detail_id;
END //

-- Kit components of the lines of a scanned label.
CREATE PROCEDURE SP_LoadCartItemsII(IN var_tracking_number VARCHAR(20))
BEGIN
  SELECT p.is_kit, k.kit_product_id AS product_id, sod.quantity, soh.sale_order_id AS `#SO`,
         soh.shipping_id_number, pc.seller_sku, pc.product_name, k.quantity AS P_quantity, pc.codebar,
         sod.quantity * k.quantity AS Cantidad
    FROM sale_order_header soh
   INNER JOIN sale_order_detail sod ON sod.sale_order_id = soh.sale_order_id
   INNER JOIN product p ON p.product_id = sod.product_id AND p.is_kit = 1
   INNER JOIN product_kit k ON k.product_id = sod.product_id
   INNER JOIN product pc ON pc.product_id = k.kit_product_id
   WHERE soh.tracking_number = var_tracking_number
      OR soh.sale_order_id IN (SELECT s.sale_order_id FROM shipping_label_info s WHERE s.tracking_number = var_tracking_number);
END //

-- Status of the order of a scanned label (column 3: line status, 5 = cancelled; column 4:
-- marketplace status).
CREATE PROCEDURE SP_ValidaStatusCancelado(IN var_tracking_number VARCHAR(20))
BEGIN
  SELECT soh.sale_order_id, sod.sale_order_detail_id, var_tracking_number AS tracking_number,
         sod.sale_order_status_id, IFNULL(soh.shipping_status, '') AS shipping_status
    FROM sale_order_header soh
   INNER JOIN sale_order_detail sod ON sod.sale_order_id = soh.sale_order_id
   WHERE soh.tracking_number = var_tracking_number
      OR soh.sale_order_id IN (SELECT s.sale_order_id FROM shipping_label_info s WHERE s.tracking_number = var_tracking_number);
END //

-- Users who receive returns / cancelled merchandise.
CREATE PROCEDURE SP_SelectUsersReceptionReturns()
BEGIN
  SELECT u.user_id, u.user_name FROM `user` u WHERE u.active = 1 AND u.warehouse_returns = 1 ORDER BY u.user_name;
END //

CREATE PROCEDURE SP_SelectUsersReceptionReturnsII(IN Var_WareHouse_Id INT)
BEGIN
  SELECT u.user_id, u.user_name FROM `user` u
   WHERE u.active = 1 AND u.warehouse_returns = 1 AND (u.warehouse_id = Var_WareHouse_Id OR u.warehouse_id = 0)
   ORDER BY u.user_name;
END //

-- The warehouses of the pallets, under the names the forms bind (carrier_id / carrier_name); the
-- first row (0) is "no choice", which WareHouseControlCancelados refuses to save.
CREATE PROCEDURE SP_GetWarehouse()
BEGIN
  SELECT 0 AS carrier_id, '--Seleccione Almacen--' AS carrier_name
  UNION ALL
  SELECT w.warehouse_id, w.warehouse_name FROM warehouse w WHERE w.warehouse_type_id = 1 AND w.active = 1 ORDER BY 1;
END //

CREATE PROCEDURE SP_SelectEstatusDF()
BEGIN
  SELECT s.id_status_df, s.status_name FROM destruccion_fiscal_status s ORDER BY s.id_status_df;
END //

-- ---------------------------------------------------------------- pallets
CREATE PROCEDURE SP_GetBatch(IN var_batch VARCHAR(20))
BEGIN
  SELECT h.id, h.batch FROM pallet_header h WHERE h.batch = var_batch;
END //

CREATE PROCEDURE `SP_InsertPälletHeader`(IN var_IdPalletType INT, IN var_Batch VARCHAR(20), IN var_userId_Entrega INT,
  IN var_UserName_Recibe VARCHAR(30), IN var_warehouse_id INT)
BEGIN
  INSERT INTO pallet_header (id_pallet_type, batch, fecha_recepcion, user_id_entrega, user_id_recibe, warehouse_id, pallet_status_id)
  VALUES (var_IdPalletType, var_Batch, NOW(), var_userId_Entrega,
          (SELECT MIN(u.user_id) FROM `user` u WHERE u.user_name = var_UserName_Recibe), var_warehouse_id, 1);
  SELECT LAST_INSERT_ID() AS Id;
END //

CREATE PROCEDURE SP_InsertPalletDetail(IN var_IdPalletHeader BIGINT, IN var_Codebar VARCHAR(13), IN var_Sku VARCHAR(15),
  IN var_Seller_sku VARCHAR(30), IN var_Proveedor BIGINT, IN var_Cantidad BIGINT, IN var_CostoUnitario DECIMAL(16,2),
  IN var_CostoTotal DECIMAL(16,2), IN var_Item VARCHAR(256))
BEGIN
  INSERT INTO pallet_detail (id_pallet_header, codebar, sku, seller_sku, supplier_id, cantidad, costo_unitario, costo_total, product_name)
  VALUES (var_IdPalletHeader, var_Codebar, var_Sku, var_Seller_sku, var_Proveedor, var_Cantidad, var_CostoUnitario, var_CostoTotal, var_Item);
END //

-- Pallets of cancelled orders: by reception dates (var_Check), warehouse (unless var_todos) and
-- batch ('' = any).
CREATE PROCEDURE SP_SelectPalletsCancelled(IN var_FechaInicio DATETIME, IN var_FechaFin DATETIME, IN var_Check BIT,
  IN var_warehouse INT, IN var_todos BIT, IN var_Batch VARCHAR(20))
BEGIN
  SELECT h.id AS `Id`, h.id_pallet_type AS `Id tipo pallet`, h.user_id_entrega AS `Id Entrego`,
         h.user_id_recibe AS `Id Recibio`, h.batch AS `#Pallet`, t.name AS `Tipo`,
         w.warehouse_name AS `Almacen`, ue.user_name AS `Entrego`, ur.user_name AS `Recibio`,
         h.fecha_recepcion AS `Fecha`, s.name AS `Estatus`,
         (SELECT IFNULL(SUM(d.cantidad), 0) FROM pallet_detail d WHERE d.id_pallet_header = h.id) AS `Piezas`
    FROM pallet_header h
    LEFT JOIN pallet_type t ON t.id = h.id_pallet_type
    LEFT JOIN pallet_status s ON s.pallet_status_id = h.pallet_status_id
    LEFT JOIN warehouse w ON w.warehouse_id = h.warehouse_id
    LEFT JOIN `user` ue ON ue.user_id = h.user_id_entrega
    LEFT JOIN `user` ur ON ur.user_id = h.user_id_recibe
   WHERE (var_Check = 0 OR h.fecha_recepcion BETWEEN var_FechaInicio AND var_FechaFin)
     AND (var_todos = 1 OR h.warehouse_id = var_warehouse)
     AND (IFNULL(var_Batch, '') = '' OR h.batch = var_Batch)
   ORDER BY h.fecha_recepcion DESC;
END //

-- ---------------------------------------------------------------- merchantdao
-- Takes units of a product out of a bonded container (location) of the importing company.
CREATE PROCEDURE merchantdao.SP_NewExtraction(IN Container VARCHAR(100), IN Pedimento VARCHAR(50), IN Reference VARCHAR(100),
  IN Product_id INT, IN CantExt INT, IN UserID INT)
BEGIN
  DECLARE v_location INT;
  SELECT l.location_id INTO v_location
    FROM merchantdao.location l INNER JOIN merchantdao.warehouse w ON w.warehouse_id = l.warehouse_id
   WHERE l.location_name = Container AND (Reference = '' OR w.reference = Reference) LIMIT 1;
  IF v_location IS NOT NULL AND CantExt > 0 THEN
    UPDATE merchantdao.product_location pl SET pl.quantity = pl.quantity - CantExt, pl.date_updated = NOW()
     WHERE pl.location_id = v_location AND pl.product_id = Product_id AND pl.quantity >= CantExt;
    IF ROW_COUNT() > 0 THEN
      INSERT INTO merchantdao.extraction (container, pedimento, reference, product_id, quantity, user_id, date_created)
      VALUES (Container, Pedimento, Reference, Product_id, CantExt, UserID, NOW());
    END IF;
  END IF;
  SELECT ROW_COUNT() AS extracted;
END //

DELIMITER ;
