-- Warehouse: products and kits, stock per location and its moves, picking and packing,
-- shipments and manifests, cycle inventory, stock takes, transfers, shipping plans (FBA),
-- fiscal destruction and the planning data the reports read.

CREATE TABLE product (
  product_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  supplier_id INT NOT NULL,
  category_id VARCHAR(10) NULL,           -- SAT c_ClaveProdServ
  product_type_id INT NULL,
  brand_id INT NULL,
  product_name VARCHAR(255) NOT NULL,
  seller_sku VARCHAR(100) NOT NULL,
  reference VARCHAR(100) NULL,
  partnumber VARCHAR(100) NULL,
  codebar VARCHAR(50) NOT NULL DEFAULT '0',
  upc VARCHAR(50) NULL,
  class VARCHAR(50) NULL,
  cost_tax_inc DECIMAL(14,4) NOT NULL DEFAULT 0,
  cost_tax_exc DECIMAL(14,4) NOT NULL DEFAULT 0,
  discount DECIMAL(14,4) NOT NULL DEFAULT 0,
  full_cost_tax_inc DECIMAL(14,4) NOT NULL DEFAULT 0,
  full_cost_tax_exc DECIMAL(14,4) NOT NULL DEFAULT 0,
  default_price DECIMAL(14,4) NOT NULL DEFAULT 0,
  special_price DECIMAL(14,4) NOT NULL DEFAULT 0,
  product_real_cost DECIMAL(14,4) NOT NULL DEFAULT 0,
  weight DECIMAL(10,3) NOT NULL DEFAULT 0,       -- kg
  v_weight DECIMAL(10,3) NOT NULL DEFAULT 0,
  height DECIMAL(10,2) NOT NULL DEFAULT 0,       -- cm
  width DECIMAL(10,2) NOT NULL DEFAULT 0,
  length DECIMAL(10,2) NOT NULL DEFAULT 0,
  box_weight DECIMAL(10,3) NOT NULL DEFAULT 0,
  box_height DECIMAL(10,2) NOT NULL DEFAULT 0,
  box_length DECIMAL(10,2) NOT NULL DEFAULT 0,
  box_width DECIMAL(10,2) NOT NULL DEFAULT 0,
  box_quantity INT NOT NULL DEFAULT 0,
  package_quantity INT NOT NULL DEFAULT 0,
  quantity_label INT NULL,
  avoid_packing_count INT NOT NULL DEFAULT 0,
  is_kit TINYINT NOT NULL DEFAULT 0,
  active TINYINT NOT NULL DEFAULT 1,
  inventory_qty INT NOT NULL DEFAULT 0,
  qty_onhand INT NOT NULL DEFAULT 0,
  inv_new INT NOT NULL DEFAULT 0,
  user_id INT NULL,
  date_add DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_product_sku (seller_sku),
  KEY ix_product_codebar (codebar),
  KEY ix_product_supplier (supplier_id)
);

CREATE TABLE product_kit (
  kit_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  product_id INT NOT NULL,          -- the kit
  kit_product_id INT NOT NULL,      -- a component
  quantity INT NOT NULL DEFAULT 1,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_kit_product (product_id)
);

