-- Catalogues: users, warehouses, locations, statuses, types, customers/channels, carriers,
-- suppliers and the small lookup tables the forms fill their lists from.
-- Columns are those the program reads or writes (see the SQL in MerchantBLLWPF, MerchantBLLWinForm and MerchantUltimate).

-- The program's users. Login reads the row by email/password; the row is kept in
-- ModelUser.ds_userinfo and its columns are read across the program.
CREATE TABLE `user` (
  user_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  user_name VARCHAR(100) NOT NULL,
  user_fullname VARCHAR(200) NULL,
  email VARCHAR(150) NOT NULL,
  password VARCHAR(100) NOT NULL,
  active TINYINT NOT NULL DEFAULT 1,
  warehouse_id INT NOT NULL DEFAULT 0,
  sales_reinvoicing INT NOT NULL DEFAULT 0,
  warehouse_changestock INT NOT NULL DEFAULT 0,
  warehouse_returns INT NOT NULL DEFAULT 0,
  product_publication_actions INT NOT NULL DEFAULT 0,
  api_fedex_createlabel INT NOT NULL DEFAULT 0,
  warehouse_cancel INT NOT NULL DEFAULT 0,
  -- LoginAlphaLevel: users whose login unlocks the actions that ask for "nivel alfa" (ReturnList "Eliminar").
  alpha_level TINYINT NOT NULL DEFAULT 0,
  printer1 VARCHAR(150) NULL,
  printer2 VARCHAR(150) NULL,
  date_add DATETIME NULL,
  UNIQUE KEY uq_user_email (email)
);

CREATE TABLE warehouse (
  warehouse_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  warehouse_name VARCHAR(150) NOT NULL,
  reference VARCHAR(100) NULL,
  warehouse_type_id INT NOT NULL DEFAULT 1,
  active TINYINT NOT NULL DEFAULT 1,
  company VARCHAR(150) NULL,
  address_1 VARCHAR(200) NULL,
  address_2 VARCHAR(200) NULL,
  city VARCHAR(100) NULL,
  state VARCHAR(100) NULL,
  statecode VARCHAR(10) NULL,
  zipcode VARCHAR(10) NULL,
  country VARCHAR(50) NULL,
  contact_name VARCHAR(150) NULL,
  contact_phone VARCHAR(50) NULL,
  contact_email VARCHAR(150) NULL,
  comments_reference VARCHAR(255) NULL
);

CREATE TABLE location_type (
  location_type_id INT NOT NULL PRIMARY KEY,
  location_type_name VARCHAR(100) NOT NULL
);

-- A bin/area inside a warehouse; stock is kept per (product, location) in product_location.
CREATE TABLE location (
  location_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  warehouse_id INT NOT NULL,
  location_name VARCHAR(100) NOT NULL,
  location_type_id INT NOT NULL DEFAULT 1,
  barcode VARCHAR(50) NULL,
  pasillo VARCHAR(20) NULL,
  x INT NULL,
  y INT NULL,
  active TINYINT NOT NULL DEFAULT 1,
  KEY ix_location_wh (warehouse_id)
);

CREATE TABLE customer (
  customer_id INT NOT NULL PRIMARY KEY,
  customer_name VARCHAR(150) NOT NULL,
  enable TINYINT NOT NULL DEFAULT 1
);

CREATE TABLE channel (
  channel_id INT NOT NULL PRIMARY KEY,
  channel_name VARCHAR(100) NOT NULL
);

CREATE TABLE carrier (
  carrier_id INT NOT NULL PRIMARY KEY,
  carrier_name VARCHAR(100) NOT NULL,
  tracking_url VARCHAR(255) NULL,
  active TINYINT NOT NULL DEFAULT 1
);

