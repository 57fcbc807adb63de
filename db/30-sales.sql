-- Sales: sale orders (header, lines, tracking, labels, comments, payments), warranties,
-- returns, refunds, invoicing (Listo, AutoFactura), marketplace data the forms read,
-- balances and the request logs the program writes.

CREATE TABLE sale_order_header (
  sale_order_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  customer_id INT NOT NULL,
  channel_id INT NULL,
  user_id INT NOT NULL DEFAULT 0,
  sale_order_type_id INT NOT NULL DEFAULT 1,
  sale_order_status_id INT NULL,
  reference_order_number VARCHAR(100) NOT NULL DEFAULT '',
  linio_order_number VARCHAR(100) NULL,
  ml_order_number VARCHAR(100) NULL,
  pack_id VARCHAR(100) NULL,
  shipping_id_number VARCHAR(100) NOT NULL DEFAULT '',
  tracking_number VARCHAR(100) NULL,
  tracking_number_exception VARCHAR(100) NOT NULL DEFAULT '',
  carrier_id INT NULL,
  shipment_provider VARCHAR(100) NOT NULL DEFAULT '',
  shipping_status VARCHAR(50) NULL,
  shipping_substatus VARCHAR(50) NULL,
  carrier_shipping_status VARCHAR(100) NULL,
  carrier_date_tracking DATETIME NULL,
  shipping_type VARCHAR(50) NOT NULL DEFAULT '',
  mediation_status VARCHAR(50) NOT NULL DEFAULT '',
  shipping_recipient VARCHAR(200) NULL,
  shipping_address1 VARCHAR(255) NULL,
  shipping_address2 VARCHAR(255) NULL,
  shipping_neighborhood VARCHAR(150) NULL,
  shipping_city VARCHAR(150) NULL,
  shipping_municipality VARCHAR(150) NULL,
  shipping_state VARCHAR(100) NULL,
  shippinig_statecode VARCHAR(10) NULL,
  shipping_zipcode VARCHAR(10) NULL,
  shipping_phone VARCHAR(50) NULL,
  shipping_cost DECIMAL(14,2) NOT NULL DEFAULT 0,
  total_cost_tax_inc DECIMAL(14,2) NOT NULL DEFAULT 0,
  payment_id INT NULL,
  count_items INT NOT NULL DEFAULT 1,
  count_label VARCHAR(20) NULL,
  multiguia_flag INT NOT NULL DEFAULT 0,
  multiguia_warranty_flag INT NOT NULL DEFAULT 0,
  status_split_carrito INT NOT NULL DEFAULT 0,
  location_id INT NULL,
  location_id_kit INT NULL,
  warehouse_id INT NULL,
  comments TEXT NULL,
  canceled_comments TEXT NULL,
  date_add DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_soh_ref (reference_order_number),
  KEY ix_soh_tracking (tracking_number),
  KEY ix_soh_customer (customer_id)
);

CREATE TABLE sale_order_detail (
  sale_order_detail_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  product_id INT NOT NULL,
  sale_order_status_id INT NOT NULL DEFAULT 1,
  quantity INT NOT NULL DEFAULT 1,
  quantity_shipped INT NOT NULL DEFAULT 0,
  unit_price_tax_inc DECIMAL(14,4) NOT NULL DEFAULT 0,
  unit_price_tax_exc DECIMAL(14,4) NOT NULL DEFAULT 0,
  unit_cost_tax_inc DECIMAL(14,4) NOT NULL DEFAULT 0,
  unit_cost_tax_exc DECIMAL(14,4) NOT NULL DEFAULT 0,
  product_avg_cost DECIMAL(14,4) NOT NULL DEFAULT 0,
  shipping_amount DECIMAL(14,2) NOT NULL DEFAULT 0,
  flag INT NULL,                 -- the purchase order the line was bought on
  combination VARCHAR(255) NULL,
  item_id VARCHAR(50) NULL,
  date_add DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_sod_so (sale_order_id),
  KEY ix_sod_product (product_id)
);

-- Status history of an order (one row per status change).
CREATE TABLE sale_order_tracking (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  sale_order_detail_id INT NULL,
  sale_order_status_id INT NOT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_sot_so (sale_order_id)
);