CREATE TABLE product_change_log (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  product_id INT NOT NULL,
  channel_id INT NULL,
  request_str LONGTEXT NULL,
  response_str LONGTEXT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Stock on hand per (product, location).
CREATE TABLE product_location (
  product_id INT NOT NULL,
  location_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 0,
  date_creation DATETIME NULL,
  date_updated DATETIME NULL,
  PRIMARY KEY (product_id, location_id),
  KEY ix_pl_location (location_id)
);

CREATE TABLE product_ohold (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_detail_id INT NOT NULL,
  sale_order_id INT NOT NULL,
  product_id INT NOT NULL,
  qty_onhold INT NOT NULL DEFAULT 0,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE stock_move (
  stock_move_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  user_id INT NULL,
  product_id INT NOT NULL,
  source_location_id INT NULL,
  destination_location_id INT NULL,
  status_id INT NULL,
  move_type_id INT NOT NULL,
  source VARCHAR(50) NULL,          -- order / batch / stock take / transfer id
  quantity INT NOT NULL DEFAULT 0,
  balance INT NOT NULL DEFAULT 0,   -- stock on hand after the move
  c1 DECIMAL(14,4) NULL,
  c2 DECIMAL(14,4) NULL,
  c3 DECIMAL(14,4) NULL,
  comments TEXT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_sm_product (product_id),
  KEY ix_sm_source (source)
);

-- Weighted average cost per product, one row per stock move that changed it.
CREATE TABLE ver4_0_product_avg_cost (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  stock_move_id INT NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 0,
  cpp1 DECIMAL(14,4) NOT NULL DEFAULT 0,
  cpp2 DECIMAL(14,4) NOT NULL DEFAULT 0,
  cpp3 DECIMAL(14,4) NOT NULL DEFAULT 0,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_avg_product (product_id, date_created)
);

CREATE TABLE stock_update_csv (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  batch_name VARCHAR(100) NOT NULL,
  file_name VARCHAR(255) NULL,
  location_id INT NOT NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL,
  user_id INT NULL,
  date_creation DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Warehouse bins by aisle (pasillo), x, y (level), z.
CREATE TABLE warehouse_location (
  `key` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  warehouse_id INT NOT NULL,
  zone_id INT NULL,
  pasillo VARCHAR(20) NOT NULL,
  x INT NOT NULL DEFAULT 0,
  y INT NOT NULL DEFAULT 0,
  z INT NOT NULL DEFAULT 0,
  external_id INT NULL,
  enable TINYINT NOT NULL DEFAULT 1,
  KEY ix_wl_wh (warehouse_id, pasillo)
);

-- Picking, packing, shipping.
CREATE TABLE picking_list (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  batch VARCHAR(50) NOT NULL,
  adittional_batch VARCHAR(50) NULL,
  sale_order_id INT NOT NULL,
  warehouse_id INT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_pkl_batch (batch),
  KEY ix_pkl_so (sale_order_id)
);

CREATE TABLE picking_list_validation (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  batch VARCHAR(50) NOT NULL,
  product_id INT NOT NULL,
  scanned_qty INT NOT NULL DEFAULT 0,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE packing_validator (
  `key` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  batch VARCHAR(50) NULL,
  sale_order_id INT NOT NULL,
  product_id INT NOT NULL,
  seller_sku VARCHAR(100) NULL,
  quantity INT NOT NULL DEFAULT 0,
  tracking_number VARCHAR(100) NULL,
  pickinglist_batch VARCHAR(50) NULL,
  merch_status VARCHAR(50) NULL,
  mkp_status VARCHAR(50) NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_pv_so (sale_order_id)
);

-- Orders handed to a carrier (written when a manifest is synced).
CREATE TABLE m_order_shipping (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  tracking_number VARCHAR(100) NOT NULL,
  carrier_name VARCHAR(100) NULL,
  warehouse_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_mos_tracking (tracking_number),
  KEY ix_mos_so (sale_order_id)
);

CREATE TABLE shipment_manifest (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  tracking_number VARCHAR(100) NOT NULL,
  carrier_id INT NOT NULL,
  warehouse_id INT NOT NULL,
  batch VARCHAR(50) NOT NULL,
  user_id INT NOT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  date_printed DATETIME NULL,
  operator_name VARCHAR(150) NULL,
  placas_unidad VARCHAR(30) NULL,
  KEY ix_sm_batch (batch),
  KEY ix_sm_tracking (tracking_number)
);

-- Deleted manifest lines: every shipment_manifest column, then who, when and why
-- (filled by INSERT ... SELECT *, user, NOW(), reason).
CREATE TABLE shipment_manifest_bitacora (
  id INT NOT NULL,
  tracking_number VARCHAR(100) NOT NULL,
  carrier_id INT NOT NULL,
  warehouse_id INT NOT NULL,
  batch VARCHAR(50) NOT NULL,
  user_id INT NOT NULL,
  date_created DATETIME NULL,
  date_printed DATETIME NULL,
  operator_name VARCHAR(150) NULL,
  placas_unidad VARCHAR(30) NULL,
  user_id_delete INT NOT NULL,
  date_delete DATETIME NOT NULL,
  motivo VARCHAR(255) NULL
);

-- Cycle inventory counts (positional INSERT: id, location_name, product_id, quantity, user_id,
-- warehouse_id, batch, date_created, pending_so_list, pending_quantity, pallet_number).
CREATE TABLE cycle_inventory (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  location_name VARCHAR(100) NOT NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 0,
  user_id INT NULL,
  warehouse_id INT NOT NULL,
  batch VARCHAR(50) NOT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  pending_so_list TEXT NULL,
  pending_quantity INT NOT NULL DEFAULT 0,
  pallet_number INT NOT NULL DEFAULT 0,
  KEY ix_ci_batch (batch)
);

-- Stock takes.
CREATE TABLE stocktake_header (
  stocktake_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `name` VARCHAR(150) NOT NULL,
  warehouse_id INT NOT NULL,
  stocktake_status_id INT NOT NULL DEFAULT 1,
  `count` INT NOT NULL DEFAULT 1,
  stocktake_type_id INT NOT NULL DEFAULT 1,
  comments TEXT NULL,
  rel_id INT NOT NULL DEFAULT 0,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE stocktake_detail (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  stocktake_id INT NOT NULL,
  location_name VARCHAR(100) NOT NULL,
  product_id INT NOT NULL DEFAULT 0,
  quantity INT NOT NULL DEFAULT 0,
  user_id INT NOT NULL DEFAULT 0,
  comments VARCHAR(255) NOT NULL DEFAULT '',
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_std (stocktake_id, location_name)
);

-- System stock per product frozen when a stock take starts.
CREATE TABLE stocktake_freeze (
  stocktake_id INT NOT NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 0,
  PRIMARY KEY (stocktake_id, product_id)
);

-- Older inventory captures (InventoryList / InventoryPrintLocation).
CREATE TABLE inventories_locations (
  inventoriers_locations_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  warehouse_id INT NOT NULL,
  LOCATION VARCHAR(100) NOT NULL,
  PASILLO VARCHAR(20) NULL,
  y INT NOT NULL DEFAULT 0,
  OrderID INT NOT NULL DEFAULT 0
);

CREATE TABLE inventories_locations_sydarex (
  inventoriers_locations_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  location VARCHAR(100) NOT NULL
);

CREATE TABLE inventories_capture_header (
  Capture_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  folio VARCHAR(50) NOT NULL,
  warehouse_id INT NOT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE inventories_capture_detail (
  Capture_detail_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Capture_ID INT NOT NULL,
  inventories_location_id INT NOT NULL,
  product_id INT NOT NULL,
  total INT NOT NULL DEFAULT 0
);

-- Transfers between locations.
CREATE TABLE transfer_header (
  transfer_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  reference VARCHAR(100) NULL,
  comments TEXT NULL,
  source_location_id INT NULL,
  destination_location_id INT NULL,
  current_status INT NOT NULL DEFAULT 1,     -- 1 open (editable), 2 transferred
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE transfer_detail (
  line_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  transfer_id INT NOT NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 0,
  source_location_id INT NULL,
  destination_location_id INT NULL,
  KEY ix_td_transfer (transfer_id)
);

CREATE TABLE transfer_status (
  transfer_status_id INT NOT NULL PRIMARY KEY,
  status_name VARCHAR(100) NOT NULL
);

-- Shipping plans (Amazon FBA inbound).
CREATE TABLE shipping_plan_header (
  shipping_plan_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  shipment_id VARCHAR(50) NULL,
  external_reference VARCHAR(100) NULL,
  source_location_id INT NOT NULL,
  destination_location_id INT NOT NULL,
  date_appointment DATETIME NULL,
  date_appointment_change DATETIME NULL,
  date_load DATE NULL,
  transport_name VARCHAR(150) NULL,
  destination_final VARCHAR(150) NULL,
  comments TEXT NULL,
  base64_csv LONGTEXT NULL,
  shipping_plan_status_id INT NOT NULL DEFAULT 1,
  workflow_id VARCHAR(50) NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE shipping_plan_detail (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  shipping_plan_id INT NOT NULL,
  product_id INT NOT NULL,
  product_external_reference VARCHAR(100) NULL,
  quantity_shipped INT NOT NULL DEFAULT 0,
  quantity_received INT NOT NULL DEFAULT 0,
  quantity_incase INT NOT NULL DEFAULT 0,
  in_stock TINYINT NOT NULL DEFAULT 0,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_spd (shipping_plan_id)
);

CREATE TABLE m_amazon_inbound_shipments (
  shipment_id VARCHAR(50) NOT NULL PRIMARY KEY,
  status VARCHAR(50) NULL
);

CREATE TABLE m_amazon_shipmentitems (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  shipment_id VARCHAR(50) NOT NULL,
  seller_sku VARCHAR(100) NULL,
  quantity_received INT NOT NULL DEFAULT 0,
  quantity_in_case INT NOT NULL DEFAULT 0
);

CREATE TABLE m_amazonitems (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sku VARCHAR(100) NOT NULL,
  asin VARCHAR(20) NULL,
  fnsku VARCHAR(20) NULL,
  product_id VARCHAR(20) NULL,              -- EAN
  fulfillment_channel VARCHAR(30) NULL,
  price DECIMAL(14,2) NOT NULL DEFAULT 0,
  buybox DECIMAL(14,2) NULL,
  referral_fee DECIMAL(14,2) NULL,
  fba_fees DECIMAL(14,2) NULL,
  total_fees_estimate DECIMAL(14,2) NULL,
  reception_warehouse VARCHAR(50) NULL,
  status VARCHAR(20) NULL
);

CREATE TABLE fba_inventory_handler (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ASIN VARCHAR(20) NOT NULL,
  Fulfillable INT NOT NULL DEFAULT 0,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE tblSellerskuRel (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  wrong_seller_sku VARCHAR(100) NOT NULL,
  correct_seller_sku VARCHAR(100) NOT NULL,
  customer_id INT NOT NULL
);

-- Mercado Libre listings (mu_v_meliitems, mu_v_meliitemvariation_3 read them).
CREATE TABLE m_meliitems (
  item_id VARCHAR(30) NOT NULL PRIMARY KEY,
  seller_id VARCHAR(30) NULL,
  official_store_id INT NULL,
  title VARCHAR(255) NULL,
  category_id VARCHAR(30) NULL,
  listing_type_id VARCHAR(30) NULL,
  seller_custom_field VARCHAR(100) NULL,
  price DECIMAL(14,2) NOT NULL DEFAULT 0,
  base_price DECIMAL(14,2) NOT NULL DEFAULT 0,
  available_quantity INT NOT NULL DEFAULT 0,
  sold_quantity INT NOT NULL DEFAULT 0,
  shipping_logistic_type VARCHAR(30) NULL,
  shipping_cost DECIMAL(14,2) NULL,
  status VARCHAR(30) NULL,
  permalink VARCHAR(255) NULL,
  date_created DATETIME NULL,
  last_updated DATETIME NULL
);

CREATE TABLE m_meliitemvariations (
  variation_id VARCHAR(30) NOT NULL PRIMARY KEY,
  item_id VARCHAR(30) NOT NULL,
  attribute_1 VARCHAR(100) NULL,
  attribute_2 VARCHAR(100) NULL,
  seller_custom_field VARCHAR(100) NULL,
  price DECIMAL(14,2) NOT NULL DEFAULT 0,
  available_quantity INT NOT NULL DEFAULT 0,
  sold_quantity INT NOT NULL DEFAULT 0
);

-- Product classification used by the planning reports.
CREATE TABLE z_product_category (
  product_id INT NOT NULL PRIMARY KEY,
  z_folio_category VARCHAR(20) NOT NULL
);

CREATE TABLE z_product_subcategory (
  product_id INT NOT NULL PRIMARY KEY,
  z_folio_subcategory VARCHAR(20) NOT NULL
);

CREATE TABLE WeeklySales (
  product_id INT NOT NULL,
  year_week INT NOT NULL,
  total_weekly_quantity INT NOT NULL DEFAULT 0,
  PRIMARY KEY (product_id, year_week)
);

CREATE TABLE weekly_demand (
  product_id INT NOT NULL PRIMARY KEY,
  quantity INT NOT NULL DEFAULT 0
);

-- Fiscal destruction of pallets.
CREATE TABLE destruccion_fiscal_header (
  id_df INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  status_id INT NOT NULL DEFAULT 1,
  referencia_interna VARCHAR(100) NULL,
  referencia_externa VARCHAR(100) NULL,
  user_id INT NULL,
  fecha_creacion DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  date_adjusted DATETIME NULL
);

CREATE TABLE destruccion_fiscal_detail (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_df INT NOT NULL,
  id_pallet INT NOT NULL,
  KEY ix_dfd (id_df)
);

-- merchantdao: the importing company's bonded (fiscal) warehouses, whose stock the planning and
-- extraction reports read next to merchantu's.
CREATE TABLE merchantdao.warehouse (
  warehouse_id INT NOT NULL PRIMARY KEY,
  warehouse_name VARCHAR(150) NOT NULL,
  reference VARCHAR(100) NULL,
  warehouse_type_id INT NOT NULL DEFAULT 1,
  active TINYINT NOT NULL DEFAULT 1
);

CREATE TABLE merchantdao.location_type (
  location_type_id INT NOT NULL PRIMARY KEY,
  location_type_name VARCHAR(100) NOT NULL
);

CREATE TABLE merchantdao.location (
  location_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  warehouse_id INT NOT NULL,
  location_name VARCHAR(100) NOT NULL,
  location_type_id INT NOT NULL DEFAULT 1,
  barcode VARCHAR(50) NULL,
  active TINYINT NOT NULL DEFAULT 1
);

CREATE TABLE merchantdao.product (
  product_id INT NOT NULL PRIMARY KEY,
  product_name VARCHAR(255) NOT NULL,
  seller_sku VARCHAR(100) NOT NULL
);

CREATE TABLE merchantdao.product_location (
  product_id INT NOT NULL,
  location_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 0,
  date_creation DATETIME NULL,
  date_updated DATETIME NULL,
  PRIMARY KEY (product_id, location_id)
);

-- Extractions out of a container (SP_NewExtraction).
CREATE TABLE merchantdao.extraction (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  container VARCHAR(100) NOT NULL,
  pedimento VARCHAR(50) NULL,
  reference VARCHAR(100) NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Archived stock moves of orders (January-August 2022), read for the assignment date.
CREATE TABLE stock_move_bitacora_ventas_enero_agosto_2022 (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  sale_order_id INT NOT NULL,
  product_id INT NULL,
  quantity INT NOT NULL DEFAULT 0,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_smbv_so (sale_order_id)
);