CREATE TABLE supplier (
  supplier_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  supplier_name VARCHAR(150) NOT NULL,
  active TINYINT NOT NULL DEFAULT 1,
  supplier_fiscal_name VARCHAR(200) NULL,
  supplier_address1 VARCHAR(200) NULL,
  supplier_address2 VARCHAR(200) NULL,
  supplier_address3 VARCHAR(200) NULL,
  supplier_zipcode VARCHAR(10) NULL,
  supplier_phone VARCHAR(50) NULL,
  supplier_tax_id VARCHAR(20) NULL,
  contact_name VARCHAR(150) NULL,
  contact_email VARCHAR(150) NULL,
  contact_phone VARCHAR(50) NULL,
  contact_phone_2 VARCHAR(50) NULL,
  zone VARCHAR(50) NULL,
  supplier_category VARCHAR(50) NULL,
  type VARCHAR(50) NULL
);

CREATE TABLE operator (
  operador_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  fullname VARCHAR(150) NOT NULL,
  active TINYINT NOT NULL DEFAULT 1
);

CREATE TABLE company (
  company_id INT NOT NULL PRIMARY KEY,
  company_name VARCHAR(150) NOT NULL
);

-- SAT product/service keys (product.category_id holds c_ClaveProdServ).
CREATE TABLE category (
  c_ClaveProdServ VARCHAR(10) NOT NULL PRIMARY KEY,
  description VARCHAR(255) NULL
);

CREATE TABLE brands (
  official_store_id INT NOT NULL PRIMARY KEY,
  name VARCHAR(150) NOT NULL
);

CREATE TABLE z_category (
  z_folio_category VARCHAR(20) NOT NULL PRIMARY KEY,
  category_name VARCHAR(150) NOT NULL
);

CREATE TABLE z_subcategory (
  z_folio_subcategory VARCHAR(20) NOT NULL PRIMARY KEY,
  subcategory_name VARCHAR(150) NOT NULL
);

-- Sale order statuses / types / marketplace statuses.
CREATE TABLE sale_order_status (
  sale_order_status_id INT NOT NULL PRIMARY KEY,
  status_name VARCHAR(100) NOT NULL
);

CREATE TABLE sale_order_type (
  sale_order_type_id INT NOT NULL PRIMARY KEY,
  order_sale_name VARCHAR(100) NOT NULL
);

CREATE TABLE sale_mkp_status (
  status_name VARCHAR(100) NOT NULL PRIMARY KEY
);

CREATE TABLE sale_mediation_status (
  mediaton_status VARCHAR(100) NOT NULL PRIMARY KEY
);

CREATE TABLE product_mkp_status (
  status_name VARCHAR(100) NOT NULL,
  mkp VARCHAR(10) NOT NULL,
  PRIMARY KEY (mkp, status_name)
);

CREATE TABLE sale_order_payment_list (
  payment_id INT NOT NULL PRIMARY KEY,
  payment_name VARCHAR(100) NOT NULL
);

CREATE TABLE comment_type (
  comment_type_id INT NOT NULL PRIMARY KEY,
  comment_type VARCHAR(100) NOT NULL
);

CREATE TABLE warranty_type (
  warranty_type_id INT NOT NULL PRIMARY KEY,
  warranty_name VARCHAR(100) NOT NULL
);

CREATE TABLE listo_invoice_type (
  invoice_type_id INT NOT NULL PRIMARY KEY,
  invoice_type_name VARCHAR(100) NOT NULL
);

CREATE TABLE bank_name (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  bank_id CHAR(3) NOT NULL,
  bank_name VARCHAR(100) NOT NULL,
  KEY ix_bank_id (bank_id)
);

-- Returns catalogues.
CREATE TABLE return_status (
  id INT NOT NULL PRIMARY KEY,
  return_status_name VARCHAR(100) NOT NULL
);

CREATE TABLE return_reason (
  id INT NOT NULL PRIMARY KEY,
  reason_name VARCHAR(150) NOT NULL
);

CREATE TABLE return_merchandise_state (
  id INT NOT NULL PRIMARY KEY,
  merchandise_state_name VARCHAR(100) NOT NULL
);

CREATE TABLE return_substatus (
  return_substatus_id INT NOT NULL PRIMARY KEY,
  return_substatus_name VARCHAR(150) NOT NULL,
  active TINYINT NOT NULL DEFAULT 1
);

