-- Views the program reads (mu_v_*, v_get*, vw_*), over the tables of 20-50.

-- A location with its warehouse.
CREATE VIEW mu_v_locationinfo AS
SELECT l.location_id, l.location_name, l.location_type_id, l.barcode, l.active,
       l.pasillo, l.x, l.y,
       w.warehouse_id, w.warehouse_name, w.warehouse_type_id, w.reference, w.active AS warehouse_active
FROM location l
INNER JOIN warehouse w ON w.warehouse_id = l.warehouse_id;

CREATE VIEW merchantdao.mu_v_locationinfo AS
SELECT l.location_id, l.location_name, l.location_type_id, l.barcode, l.active,
       w.warehouse_id, w.warehouse_name, w.warehouse_type_id, w.reference, w.active AS warehouse_active
FROM merchantdao.location l
INNER JOIN merchantdao.warehouse w ON w.warehouse_id = l.warehouse_id;

-- Stock of a product in a location, with where that location is.
CREATE VIEW mu_v_product_to_location AS
SELECT pl.product_id, pl.location_id, pl.quantity,
       li.location_name, li.location_type_id, li.barcode, li.pasillo, li.x, li.y,
       li.warehouse_id, li.warehouse_name, li.warehouse_type_id, li.reference
FROM product_location pl
INNER JOIN mu_v_locationinfo li ON li.location_id = pl.location_id;

-- Kit components (master -> component, quantity per kit).
CREATE VIEW mu_v2_productkit AS
SELECT k.product_id AS product_id_master, k.kit_product_id, k.quantity
FROM product_kit k;

-- Last received purchase cost of a product.
CREATE VIEW mu_v_productinfo_wo_stock AS
SELECT p.product_id, p.supplier_id, p.category_id, p.product_name, p.reference,
       p.cost_tax_inc, p.cost_tax_exc, p.codebar, p.seller_sku, p.is_kit, p.active,
       IFNULL((SELECT pod.unit_cost_tax_exc FROM purchase_order_detail pod
                WHERE pod.product_id = p.product_id AND pod.reception_date IS NOT NULL
                ORDER BY pod.reception_date DESC LIMIT 1), p.cost_tax_exc) AS unit_cost_tax_exc_last_rec
FROM product p;

-- Product with its stock on hand in own warehouses.
CREATE VIEW mu_v_productinfo AS
SELECT p.product_id, p.supplier_id, s.supplier_name, p.category_id, p.product_name, p.seller_sku,
       p.reference, p.codebar, p.cost_tax_inc, p.cost_tax_exc, p.is_kit, p.active,
       p.weight, p.height, p.width, p.length,
       IFNULL((SELECT SUM(x.quantity) FROM mu_v_product_to_location x
                WHERE x.product_id = p.product_id AND x.warehouse_type_id = 1), 0) AS qty_onhand
FROM product p
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id;

CREATE VIEW v_getProductListFull_2 AS
SELECT p.product_id, p.product_name, p.seller_sku, p.codebar, p.supplier_id, s.supplier_name,
       p.class, p.is_kit, p.active, p.cost_tax_inc, p.cost_tax_exc
FROM product p
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id;

CREATE VIEW vw_productos_inventario AS
SELECT p.product_id, p.seller_sku AS Producto, p.product_name AS Adicional
FROM product p
WHERE p.active = 1;

-- Stock per product in the two operators' warehouses (location 398 CTI/Fenvevia, 4 Sydarex,
-- 430 Sydarex 2) next to the product's own count.
CREATE VIEW vw_Conciliacion_fenvevia_sydarex_new AS
SELECT p.product_id, p.seller_sku, p.product_name, p.codebar,
       IFNULL(SUM(CASE WHEN pl.location_id = 398 THEN pl.quantity END), 0) AS inv_fenvevia,
       IFNULL(SUM(CASE WHEN pl.location_id = 4 THEN pl.quantity END), 0) AS inv_sydarex,
       IFNULL(SUM(CASE WHEN pl.location_id = 430 THEN pl.quantity END), 0) AS inv_sydarex2,
       IFNULL(SUM(CASE WHEN pl.location_id IN (398, 4, 430) THEN pl.quantity END), 0) AS inv_total,
       p.qty_onhand,
       IFNULL(SUM(CASE WHEN pl.location_id IN (398, 4, 430) THEN pl.quantity END), 0) - p.qty_onhand AS diferencia
FROM product p
LEFT JOIN product_location pl ON pl.product_id = p.product_id
GROUP BY p.product_id;

