-- Accounting documents against purchase orders that no other table holds: supplier advances
-- (payment_type_id 1, AccountingAdvanceSupplierList), pay notes (2, AccountingPaynoteList) and
-- supplier credit notes (3, AccountingCreditNote). A purchase order counts as paid
-- (purchase_order_header.payment_status_id 2) once its documents cover total_tax_inc.
CREATE TABLE purchase_order_payment (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  purchase_order_id INT NOT NULL,
  payment_type_id INT NOT NULL,
  folio VARCHAR(50) NULL,
  amount DECIMAL(14,2) NOT NULL DEFAULT 0,
  comments TEXT NULL,
  user_id INT NULL,
  date_created DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  KEY ix_pop_po (purchase_order_id)
);
