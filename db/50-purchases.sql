-- Purchases: purchase orders, their lines, statuses and types. Also the other company's
-- (merchantdao) purchase side that WarehouseWeeklyDemandExctractionsReport reads.

CREATE TABLE purchase_order_status (
  purchase_order_status_id INT NOT NULL PRIMARY KEY,
  status_name VARCHAR(100) NOT NULL
);

CREATE TABLE purchase_order_substatus (
  purchase_order_substatus_id INT NOT NULL PRIMARY KEY,
  substatus_name VARCHAR(100) NOT NULL
);

CREATE TABLE purchase_type (
  id_purchase_type INT NOT NULL PRIMARY KEY,
  purchase_type_name VARCHAR(100) NOT NULL
);

CREATE TABLE purchase_payment_status (
  purchase_payment_status_id INT NOT NULL PRIMARY KEY,
  purchase_payment_status_name VARCHAR(100) NOT NULL
);

CREATE TABLE purchase_order_header (
  purchase_order_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  company_id INT NULL,
  supplier_id INT NOT NULL,
  purchase_order_status_id INT NOT NULL DEFAULT 1,
  purchase_order_substatus_id INT NULL,
  purchase_type_id INT NULL,
  payment_status_id INT NULL,
  payment_form VARCHAR(50) NULL,
  operator_id INT NULL,
  reference VARCHAR(100) NULL,
  total_tax_inc DECIMAL(14,2) NOT NULL DEFAULT 0,
  comments TEXT NULL,
  cancel_type VARCHAR(50) NULL,
  cancel_reason VARCHAR(255) NULL,
  canceled_by INT NULL,
  completed_date DATETIME NULL,
  appointment_date DATETIME NULL,
  appointment_contact VARCHAR(150) NULL,
  zoho_container_id VARCHAR(50) NULL,
  user_id INT NULL,
  date_add DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE purchase_order_detail (
  purchase_order_detail_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  purchase_order_id INT NOT NULL,
  product_id INT NOT NULL,
  purchase_order_status_id INT NOT NULL DEFAULT 1,
  purchase_order_substatus_id INT NULL,
  quantity INT NOT NULL DEFAULT 0,
  quantity_received INT NOT NULL DEFAULT 0,
  unit_cost_tax_inc DECIMAL(14,4) NOT NULL DEFAULT 0,
  unit_cost_tax_exc DECIMAL(14,4) NOT NULL DEFAULT 0,
  discount DECIMAL(14,4) NOT NULL DEFAULT 0,
  invoice_nbr VARCHAR(50) NULL,
  invoice_amount DECIMAL(14,2) NULL,
  reception_date DATETIME NULL,
  KEY ix_pod_po (purchase_order_id),
  KEY ix_pod_product (product_id)
);

-- merchantdao: the importing company's purchases (containers, customs entries).
CREATE TABLE merchantdao.purchase_type (
  id_purchase_type INT NOT NULL PRIMARY KEY,
  purchase_type_name VARCHAR(100) NOT NULL
);

CREATE TABLE merchantdao.supplier (
  supplier_id INT NOT NULL PRIMARY KEY,
  supplier_name VARCHAR(150) NOT NULL
);

CREATE TABLE merchantdao.purchase_order_header (
  purchase_order_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  supplier_id INT NOT NULL,
  purchase_type_id INT NULL,
  import_type VARCHAR(50) NULL,
  reference VARCHAR(100) NULL,     -- the container location name
  date_add DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE merchantdao.purchase_order_detail (
  purchase_order_detail_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  purchase_order_id INT NOT NULL,
  product_id INT NOT NULL,
  quantity INT NOT NULL DEFAULT 0,
  pedimento VARCHAR(50) NULL,
  invoice_nbr VARCHAR(50) NULL,
  invoice_amount DECIMAL(14,2) NULL,
  zoho_quote_id VARCHAR(50) NULL,
  date_shipped DATETIME NULL,
  real_container_name VARCHAR(100) NULL
);

CREATE TABLE merchantdao.m_zohoquotations (
  zoho_id VARCHAR(50) NOT NULL PRIMARY KEY,
  quote_number VARCHAR(50) NULL,
  container_name VARCHAR(100) NULL,
  container_number VARCHAR(50) NULL,
  date_delivery DATETIME NULL,
  quantity_supplier INT NULL,
  cbm DECIMAL(10,3) NULL,
  quantity_sbe INT NULL,
  m_cubico DECIMAL(10,3) NULL,
  container_sbe VARCHAR(100) NULL,
  reference_sbe VARCHAR(100) NULL,
  link_sbe VARCHAR(255) NULL,
  password_sbe VARCHAR(100) NULL,
  invoice_cost DECIMAL(14,2) NULL,
  comercial_cost DECIMAL(14,2) NULL,
  usd_cost DECIMAL(14,2) NULL,
  invoice_dao_cost DECIMAL(14,2) NULL,
  exchange_type DECIMAL(10,4) NULL
);