-- Sale orders' header list.
CREATE VIEW v_getSaleOrderHeaderList AS
SELECT soh.sale_order_id, soh.reference_order_number, soh.customer_id, c.customer_name,
       soh.sale_order_type_id, t.order_sale_name, soh.shipping_status, soh.tracking_number,
       soh.date_add
FROM sale_order_header soh
INNER JOIN customer c ON c.customer_id = soh.customer_id
LEFT JOIN sale_order_type t ON t.sale_order_type_id = soh.sale_order_type_id;

-- Sale order lines with their header, product and status.
CREATE VIEW v_getSaleOrderDetailList2 AS
SELECT soh.sale_order_id, soh.reference_order_number, soh.date_add, soh.shipping_status,
       soh.customer_id, soh.tracking_number, soh.mediation_status,
       sod.sale_order_detail_id, sod.sale_order_status_id AS sale_order_detail_status_id,
       sos.status_name AS sale_order_detail_status_name,
       sod.product_id, p.seller_sku, p.product_name, p.category_id, s.supplier_name,
       sod.unit_price_tax_inc AS sale_unit_price_tax_inc, sod.quantity
FROM sale_order_detail sod
INNER JOIN sale_order_header soh ON soh.sale_order_id = sod.sale_order_id
INNER JOIN product p ON p.product_id = sod.product_id
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id
LEFT JOIN sale_order_status sos ON sos.sale_order_status_id = sod.sale_order_status_id;

-- Sales log, one row per order line (column 2 is sale_order_id: callers ORDER BY 2).
CREATE VIEW mu_v_bitacoraventas_light AS
SELECT soh.count_items, soh.sale_order_id, sos.status_name, soh.shipping_status AS ml_shipping_status,
       soh.reference_order_number, sod.product_id, p.seller_sku, p.product_name, s.supplier_name,
       sod.quantity, sod.flag AS purchase_order_id,
       (SELECT pod.purchase_order_status_id FROM purchase_order_detail pod
         WHERE pod.purchase_order_id = sod.flag AND pod.product_id = sod.product_id LIMIT 1) AS purchase_line_status_id,
       c.customer_name, IFNULL(ca.carrier_name, soh.shipment_provider) AS carrier_name,
       soh.tracking_number, sod.sale_order_detail_id, li.warehouse_name, li.warehouse_id,
       soh.customer_id, soh.shipping_recipient, soh.shipping_id_number, p.codebar, p.cost_tax_exc,
       (SELECT pod.unit_cost_tax_exc FROM purchase_order_detail pod
         WHERE pod.purchase_order_id = sod.flag AND pod.product_id = sod.product_id LIMIT 1) AS purchase_unit_cost_tax_exc,
       (SELECT pod.discount FROM purchase_order_detail pod
         WHERE pod.purchase_order_id = sod.flag AND pod.product_id = sod.product_id LIMIT 1) AS purchase_unit_cost_discount,
       p.is_kit, sod.sale_order_status_id, p.supplier_id, t.order_sale_name AS sale_order_type_name,
       soh.sale_order_type_id, sod.unit_price_tax_inc, sod.unit_price_tax_inc * sod.quantity AS total_price_tax_inc,
       soh.mediation_status, sod.product_avg_cost, soh.multiguia_flag,
       pi.unit_cost_tax_exc_last_rec, u.user_name, sod.date_add
FROM sale_order_detail sod
INNER JOIN sale_order_header soh ON soh.sale_order_id = sod.sale_order_id
INNER JOIN product p ON p.product_id = sod.product_id
INNER JOIN mu_v_productinfo_wo_stock pi ON pi.product_id = sod.product_id
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id
LEFT JOIN sale_order_status sos ON sos.sale_order_status_id = sod.sale_order_status_id
LEFT JOIN sale_order_type t ON t.sale_order_type_id = soh.sale_order_type_id
LEFT JOIN customer c ON c.customer_id = soh.customer_id
LEFT JOIN carrier ca ON ca.carrier_id = soh.carrier_id
LEFT JOIN mu_v_locationinfo li ON li.location_id = soh.warehouse_id
LEFT JOIN `user` u ON u.user_id = soh.user_id;