-- Warehouse catalogues.
CREATE TABLE move_reason (
  reason_id INT NOT NULL PRIMARY KEY,
  reason_description VARCHAR(150) NOT NULL
);

CREATE TABLE cycle_inventory_type (
  cycle_inventory_type_id INT NOT NULL PRIMARY KEY,
  type_name VARCHAR(100) NOT NULL
);

CREATE TABLE stocktake_status (
  stocktake_status_id INT NOT NULL PRIMARY KEY,
  name VARCHAR(100) NOT NULL
);

CREATE TABLE stocktake_type (
  stocktake_type_id INT NOT NULL PRIMARY KEY,
  name VARCHAR(100) NOT NULL
);

CREATE TABLE shipping_plan_status (
  shipping_plan_status_id INT NOT NULL PRIMARY KEY,
  status_name VARCHAR(100) NOT NULL
);

CREATE TABLE destruccion_fiscal_status (
  id_status_df INT NOT NULL PRIMARY KEY,
  status_name VARCHAR(100) NOT NULL
);

CREATE TABLE retail_pre_order_status (
  pre_order_status_id INT NOT NULL PRIMARY KEY,
  pre_order_status_name VARCHAR(100) NOT NULL
);

-- Carrier services and settings.
CREATE TABLE delivery_type (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_provider INT NOT NULL,
  service_type VARCHAR(50) NULL,
  title VARCHAR(100) NULL,
  serviceType_status TINYINT NOT NULL DEFAULT 1
);

CREATE TABLE `99Minutos_deliveryType` (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  DeliveryType_code VARCHAR(50) NOT NULL,
  serviceType_status TINYINT NOT NULL DEFAULT 1
);

-- Credentials and endpoints of each carrier's API (SP_Creator_GetCarrierCredentials returns
-- the title/value pairs of one carrier).
CREATE TABLE carrier_credentials (
  carrier_name VARCHAR(50) NOT NULL,
  title VARCHAR(50) NOT NULL,
  value VARCHAR(500) NOT NULL,
  PRIMARY KEY (carrier_name, title)
);

CREATE TABLE sr_envios_providers (
  provider VARCHAR(100) NOT NULL PRIMARY KEY
);

CREATE TABLE normalized_api_errors (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  api_source_id INT NOT NULL,
  keyword_error VARCHAR(255) NOT NULL,
  normalized_error VARCHAR(255) NOT NULL,
  error_code VARCHAR(20) NOT NULL,
  severity VARCHAR(20) NOT NULL
);

CREATE TABLE product_Block (
  product_id INT NOT NULL,
  carrier_id INT NOT NULL,
  activo TINYINT NOT NULL DEFAULT 1,
  PRIMARY KEY (product_id, carrier_id)
);

-- Per-form actions and list filters.
CREATE TABLE merchant_action (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  action_form VARCHAR(100) NOT NULL,
  action_name VARCHAR(100) NOT NULL,
  action_active TINYINT NOT NULL DEFAULT 1,
  action_order INT NOT NULL DEFAULT 0
);

CREATE TABLE merchant_filter_customer_id (
  customer_id INT NOT NULL PRIMARY KEY
);

CREATE TABLE merchant_filter_shipping_type (
  shipping_type VARCHAR(50) NOT NULL PRIMARY KEY
);

-- Mexican states and postal codes.
CREATE TABLE m_statecode (
  state_name VARCHAR(100) NOT NULL PRIMARY KEY,
  state_2 VARCHAR(5) NOT NULL
);

CREATE TABLE m_zip_code (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  d_code VARCHAR(5) NOT NULL,
  d_state VARCHAR(100) NOT NULL,
  d_municipality VARCHAR(100) NOT NULL,
  KEY ix_d_code (d_code)
);

CREATE TABLE zipcode_state (
  zipcode VARCHAR(5) NOT NULL PRIMARY KEY,
  state VARCHAR(100) NOT NULL
);