-- Carrier tracking events of an order's shipments.
CREATE TABLE sale_order_tracking_history (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  tracking_number VARCHAR(100) NOT NULL,
  carrier_name VARCHAR(100) NULL,
  status_name VARCHAR(150) NOT NULL,
  shipment_type INT NULL,
  date_tracking DATETIME NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_soth (sale_order_id, tracking_number)
);

-- Labels (base64 PDF) of an order.
CREATE TABLE sale_order_tracking_number (
  `key` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  tracking_number VARCHAR(100) NULL,
  tracking_base64 LONGTEXT NULL,
  label_type INT NOT NULL DEFAULT 1,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_sotn_so (sale_order_id)
);

-- Every label created for an order (forward 1, return 2, warranty 3).
CREATE TABLE shipping_label_info (
  `key` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  tracking_number VARCHAR(100) NOT NULL,
  carrier_name VARCHAR(100) NULL,
  service_type VARCHAR(100) NULL,
  shipment_cost DECIMAL(14,2) NOT NULL DEFAULT 0,
  shipment_type INT NOT NULL DEFAULT 1,
  user_id INT NULL,
  comments VARCHAR(255) NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_sli_so (sale_order_id),
  KEY ix_sli_tracking (tracking_number)
);

CREATE TABLE return_tracking_number (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  return_tracking_number VARCHAR(100) NOT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE sale_order_comments (
  `key` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  comment_type_id INT NULL,
  comments TEXT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_soc_so (sale_order_id)
);

CREATE TABLE sale_order_alert (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  tracking_number VARCHAR(100) NULL,
  alert INT NOT NULL DEFAULT 1,
  alert_reason VARCHAR(255) NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  date_found DATETIME NULL,
  user_id_found INT NULL,
  KEY ix_soa_so (sale_order_id)
);

CREATE TABLE sale_order_pays (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  payment_id INT NOT NULL,
  mount DECIMAL(14,2) NOT NULL DEFAULT 0,
  user_id INT NULL,
  date_add DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE sale_order_statement (
  sale_order_id INT NOT NULL PRIMARY KEY,
  balance DECIMAL(14,2) NOT NULL DEFAULT 0,
  charges DECIMAL(14,2) NOT NULL DEFAULT 0,
  comission DECIMAL(14,2) NOT NULL DEFAULT 0,
  shipping_charge DECIMAL(14,2) NOT NULL DEFAULT 0,
  others DECIMAL(14,2) NOT NULL DEFAULT 0
);

CREATE TABLE sale_order_mediation_customer_service (
  `key` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  reference_order_number VARCHAR(100) NULL,
  status_cs VARCHAR(100) NULL,
  real_reason VARCHAR(255) NULL,
  area_cs VARCHAR(100) NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Warranties.
CREATE TABLE sale_order_warranty (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  sale_order_warranty_id INT NULL,
  warranty_type_id INT NULL,
  tracking_number VARCHAR(100) NULL,
  comments TEXT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE sales_orders_warrantys (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_warranty_id INT NOT NULL,
  sale_order_origen_warranty_id INT NOT NULL,
  user_id INT NULL
);

-- Label folios (RedPack).
CREATE TABLE sale_order_folio (
  folio INT NOT NULL PRIMARY KEY,
  carrier_id INT NOT NULL,
  estatus TINYINT NOT NULL DEFAULT 1,
  user_id_assigned INT NOT NULL DEFAULT 0
);

CREATE TABLE sale_order_folio_2 (
  folio INT NOT NULL PRIMARY KEY,
  carrier_id INT NOT NULL,
  estatus TINYINT NOT NULL DEFAULT 1,
  user_id_assigned INT NOT NULL DEFAULT 0
);

-- Returns.
CREATE TABLE `return` (
  id_return INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  product_id INT NOT NULL,
  seller_sku VARCHAR(100) NULL,
  reference_order_number VARCHAR(100) NULL,
  channel_id INT NULL,
  tracking_number VARCHAR(100) NULL,
  carrier_id INT NULL,
  current_status INT NOT NULL DEFAULT 1,
  reason_id INT NULL,
  merchandise_state_id INT NULL,
  quantity INT NOT NULL DEFAULT 1,
  comments TEXT NULL,
  location_id INT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  date_received DATETIME NULL,
  date_processing DATETIME NULL,
  processing_by INT NULL,
  KEY ix_return_tracking (tracking_number),
  KEY ix_return_ref (reference_order_number)
);

CREATE TABLE return_track (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  return_id INT NOT NULL,
  status_id INT NOT NULL,
  user_id INT NULL,
  query_text TEXT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE return_header (
  id_return INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  status_id INT NOT NULL DEFAULT 1,
  id_substatus INT NULL,
  return_reason_id INT NULL,
  user_id INT NULL,
  date_return DATETIME NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_rh_so (sale_order_id)
);

CREATE TABLE return_detail (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_return INT NOT NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 1,
  trackingNumber_forward VARCHAR(100) NULL,
  carrierName_return VARCHAR(100) NULL,
  trackingNumber_return VARCHAR(100) NULL,
  comments TEXT NULL,
  location_id INT NULL,
  carrier_id INT NULL,
  cancelled_comments TEXT NULL,
  date_processing DATETIME NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_rd_return (id_return)
);

CREATE TABLE return_tracking (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_return INT NOT NULL,
  status_id INT NOT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE return_substatus_tracking (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_return INT NOT NULL,
  id_substatus INT NOT NULL,
  comments TEXT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE return_manifest (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_return INT NOT NULL,
  batch VARCHAR(50) NOT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE sale_order_refunds (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  payment_id CHAR(2) NULL,
  TipoDevolucion CHAR(1) NULL,
  Total DECIMAL(14,2) NOT NULL DEFAULT 0,
  Observacion TEXT NULL,
  CLABE CHAR(18) NULL,
  bank_id INT NULL,
  Factura VARCHAR(50) NULL,
  FechaSolicitudDevolucion DATETIME NULL,
  FechaEntradaAlmacen DATETIME NULL,
  EstatusMercanciaID INT NULL,
  refund_status_id INT NULL,
  CantidadDevolver INT NULL,
  user_created INT NULL,
  status_refund INT NULL
);

-- Invoicing.
CREATE TABLE autofactura_request (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  reference_order_number VARCHAR(100) NULL,
  source VARCHAR(20) NULL,
  response_id VARCHAR(5) NULL,
  request_str LONGTEXT NULL,
  response_str LONGTEXT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_afr_so (sale_order_id)
);

CREATE TABLE invoice_info (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  reference_order_number VARCHAR(100) NOT NULL,
  serie VARCHAR(10) NULL,
  folio VARCHAR(20) NULL,
  UUID VARCHAR(50) NULL,
  invoice_date DATETIME NULL
);

CREATE TABLE listo_customer (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  name_customer VARCHAR(255) NOT NULL,
  rfc VARCHAR(13) NOT NULL,
  mail VARCHAR(150) NULL,
  address VARCHAR(255) NULL,
  cp_customer VARCHAR(10) NULL,
  reg_fis_customer CHAR(3) NULL,
  KEY ix_listo_customer_rfc (rfc)
);

CREATE TABLE listo_request (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  reference_order_number VARCHAR(100) NULL,
  request LONGTEXT NULL,
  response LONGTEXT NULL,
  invoice_id VARCHAR(50) NULL,
  invoice_client_name VARCHAR(255) NULL,
  invoice_currency VARCHAR(10) NULL,
  invoice_subtotal DECIMAL(14,2) NOT NULL DEFAULT 0,
  invoice_iva DECIMAL(14,2) NOT NULL DEFAULT 0,
  invoice_total DECIMAL(14,2) NOT NULL DEFAULT 0,
  invoice_pdf_url VARCHAR(500) NULL,
  invoice_pdf_filename VARCHAR(255) NULL,
  invoice_xml_url VARCHAR(500) NULL,
  invoice_xml_filename VARCHAR(255) NULL,
  invoice_invoice_id VARCHAR(50) NULL,
  invoice_cfdi_payment_receipt_id VARCHAR(50) NULL,
  invoice_withholding_id VARCHAR(50) NULL,
  UUID VARCHAR(50) NULL,
  serie VARCHAR(10) NULL,
  folio VARCHAR(20) NULL,
  status INT NOT NULL DEFAULT 1,     -- 0 cancelled, 1 active, 2 pre-cancelled
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_lr_so (sale_order_id)
);

-- Invoices sent through Listo's add-concepts (separate) and reverse (credit note) paths.
CREATE TABLE listo_request_add_sep (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  UUID VARCHAR(50) NULL,
  serie VARCHAR(10) NULL,
  folio VARCHAR(20) NULL,
  invoice_total DECIMAL(14,2) NOT NULL DEFAULT 0,
  status INT NOT NULL DEFAULT 1,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE listo_request_reverse (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  UUID VARCHAR(50) NULL,
  serie VARCHAR(10) NULL,
  folio VARCHAR(20) NULL,
  invoice_total DECIMAL(14,2) NOT NULL DEFAULT 0,
  status INT NOT NULL DEFAULT 1,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Folios per serie/customer/invoice type; estatus 1 = free, 0 = used.
CREATE TABLE sale_order_folio_listo (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  serie VARCHAR(10) NOT NULL,
  folio INT NOT NULL,
  id_customer INT NOT NULL,
  invoice_type_id INT NOT NULL,
  estatus TINYINT NOT NULL DEFAULT 1,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  UNIQUE KEY uq_folio (serie, folio)
);

-- Marketplace data the program reads.
CREATE TABLE m_melimediations (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  meli_oid VARCHAR(50) NOT NULL,
  `status` VARCHAR(50) NULL,
  status_detail VARCHAR(100) NULL,
  reason_id VARCHAR(50) NULL,
  reason_claim_opened VARCHAR(255) NULL,
  reason_detail VARCHAR(255) NULL,
  tags VARCHAR(255) NULL,
  interactions_current_responsible VARCHAR(50) NULL,
  interactions_last_action VARCHAR(100) NULL,
  interactions_last_action_responsible VARCHAR(50) NULL,
  available_actions_complainant_actions TEXT NULL,
  available_actions_complainant_timeout DATETIME NULL,
  available_actions_respondent_actions TEXT NULL,
  available_actions_respondent_timeout DATETIME NULL,
  available_actions_mediator_actions TEXT NULL,
  available_actions_mediator_timeout DATETIME NULL,
  date_claim_opened DATETIME NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_mm_oid (meli_oid)
);

CREATE TABLE m_melimediations_shipping_details (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  meli_oid VARCHAR(50) NOT NULL,
  type VARCHAR(50) NULL,
  tracking_number VARCHAR(100) NULL,
  tracking_method VARCHAR(100) NULL,
  `status` VARCHAR(50) NULL,
  sub_status VARCHAR(50) NULL
);

CREATE TABLE m_melimovements (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  reference_order_number VARCHAR(100) NOT NULL,
  payment_date DATETIME NULL,
  type_operation VARCHAR(150) NULL,
  amount DECIMAL(14,2) NOT NULL DEFAULT 0
);

CREATE TABLE m_liniopayments (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  order_number VARCHAR(100) NOT NULL,
  transaction_date DATETIME NULL,
  transaction_type VARCHAR(150) NULL,
  quantity DECIMAL(14,2) NOT NULL DEFAULT 0
);

CREATE TABLE m_amazonpayment (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `order-id` VARCHAR(100) NOT NULL,
  `deposit-date` DATETIME NULL,
  `transaction-type` VARCHAR(150) NULL,
  `total-amount` DECIMAL(14,2) NOT NULL DEFAULT 0
);

CREATE TABLE m_meliorderitem (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  meli_oid VARCHAR(50) NOT NULL,
  item_id VARCHAR(50) NULL,
  variation_id VARCHAR(50) NULL
);

CREATE TABLE m_melishippinginfo (
  meli_oid VARCHAR(50) NOT NULL PRIMARY KEY,
  date_buffering DATETIME NULL
);

CREATE TABLE m_walmartorderitem (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  walmart_order_number VARCHAR(100) NOT NULL,
  order_id VARCHAR(100) NULL,
  purchase_order VARCHAR(100) NULL,
  line_number VARCHAR(20) NULL,
  shipment_line_no VARCHAR(20) NULL,
  tracking_number VARCHAR(100) NULL
);

CREATE TABLE m_walmartorderselfshipping (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  walmart_order_number VARCHAR(100) NOT NULL,
  order_id VARCHAR(100) NULL,
  purchase_order VARCHAR(100) NULL,
  line_number VARCHAR(20) NULL,
  shipment_line_no VARCHAR(20) NULL
);

CREATE TABLE m_homedepot_orderitem (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  poNumber VARCHAR(100) NOT NULL,
  dscoItemId VARCHAR(100) NULL,
  lineNumber INT NULL,
  sku VARCHAR(100) NULL
);

CREATE TABLE fees_transaction (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  soid INT NOT NULL,
  financial_status VARCHAR(50) NULL
);

-- Balances.
CREATE TABLE balances_customers (
  customer_id INT NOT NULL PRIMARY KEY,
  active TINYINT NOT NULL DEFAULT 1
);

CREATE TABLE balance_header_new (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  channel_suffix VARCHAR(10) NOT NULL,
  customer_id INT NULL,
  charges DECIMAL(14,2) NOT NULL DEFAULT 0,
  payments DECIMAL(14,2) NOT NULL DEFAULT 0,
  balance DECIMAL(14,2) NOT NULL DEFAULT 0,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE bitacora_carga_balance_ml (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  date_inicio DATE NULL,
  date_final DATE NULL,
  status VARCHAR(50) NULL,
  user_id INT NULL,
  date_create DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Mercado Libre billing lines (BML): charges per order.
CREATE TABLE m_bml_billing (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Fecha_del_cargo DATE NOT NULL,
  reference_order_number VARCHAR(100) NULL,
  concepto VARCHAR(255) NULL,
  monto DECIMAL(14,2) NOT NULL DEFAULT 0
);

-- Request logs.
CREATE TABLE pcg_request (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  request_str LONGTEXT NULL,
  response_str LONGTEXT NULL,
  purchase_order_id VARCHAR(50) NULL,
  sale_order_id VARCHAR(50) NULL,
  source VARCHAR(100) NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE pcg_request_API_CTI_CW (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  request_str LONGTEXT NULL,
  response_str LONGTEXT NULL,
  purchase_order_id VARCHAR(50) NULL,
  sale_order_id VARCHAR(50) NULL,
  source VARCHAR(100) NULL,
  user_id INT NULL,
  date_start DATETIME NULL,
  date_end DATETIME NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE pcg_carta_porte (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id VARCHAR(50) NULL,
  tracking_number VARCHAR(100) NULL,
  customer_id INT NULL,
  carrier_id INT NULL,
  request_str LONGTEXT NULL,
  response_str LONGTEXT NULL,
  estatus VARCHAR(50) NULL,
  source VARCHAR(100) NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Retail pre-orders.
CREATE TABLE retail_pre_order_header (
  pre_order_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  customer_id INT NOT NULL,
  pre_order_status_id INT NOT NULL DEFAULT 1,
  user_id INT NULL,
  comments TEXT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE retail_pre_order_detail (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  pre_order_id INT NOT NULL,
  product_id INT NULL,
  quantity_requested INT NOT NULL DEFAULT 0
);

-- Postal code / SKU quote requests of ShippmentQuoteSKU.
CREATE TABLE QuoteSKU (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  CP VARCHAR(10) NOT NULL,
  seller_sku VARCHAR(100) NOT NULL
);

-- Shipping-info changes made from the order form (ModelSales._insertPcgModificShippingInfo).
CREATE TABLE pcg_modific_shipping_info (
  pcg_modific_shipping_info_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  shipping_recipient VARCHAR(200) NULL,
  shipping_address1 VARCHAR(255) NULL,
  shipping_address2 VARCHAR(255) NULL,
  shipping_city VARCHAR(100) NULL,
  shipping_zipcode VARCHAR(10) NULL,
  shipping_phone VARCHAR(50) NULL,
  shipping_state VARCHAR(100) NULL,
  shipping_neighborhood VARCHAR(150) NULL,
  shipping_statecode VARCHAR(10) NULL,
  product_id INT NULL,
  weight DECIMAL(10,2) NULL,
  height DECIMAL(10,2) NULL,
  length DECIMAL(10,2) NULL,
  width DECIMAL(10,2) NULL,
  user_id INT NULL,
  date_created DATETIME NULL
);