-- Sales log for purchase follow-up.
CREATE VIEW mu_v_bitacoraventas_reload AS
SELECT soh.count_items, soh.sale_order_id, sos.status_name, soh.shipping_status,
       soh.reference_order_number, sod.product_id, p.seller_sku, p.product_name, p.cost_tax_inc,
       p.supplier_id, s.supplier_name, sod.quantity, sod.unit_price_tax_inc, sod.flag AS purchase_order_id,
       (SELECT pod.purchase_order_status_id FROM purchase_order_detail pod
         WHERE pod.purchase_order_id = sod.flag AND pod.product_id = sod.product_id LIMIT 1) AS purchase_line_status_id,
       u.user_name, sod.date_add, soh.customer_id, c.customer_name,
       IFNULL(ca.carrier_name, soh.shipment_provider) AS carrier_name, soh.tracking_number,
       sod.sale_order_detail_id, li.warehouse_name, soh.shipping_recipient, soh.shipping_id_number,
       sod.sale_order_status_id, soh.sale_order_type_id
FROM sale_order_detail sod
INNER JOIN sale_order_header soh ON soh.sale_order_id = sod.sale_order_id
INNER JOIN product p ON p.product_id = sod.product_id
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id
LEFT JOIN sale_order_status sos ON sos.sale_order_status_id = sod.sale_order_status_id
LEFT JOIN customer c ON c.customer_id = soh.customer_id
LEFT JOIN carrier ca ON ca.carrier_id = soh.carrier_id
LEFT JOIN mu_v_locationinfo li ON li.location_id = soh.warehouse_id
LEFT JOIN `user` u ON u.user_id = soh.user_id;

-- Retail/outbound order list (SaleOrderListfrm), ORDER BY 2 = sale_order_id.
CREATE VIEW v_getOrderlistSalidasMenudeo AS
SELECT soh.count_items, soh.sale_order_id, sos.status_name, soh.shipping_status AS ml_shipping_status,
       soh.reference_order_number, sod.product_id, p.seller_sku, p.product_name, p.supplier_id,
       s.supplier_name, sod.quantity,
       IFNULL((SELECT SUM(pl.quantity) FROM product_location pl WHERE pl.product_id = sod.product_id AND pl.location_id = 398), 0) AS qty_available_fenvevia,
       IFNULL((SELECT SUM(pl.quantity) FROM product_location pl WHERE pl.product_id = sod.product_id AND pl.location_id = 4), 0) AS qty_available_sydarex,
       sod.flag AS purchase_order_id,
       (SELECT pod.purchase_order_status_id FROM purchase_order_detail pod
         WHERE pod.purchase_order_id = sod.flag AND pod.product_id = sod.product_id LIMIT 1) AS purchase_line_status_id,
       u.user_name, sod.date_add, DATEDIFF(NOW(), sod.date_add) AS DaysDiff,
       CASE WHEN DATEDIFF(NOW(), sod.date_add) > 2 THEN 'Atrasado' ELSE 'A tiempo' END AS timing,
       soh.customer_id, c.customer_name, soh.sale_order_type_id, sod.sale_order_status_id,
       IFNULL(ca.carrier_name, soh.shipment_provider) AS carrier_name, soh.tracking_number,
       REPLACE(IFNULL(ca.tracking_url, ''), '#tracking', IFNULL(soh.tracking_number, '')) AS url,
       sod.sale_order_detail_id, li.warehouse_name, soh.shipping_recipient, soh.shipping_id_number,
       p.codebar, p.cost_tax_inc, p.cost_tax_exc, p.is_kit,
       (SELECT tn.tracking_base64 FROM sale_order_tracking_number tn
         WHERE tn.sale_order_id = soh.sale_order_id ORDER BY tn.`key` DESC LIMIT 1) AS tracking_base64
FROM sale_order_detail sod
INNER JOIN sale_order_header soh ON soh.sale_order_id = sod.sale_order_id
INNER JOIN product p ON p.product_id = sod.product_id
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id
LEFT JOIN sale_order_status sos ON sos.sale_order_status_id = sod.sale_order_status_id
LEFT JOIN customer c ON c.customer_id = soh.customer_id
LEFT JOIN carrier ca ON ca.carrier_id = soh.carrier_id
LEFT JOIN mu_v_locationinfo li ON li.location_id = soh.warehouse_id
LEFT JOIN `user` u ON u.user_id = soh.user_id;

-- Purchase order lines totals of what was received (Recepción OC sums them as Recibido and Saldo).
CREATE VIEW v_getPurchaseOrderDetailByPOID2 AS
SELECT pod.purchase_order_detail_id, pod.purchase_order_id, pod.product_id, pod.purchase_order_status_id,
       pod.quantity, pod.quantity_received, pod.unit_cost_tax_inc, pod.discount,
       pod.quantity_received * pod.unit_cost_tax_inc AS total_cost_tax_inc,
       pod.quantity_received * (pod.unit_cost_tax_inc - pod.discount) AS total_cost_discount_tax_inc
FROM purchase_order_detail pod;

CREATE VIEW mu_v_getPurchaseOrderHeaderByID AS
SELECT poh.purchase_order_id, poh.reference, poh.supplier_id, s.supplier_name,
       poh.total_tax_inc,
       IFNULL((SELECT SUM(d.quantity_received * d.unit_cost_tax_inc) FROM purchase_order_detail d
                WHERE d.purchase_order_id = poh.purchase_order_id), 0) AS received_total_cost_tax_inc,
       poh.total_tax_inc - IFNULL((SELECT SUM(d.quantity_received * d.unit_cost_tax_inc) FROM purchase_order_detail d
                WHERE d.purchase_order_id = poh.purchase_order_id), 0) AS balance_due,
       poh.purchase_order_status_id, st.status_name, u.user_name,
       (SELECT MAX(d.reception_date) FROM purchase_order_detail d WHERE d.purchase_order_id = poh.purchase_order_id) AS reception_date,
       pt.purchase_type_name, pps.purchase_payment_status_name, poh.comments, o.fullname,
       sst.substatus_name, poh.date_add
FROM purchase_order_header poh
LEFT JOIN supplier s ON s.supplier_id = poh.supplier_id
LEFT JOIN purchase_order_status st ON st.purchase_order_status_id = poh.purchase_order_status_id
LEFT JOIN purchase_order_substatus sst ON sst.purchase_order_substatus_id = poh.purchase_order_substatus_id
LEFT JOIN purchase_type pt ON pt.id_purchase_type = poh.purchase_type_id
LEFT JOIN purchase_payment_status pps ON pps.purchase_payment_status_id = poh.payment_status_id
LEFT JOIN operator o ON o.operador_id = poh.operator_id
LEFT JOIN `user` u ON u.user_id = poh.user_id;

-- A return with its product, order, status, reason and who handled it.
CREATE VIEW mu_v_returninfo AS
SELECT r.id_return, r.product_id, r.seller_sku, p.product_name, p.supplier_id, s.supplier_name,
       r.reference_order_number, soh.sale_order_id, soh.customer_id, r.tracking_number,
       r.channel_id, ch.channel_name, r.carrier_id, ca.carrier_name,
       r.current_status, rs.return_status_name, r.reason_id, rr.reason_name,
       r.merchandise_state_id, ms.merchandise_state_name, r.quantity, r.comments,
       li.location_name AS location_reference_name,
       u.user_fullname, up.user_fullname AS processing_by,
       soh.shipping_recipient AS receiver_name, soh.shipping_phone AS receiver_phone,
       soh.shipping_state AS receiver_state,
       r.date_created, r.date_processing
FROM `return` r
LEFT JOIN product p ON p.product_id = r.product_id
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id
LEFT JOIN sale_order_header soh ON soh.sale_order_id =
     (SELECT MAX(h.sale_order_id) FROM sale_order_header h WHERE h.reference_order_number = r.reference_order_number)
LEFT JOIN channel ch ON ch.channel_id = r.channel_id
LEFT JOIN carrier ca ON ca.carrier_id = r.carrier_id
LEFT JOIN return_status rs ON rs.id = r.current_status
LEFT JOIN return_reason rr ON rr.id = r.reason_id
LEFT JOIN return_merchandise_state ms ON ms.id = r.merchandise_state_id
LEFT JOIN mu_v_locationinfo li ON li.location_id = r.location_id
LEFT JOIN `user` u ON u.user_id = r.user_id
LEFT JOIN `user` up ON up.user_id = r.processing_by;

-- Transfers.
CREATE VIEW mu_v_transferheaderinfo AS
SELECT th.transfer_id, th.reference, th.comments, th.current_status, ts.status_name,
       IFNULL((SELECT SUM(td.quantity) FROM transfer_detail td WHERE td.transfer_id = th.transfer_id), 0) AS total_qty,
       (SELECT COUNT(*) FROM transfer_detail td WHERE td.transfer_id = th.transfer_id) AS total_items,
       th.source_location_id, CONCAT(ls.reference, '/', ls.location_name) AS source_location_reference,
       th.destination_location_id, CONCAT(ld.reference, '/', ld.location_name) AS destination_location_reference,
       u.user_fullname, th.date_created
FROM transfer_header th
LEFT JOIN transfer_status ts ON ts.transfer_status_id = th.current_status
LEFT JOIN mu_v_locationinfo ls ON ls.location_id = th.source_location_id
LEFT JOIN mu_v_locationinfo ld ON ld.location_id = th.destination_location_id
LEFT JOIN `user` u ON u.user_id = th.user_id;

CREATE VIEW mu_v_transferdetailinfo AS
SELECT td.line_id, td.transfer_id, td.product_id, p.seller_sku, p.product_name, s.supplier_name,
       td.quantity,
       td.source_location_id, CONCAT(ls.reference, '/', ls.location_name) AS source_location_name,
       td.destination_location_id, CONCAT(ld.reference, '/', ld.location_name) AS destination_location_name
FROM transfer_detail td
INNER JOIN product p ON p.product_id = td.product_id
LEFT JOIN supplier s ON s.supplier_id = p.supplier_id
LEFT JOIN mu_v_locationinfo ls ON ls.location_id = td.source_location_id
LEFT JOIN mu_v_locationinfo ld ON ld.location_id = td.destination_location_id;

-- Mercado Libre listings.
CREATE VIEW mu_v_meliitems AS
SELECT i.item_id, i.title, i.seller_custom_field, i.price, i.base_price, i.available_quantity,
       i.sold_quantity, i.shipping_logistic_type, i.status, i.permalink, i.last_updated
FROM m_meliitems i;

CREATE VIEW mu_v_meliitemvariation_3 AS
SELECT i.seller_id AS CuentaMLM, b.name AS TiedaOficialMLM, i.item_id AS IDMLM,
       IFNULL(v.variation_id, '') AS variation_id, i.listing_type_id AS Tipo_de_PublicacionMLM,
       i.category_id AS categoriaMLM, i.title AS NombreMLM,
       v.attribute_1 AS Variacion1MLM, v.attribute_2 AS Variacion2MLM,
       IFNULL(v.available_quantity, i.available_quantity) AS CantidadMLM,
       IFNULL(v.sold_quantity, i.sold_quantity) AS CantidadVendidaMLM,
       IFNULL(v.seller_custom_field, i.seller_custom_field) AS seller_custom_field,
       IFNULL(v.price, i.price) AS SalePriceMLM, i.base_price AS PriceMLM,
       i.shipping_logistic_type AS LogisticaMLM, i.status AS Estado_de_la_publicacionMLM,
       i.last_updated AS Ultima_ActualizacionMLM, i.date_created AS FechadeCreacion,
       i.shipping_cost AS CostoEnvioMLM, i.permalink
FROM m_meliitems i
LEFT JOIN m_meliitemvariations v ON v.item_id = i.item_id
LEFT JOIN brands b ON b.official_store_id = i.official_store_id;

-- Merchant stock available to publish per listing (own warehouses less pending orders).
CREATE VIEW mu_v_meliitemsmerchantstock AS
SELECT i.item_id AS a_id, i.seller_custom_field, p.product_id,
       GREATEST(IFNULL((SELECT SUM(x.quantity) FROM mu_v_product_to_location x
                        WHERE x.product_id = p.product_id AND x.warehouse_type_id = 1 AND x.location_type_id IN (1, 6)), 0)
              - IFNULL((SELECT SUM(d.quantity) FROM sale_order_detail d
                        WHERE d.product_id = p.product_id AND d.sale_order_status_id = 1), 0), 0) AS new_qty
FROM m_meliitems i
INNER JOIN product p ON p.seller_sku = i.seller_custom_field;

-- Invoices of an order from Listo, whichever path made them (status 0 cancelled, 1 active,
-- 2 pre-cancelled).
CREATE VIEW vw_listo_combined AS
SELECT lr.sale_order_id, lr.UUID AS uuid, 'listo' AS origen, lr.serie, lr.folio, lr.invoice_total,
       lr.date_created, lr.status
FROM listo_request lr
UNION ALL
SELECT la.sale_order_id, la.UUID, 'conceptos', la.serie, la.folio, la.invoice_total, la.date_created, la.status
FROM listo_request_add_sep la;

-- Orders assigned (status 6) per user over the last 30 days.
CREATE VIEW vw_kpis_asignaciones AS
SELECT u.user_name AS RepresentativeName, COUNT(DISTINCT t.sale_order_id) AS Performance
FROM sale_order_tracking t
INNER JOIN `user` u ON u.user_id = t.user_id
WHERE t.sale_order_status_id = 6 AND t.date_created >= DATE_SUB(CURDATE(), INTERVAL 30 DAY)
GROUP BY u.user_name;
