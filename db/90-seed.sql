-- Plain seed rows: one user to log in with, the catalogues the forms fill their lists from,
-- a few products, suppliers and orders, and the settings (m_configuration, carrier
-- credentials). Every URL points at the stand-in server (stubs/ApiServer) on 127.0.0.1:8089;
-- every token/secret is made up and only the stand-in checks it.
SET NAMES utf8mb4;

-- Users (login: admin@merchant.mx / merchant).
INSERT INTO `user` (user_id, user_name, user_fullname, email, password, active, warehouse_id, sales_reinvoicing,
                    warehouse_changestock, warehouse_returns, product_publication_actions, api_fedex_createlabel,
                    printer1, printer2, date_add, warehouse_cancel, alpha_level) VALUES
 (1, 'admin', 'Administrador Merchant', 'admin@merchant.mx', 'merchant', 1, 0, 1, 1, 1, 1, 1, 'ZEBRA', 'LASER', NOW(), 1, 1),
 (2, 'almacen', 'Operador Almacen CTI', 'almacen@merchant.mx', 'merchant', 1, 34, 0, 1, 1, 0, 0, 'ZEBRA', 'LASER', NOW(), 0, 0),
 (187, 'recibo', 'Recibo Devoluciones', 'recibo@merchant.mx', 'merchant', 1, 34, 0, 0, 1, 0, 0, 'ZEBRA', 'LASER', NOW(), 0, 0);

-- Warehouses (1 own, 11 Sydarex, 28 showroom, 34 CTI Vallejo, 51 Sydarex 2; type 3 = dropship supplier).
INSERT INTO warehouse (warehouse_id, warehouse_name, reference, warehouse_type_id, active, company, address_1, address_2,
                       city, state, statecode, zipcode, country, contact_name, contact_phone, contact_email, comments_reference) VALUES
 (1, 'Almacen Central', 'CENTRAL', 1, 1, 'Merchant SA de CV', 'Av. Insurgentes Sur 1000', 'Col. Del Valle', 'Ciudad de Mexico', 'Ciudad de Mexico', 'CMX', '03100', 'MX', 'Laura Perez', '5550000001', 'central@merchant.mx', 'Anden 1'),
 (11, 'Sydarex', 'SYDAREX', 1, 1, 'Sydarex Logistica', 'Calle Norte 45 No. 100', 'Industrial Vallejo', 'Azcapotzalco', 'Ciudad de Mexico', 'CMX', '02300', 'MX', 'Jorge Ruiz', '5550000002', 'sydarex@merchant.mx', 'Rampa 3'),
 (28, 'Showroom', 'SHOWROOM', 1, 1, 'Merchant SA de CV', 'Av. Universidad 200', 'Narvarte', 'Ciudad de Mexico', 'Ciudad de Mexico', 'CMX', '03020', 'MX', 'Ana Lopez', '5550000003', 'showroom@merchant.mx', ''),
 (34, 'CTI Vallejo', 'CTI', 1, 1, 'CTI Group', 'Poniente 140 No. 600', 'Industrial Vallejo', 'Azcapotzalco', 'Ciudad de Mexico', 'CMX', '02300', 'MX', 'Mario Diaz', '5550000004', 'cti@merchant.mx', 'Cortina 5'),
 (51, 'Sydarex 2', 'SYDAREX2', 1, 1, 'Sydarex Logistica', 'Av. Tlahuac 50', 'Santa Ana', 'Tlahuac', 'Ciudad de Mexico', 'CMX', '13300', 'MX', 'Jorge Ruiz', '5550000005', 'sydarex2@merchant.mx', ''),
 (60, 'Proveedor Mikels', 'MIKELS', 3, 1, 'Mikels SA', 'Av. Central 10', 'Centro', 'Guadalajara', 'Jalisco', 'JAL', '44100', 'MX', 'Ventas', '3330000000', 'mikels@example.mx', ''),
 (61, 'Proveedor Naviplastic', 'NAVIPLASTIC', 3, 1, 'Naviplastic SA', 'Calle Plasticos 5', 'Industrial', 'Monterrey', 'Nuevo Leon', 'NLE', '64000', 'MX', 'Pedidos', '8180000000', 'pedidos@naviplastic.example.mx', '');

INSERT INTO location_type (location_type_id, location_type_name) VALUES
 (1, 'Almacenaje'), (2, 'Recibo'), (6, 'Picking'), (9, 'Devoluciones');

INSERT INTO location (location_id, warehouse_id, location_name, location_type_id, barcode, pasillo, x, y, active) VALUES
 (4, 11, 'GENERAL', 1, 'LOC0004', 'A', 1, 1, 1),
 (6, 1, 'RECIBO', 2, 'LOC0006', 'R', 1, 1, 1),
 (7, 1, 'A-01-01', 1, 'LOC0007', 'A', 1, 1, 1),
 (8, 1, 'A-01-02', 6, 'LOC0008', 'A', 1, 2, 1),
 (9, 28, 'EXHIBICION', 1, 'LOC0009', 'E', 1, 1, 1),
 (36, 1, 'DEVOLUCIONES', 9, 'LOC0036', 'D', 1, 1, 1),
 (389, 1, 'DEFAULT', 1, 'LOC0389', 'Z', 1, 1, 1),
 (398, 34, 'GENERAL', 1, 'LOC0398', 'B', 1, 1, 1),
 (405, 34, 'AMAZON', 1, 'LOC0405', 'B', 2, 1, 1),
 (412, 34, 'CANCELADOS SYDAREX', 9, 'LOC0412', 'X', 2, 1, 1),
 (413, 34, 'CANCELADOS CTI', 9, 'LOC0413', 'X', 3, 1, 1),
 (414, 34, 'DEVOLUCIONES', 9, 'LOC0414', 'D', 1, 1, 1),
 (416, 34, 'PIRAS SYDAREX', 9, 'LOC0416', 'X', 4, 1, 1),
 (430, 51, 'GENERAL', 1, 'LOC0430', 'C', 1, 1, 1),
 (436, 34, 'PIRAS CTI', 9, 'LOC0436', 'X', 5, 1, 1),
 (443, 34, 'CANCELADOS', 9, 'LOC0443', 'X', 1, 1, 1);

INSERT INTO warehouse_location (warehouse_id, zone_id, pasillo, x, y, z, external_id, enable) VALUES
 (34, 3, 'A', 1, 1, 1, 1001, 1), (34, 3, 'A', 1, 2, 1, 1002, 1), (34, 2, 'B', 1, 1, 1, 1003, 1),
 (11, 1, 'A', 1, 1, 1, 2001, 1), (11, 1, 'A', 2, 1, 1, 2002, 1), (51, 1, 'C', 1, 1, 1, 3001, 1);

-- Customers (marketplaces) and channels.
INSERT INTO customer (customer_id, customer_name, enable) VALUES
 (20, 'Venta Directa', 1), (23, 'Linio', 1), (27, 'Mercado Libre', 1), (53, 'Amazon', 1), (80, 'Claro Shop', 1),
 (81, 'Walmart', 1), (86, 'Mercado Libre Full', 1), (87, 'Mercado Libre Flex', 1), (96, 'Elektra', 1),
 (100, 'Liverpool', 1), (102, 'Liverpool Marketplace', 1), (103, 'Sears', 1);

INSERT INTO channel (channel_id, channel_name) VALUES
 (1, 'Mercado Libre'), (2, 'Amazon'), (3, 'Linio'), (4, 'Walmart'), (5, 'Claro Shop'), (6, 'Liverpool'), (7, 'Venta Directa');

INSERT INTO merchant_filter_customer_id (customer_id) VALUES (20), (23), (27), (53), (80), (81), (96), (100);
INSERT INTO balances_customers (customer_id, active) VALUES (27, 1), (86, 1), (87, 1);

-- Carriers (T1Envios registers each guide under the "<carrier> T1" it quoted; EXPRESS T1 is 52;
-- a return made from Búsqueda gets 1, 5 (DHL Express), 8 (UPS) or else 4).
INSERT INTO carrier (carrier_id, carrier_name, tracking_url, active) VALUES
 (1, 'FEDEX', 'https://www.fedex.com/fedextrack/?trknbr=#tracking', 1),
 (2, 'ESTAFETA', 'https://rastreositecorecms.azurewebsites.net/Tracking/searchByGet/?wayBill=#tracking', 1),
 (3, 'DHL', 'https://www.dhl.com/mx-es/home/rastreo.html?tracking-id=#tracking', 1),
 (4, 'OTRO', NULL, 1),
 (5, 'DHL EXPRESS', 'https://www.dhl.com/mx-es/home/rastreo.html?tracking-id=#tracking', 1),
 (6, 'REDPACK', 'https://www.redpack.com.mx/es/rastreo/?guias=#tracking', 1),
 (8, 'UPS', 'https://www.ups.com/track?tracknum=#tracking', 1),
 (10, 'SENDEX', 'https://sendex.mx/rastreo/#tracking', 1),
 (13, 'ESTAFETA SR', 'https://www.skydropx.com/rastreo/#tracking', 1),
 (19, '99MINUTOS', 'https://tracking.99minutos.com/search/#tracking', 1),
 (24, 'MERCADOENVIOS', 'https://www.mercadolibre.com.mx/envios/#tracking', 1),
 (35, 'PAQUETEXPRESS', 'https://www.paquetexpress.com.mx/rastreo/#tracking', 1),
 (47, 'AMPM', 'https://ampm.mx/rastreo/#tracking', 1),
 (48, 'T1ENVIOS', 'https://t1envios.com/rastreo/#tracking', 1),
 (49, 'DHL T1', 'https://t1envios.com/rastreo/#tracking', 1),
 (50, 'FEDEX T1', 'https://t1envios.com/rastreo/#tracking', 1),
 (51, 'ESTAFETA T1', 'https://t1envios.com/rastreo/#tracking', 1),
 (52, 'EXPRESS T1', 'https://t1envios.com/rastreo/#tracking', 1),
 (54, 'CODIGO ENVIO', 'https://codigoenvio.mx/rastreo/#tracking', 1),
 (55, 'CASTORES', 'https://www.castores.com.mx/rastreo/#tracking', 1),
 (56, '3 GUERRAS', 'https://www.tresguerras.com.mx/rastreo/#tracking', 1),
 (61, 'ENVIOCLICK', 'https://www.envioclick.com/rastreo/#tracking', 1);

INSERT INTO carrier_credentials (carrier_name, title, value) VALUES
 ('AMPM', 'ApiAccount', '1001'),
 ('AMPM', 'ApiToken', 'ampm-token-local'),
 ('AMPM', 'UrlQuotes', 'http://127.0.0.1:8089/ampm/api/cotizacion'),
 ('AMPM', 'UrlShipments', 'http://127.0.0.1:8089/ampm/api/guias'),
 ('AMPM', 'UrlLabels', 'http://127.0.0.1:8089/ampm/api/etiquetas'),
 ('AMPM', 'UrlTracking', 'http://127.0.0.1:8089/ampm/api/rastreo'),
 ('99MINUTOS', 'ApiToken', '99min-token-local'),
 ('99MINUTOS', 'UrlQuotes', 'http://127.0.0.1:8089/99minutos/api/v1/shipping/rates'),
 ('99MINUTOS', 'UrlShipments', 'http://127.0.0.1:8089/99minutos/api/v1/autorization/order'),
 ('99MINUTOS', 'UrlLabels', 'http://127.0.0.1:8089/99minutos/api/v1/label'),
 ('99MINUTOS', 'UrlCartaPorte', 'http://127.0.0.1:8089/99minutos/api/v1/'),
 ('99MINUTOS', 'UrlTracking', 'http://127.0.0.1:8089/99minutos/api/v1/tracking/#trackingNumber'),
 ('SENDEX', 'ApiToken', 'sendex-token-local'),
 ('SENDEX', 'UrlToken', 'http://127.0.0.1:8089/sendex/api/token'),
 ('SENDEX', 'UrlQuotes', 'http://127.0.0.1:8089/sendex/api/quotes'),
 ('SENDEX', 'UrlShipments', 'http://127.0.0.1:8089/sendex/api/shipments'),
 ('SENDEX', 'UrlLabels', 'http://127.0.0.1:8089/sendex/api/labels'),
 ('SENDEX', 'UrlTracking', 'http://127.0.0.1:8089/sendex/api/tracking'),
 ('FEDEX', 'ApiAccount', '000123456'),
 ('FEDEX', 'UrlQuotes', 'http://127.0.0.1:8089/fedex/rate/v1/rates/quotes'),
 ('FEDEX', 'UrlShipments', 'http://127.0.0.1:8089/fedex/ship/v1/shipments'),
 ('FEDEX', 'UrlTracking', 'http://127.0.0.1:8089/fedex/track/v1/trackingnumbers'),
 ('SRENVIOS', 'ApiToken', 'skydropx-token-local'),
 ('SRENVIOS', 'UrlQuotes', 'http://127.0.0.1:8089/skydropx/v1/quotations'),
 ('SRENVIOS', 'UrlShipments', 'http://127.0.0.1:8089/skydropx/v1/shipments'),
 ('SRENVIOS', 'UrlLabels', 'http://127.0.0.1:8089/skydropx/v1/labels'),
 ('SRENVIOS', 'UrlTracking', 'http://127.0.0.1:8089/skydropx/v1/tracking/#trackingNumber'),
 ('CASTORES', 'ApiUser', 'merchant'),
 ('CASTORES', 'ApiPassword', 'castores-local'),
 ('CASTORES', 'UrlToken', 'http://127.0.0.1:8089/castores/api/token'),
 ('CASTORES', 'UrlQuotes', 'http://127.0.0.1:8089/castores/api/quotes'),
 ('CASTORES', 'UrlShipments', 'http://127.0.0.1:8089/castores/api/shipments'),
 ('CASTORES', 'UrlTracking', 'http://127.0.0.1:8089/castores/api/tracking'),
 ('ENVIOCLICK', 'ApiToken', 'envioclick-token-local'),
 ('ENVIOCLICK', 'UrlQuotes', 'http://127.0.0.1:8089/envioclick/api/v1/quotation'),
 ('ENVIOCLICK', 'UrlShipments', 'http://127.0.0.1:8089/envioclick/api/v1/shipment/request'),
 ('ENVIOCLICK', 'UrlTracking', 'http://127.0.0.1:8089/envioclick/api/v1/track'),
 ('ENVIOCLICK', 'UrlTrackingDHL', 'http://127.0.0.1:8089/envioclick/api/v1/track/dhl'),
 ('TRESGUERRAS', 'ApiUser', 'merchant'),
 ('TRESGUERRAS', 'ApiPassword', 'tresguerras-local'),
 ('TRESGUERRAS', 'UrlQuotes', 'http://127.0.0.1:8089/tresguerras/api/cotizar'),
 ('TRESGUERRAS', 'UrlShipments', 'http://127.0.0.1:8089/tresguerras/api/documentar'),
 ('TRESGUERRAS', 'UrlTracking', 'http://127.0.0.1:8089/tresguerras/api/rastreo'),
 ('CODIGOENVIO', 'ApiToken', 'codigoenvio-token-local'),
 ('CODIGOENVIO', 'UrlQuotes', 'http://127.0.0.1:8089/codigoenvio/b2b/budgets'),
 ('CODIGOENVIO', 'UrlShipments', 'http://127.0.0.1:8089/codigoenvio/b2b/shippings'),
 ('CODIGOENVIO', 'UrlLabels', 'http://127.0.0.1:8089/codigoenvio/b2b/shippings/#id/label'),
 ('CODIGOENVIO', 'UrlTracking', 'http://127.0.0.1:8089/codigoenvio/b2b/shippings/#id');

INSERT INTO delivery_type (id_provider, service_type, title, serviceType_status) VALUES
 (47, '1', 'Estandar AMPM', 1), (47, '2', 'Express AMPM', 1),
 (48, 'ESTAFETA', 'ESTAFETA T1', 1), (48, 'FEDEX', 'FEDEX T1', 1), (48, 'EXPRESS', 'EXPRESS T1', 1);

INSERT INTO `99Minutos_deliveryType` (DeliveryType_code, serviceType_status) VALUES
 ('sameDay', 1), ('nextDay', 1), ('CO2', 1), ('99xpress', 0);

INSERT INTO sr_envios_providers (provider) VALUES ('FEDEX'), ('ESTAFETA'), ('DHL'), ('PAQUETEXPRESS'), ('REDPACK');

INSERT INTO normalized_api_errors (api_source_id, keyword_error, normalized_error, error_code, severity) VALUES
 (19, 'zipcode', 'Codigo postal sin cobertura', 'E001', 'FATAL'),
 (19, 'Unauthorized', 'Credenciales invalidas', 'E002', 'FATAL'),
 (47, 'cobertura', 'Codigo postal sin cobertura', 'E001', 'FATAL'),
 (47, 'token', 'Credenciales invalidas', 'E002', 'FATAL'),
 (48, 'cotizacion', 'Cotizacion no disponible', 'E003', 'WARNING'),
 (48, 'ya utilizada', 'Cotizacion no disponible', 'E003', 'FATAL'),
 (10, 'peso', 'Peso fuera de rango', 'E004', 'WARNING'),
 (10, 'sin cobertura', 'Codigo postal sin cobertura', 'E001', 'FATAL'),
 (1, 'no es válido', 'Codigo postal sin cobertura', 'E001', 'FATAL'),
 (1, 'credentials were not valid', 'Credenciales invalidas', 'E002', 'FATAL'),
 (13, 'is invalid', 'Tarifa invalida', 'E005', 'FATAL'),
 (54, 'sin cobertura', 'Codigo postal sin cobertura', 'E001', 'FATAL'),
 (54, 'excede el tamaño', 'Paquete fuera de rango', 'E004', 'FATAL'),
 (55, 'sin cobertura', 'Codigo postal sin cobertura', 'E001', 'FATAL'),
 (55, 'excede el maximo', 'Peso fuera de rango', 'E004', 'FATAL'),
 (56, 'sin cobertura', 'Codigo postal sin cobertura', 'E001', 'FATAL'),
 (61, 'Sin tarifas', 'Paquete fuera de rango', 'E004', 'FATAL'),
 (61, 'AuthorizationKey invalido', 'Credenciales invalidas', 'E002', 'FATAL');

INSERT INTO product_Block (product_id, carrier_id, activo) VALUES (1004, 10, 1);

-- Suppliers, operators, companies, classification.
INSERT INTO supplier (supplier_id, supplier_name, active, supplier_fiscal_name, supplier_address1, supplier_zipcode, supplier_phone,
                      supplier_tax_id, contact_name, contact_email, contact_phone, zone, supplier_category, type) VALUES
 (1, 'Electro Hogar', 1, 'Electro Hogar SA de CV', 'Av. Juarez 10', '06000', '5551110000', 'EHO010101AB1', 'Carlos Mena', 'ventas@electrohogar.mx', '5551110001', 'Centro', 'Electronica', 'Nacional'),
 (2, 'Casa Bella', 1, 'Casa Bella SA de CV', 'Av. Vallarta 500', '44100', '3332220000', 'CBE020202CD2', 'Rosa Vega', 'rosa@casabella.mx', '3332220001', 'Occidente', 'Hogar', 'Nacional'),
 (3, 'Importadora Pacifico', 1, 'Importadora del Pacifico SA de CV', 'Puerto Interior 1', '36275', '4773330000', 'IPA030303EF3', 'Luis Chan', 'luis@impacifico.mx', '4773330001', 'Bajio', 'Importacion', 'Importacion');

INSERT INTO operator (operador_id, fullname, active) VALUES (1, 'Pedro Martinez', 1), (2, 'Juan Hernandez', 1);
INSERT INTO company (company_id, company_name) VALUES (1, 'Merchant SA de CV'), (2, 'Merchant DAO Importaciones');
INSERT INTO category (c_ClaveProdServ, description) VALUES
 ('1010101', 'No existe en el catalogo'), ('52141500', 'Electrodomesticos de cocina'), ('52121500', 'Ropa de cama');
INSERT INTO brands (official_store_id, name) VALUES (1, 'Hogarix'), (2, 'Cocinova');
INSERT INTO z_category (z_folio_category, category_name) VALUES ('C01', 'Cocina'), ('C02', 'Recamara');
INSERT INTO z_subcategory (z_folio_subcategory, subcategory_name) VALUES ('S01', 'Licuadoras'), ('S02', 'Sabanas');

-- Statuses and types.
INSERT INTO sale_order_status (sale_order_status_id, status_name) VALUES
 (1, 'Pendiente'), (2, 'Empacado'), (3, 'Facturado'), (4, 'Reembolsado'), (5, 'Cancelado'), (6, 'Asignado'),
 (7, 'Impresa'), (8, 'Devuelto'), (9, 'En revision'), (10, 'Garantia'), (11, 'Embarcado'), (12, 'Entregado'),
 (13, 'Guia manual'), (14, 'Devolucion'), (16, 'Reenviado'), (19, 'Incidencia'), (20, 'Indemnizacion');

INSERT INTO sale_order_type (sale_order_type_id, order_sale_name) VALUES
 (1, 'Marketplace'), (2, 'Menudeo'), (3, 'Fulfillment'), (4, 'Mayoreo'), (5, 'Reposicion'), (6, 'Interna');

INSERT INTO sale_mkp_status (status_name) VALUES
 ('ready_to_ship'), ('shipped'), ('delivered'), ('cancelled'), ('CANCELED'), ('CLOSED'), ('REFUNDED'), ('pending');
INSERT INTO sale_mediation_status (mediaton_status) VALUES
 ('claim_opened'), ('claim_closed'), ('dispute_opened'), ('dispute_closed'), ('return_opened'), ('return_closed');
INSERT INTO product_mkp_status (status_name, mkp) VALUES ('active', 'ML'), ('paused', 'ML'), ('closed', 'ML');
INSERT INTO merchant_filter_shipping_type (shipping_type) VALUES ('estandar'), ('standard'), ('PreVenta'), ('me2');

INSERT INTO sale_order_payment_list (payment_id, payment_name) VALUES
 (1, 'Efectivo'), (2, 'Cheque'), (3, 'Transferencia'), (4, 'Tarjeta de credito'), (28, 'Tarjeta de debito'), (31, 'Intermediario de pagos');
INSERT INTO comment_type (comment_type_id, comment_type) VALUES (1, 'General'), (2, 'Atencion a clientes'), (14, 'Almacen');
INSERT INTO warranty_type (warranty_type_id, warranty_name) VALUES (1, 'Cambio fisico'), (2, 'Reparacion'), (3, 'Reenvio');
INSERT INTO listo_invoice_type (invoice_type_id, invoice_type_name) VALUES (1, 'Factura'), (7, 'Nota de credito');
INSERT INTO bank_name (bank_id, bank_name) VALUES ('002', 'BANAMEX'), ('012', 'BBVA MEXICO'), ('014', 'SANTANDER'), ('072', 'BANORTE');
-- Row 93: the bank that Refund_Invoice saves for a non-bank refund method (CLABE of nines, shown as N/A).
INSERT INTO bank_name (id, bank_id, bank_name) VALUES (93, '999', 'N/A');

INSERT INTO return_status (id, return_status_name) VALUES (1, 'Registrada'), (2, 'Recibida'), (3, 'En revision'), (4, 'Reingresada'), (5, 'Cerrada');
INSERT INTO return_reason (id, reason_name) VALUES (1, 'Devolucion del cliente'), (2, 'Paquete no entregado'), (3, 'Producto danado'), (4, 'Producto equivocado');
INSERT INTO return_merchandise_state (id, merchandise_state_name) VALUES (1, 'Nuevo'), (2, 'Usado'), (3, 'Danado'), (7, 'Sin revisar');
INSERT INTO return_substatus (return_substatus_id, return_substatus_name, active) VALUES
 (1, 'En transito', 1), (2, 'Incidencia paqueteria', 1), (3, 'Reclamo marketplace', 1);

INSERT INTO move_reason (reason_id, reason_description) VALUES (1, 'Ajuste de inventario'), (2, 'Recepcion de mercancia'), (3, 'Merma');
INSERT INTO cycle_inventory_type (cycle_inventory_type_id, type_name) VALUES (1, 'Por ubicacion'), (2, 'Por pasillo');
INSERT INTO stocktake_status (stocktake_status_id, name) VALUES (1, 'Abierto'), (2, 'Cerrado'), (3, 'Cancelado'), (4, 'Ajustado');
INSERT INTO stocktake_type (stocktake_type_id, name) VALUES (1, 'Pasillo/Nivel'), (2, 'Por SKU'), (3, 'Ubicacion capturada');
INSERT INTO shipping_plan_status (shipping_plan_status_id, status_name) VALUES (1, 'Creado'), (2, 'En transito'), (3, 'Recibido'), (7, 'Cancelado');
INSERT INTO destruccion_fiscal_status (id_status_df, status_name) VALUES (1, 'Abierta'), (2, 'En proceso'), (3, 'Cerrada');
INSERT INTO retail_pre_order_status (pre_order_status_id, pre_order_status_name) VALUES (1, 'Nueva'), (2, 'Surtida'), (3, 'Cancelada');
INSERT INTO transfer_status (transfer_status_id, status_name) VALUES (1, 'Abierta'), (2, 'Transferida');

INSERT INTO purchase_order_status (purchase_order_status_id, status_name) VALUES
 (1, 'Nueva'), (2, 'Completa'), (3, 'Incompleta'), (4, 'Cancelada'), (5, 'Programar'), (6, 'En transito'), (7, 'Proveedor Entrega');
INSERT INTO purchase_order_substatus (purchase_order_substatus_id, substatus_name) VALUES (1, 'Por confirmar'), (2, 'Confirmada');
INSERT INTO purchase_type (id_purchase_type, purchase_type_name) VALUES (1, 'Nacional'), (2, 'Importacion'), (3, 'Venta'), (10, 'Dropshipping');
INSERT INTO purchase_payment_status (purchase_payment_status_id, purchase_payment_status_name) VALUES (1, 'Pendiente'), (2, 'Pagada');

-- Actions per form (list contents). WarehouseDeliveryOrderList: every action its Aplicar runs, in its
-- designer's order (ImprimirGuia, Embarcado and Agregar Alerta beside their neighbours); Garantia
-- stays off (nothing in the code creates the warranty order).
INSERT INTO merchant_action (action_form, action_name, action_active, action_order) VALUES
 ('WarehouseDeliveryOrderList', 'Pendiente', 1, 1),
 ('WarehouseDeliveryOrderList', 'Surtido', 1, 2),
 ('WarehouseDeliveryOrderList', 'Dropshipping', 1, 3),
 ('WarehouseDeliveryOrderList', 'ReenvioDrop', 1, 4),
 ('WarehouseDeliveryOrderList', 'DropMikels-CrearOC', 1, 5),
 ('WarehouseDeliveryOrderList', 'DropMikels-Reenvio', 1, 6),
 ('WarehouseDeliveryOrderList', 'Garantia', 0, 7),
 ('WarehouseDeliveryOrderList', 'ImprimirGuia', 1, 8),
 ('WarehouseDeliveryOrderList', 'DescargarGuia', 1, 9),
 ('WarehouseDeliveryOrderList', 'CrearOC', 1, 10),
 ('WarehouseDeliveryOrderList', 'Cancelar', 1, 11),
 ('WarehouseDeliveryOrderList', 'Entregado', 1, 12),
 ('WarehouseDeliveryOrderList', 'Enviado', 1, 13),
 ('WarehouseDeliveryOrderList', 'Embarcado', 1, 14),
 ('WarehouseDeliveryOrderList', 'ActualizaEstatusMkp', 1, 15),
 ('WarehouseDeliveryOrderList', 'Agregar Alerta', 1, 16),
 ('WarehouseDeliveryOrderList', 'Asignar ==> SYDAREX', 1, 17),
 ('WarehouseDeliveryOrderList', 'Asignar ==> VALLEJO', 1, 18),
 ('WarehouseDeliveryOrderList', 'Asignar ==> SEVILLA', 1, 19),
 ('BitacoraFacturacionListo', 'Excel Listo', 0, 1),
 ('BitacoraFacturacionListo', 'Fac. Listo Global', 1, 2),
 ('BitacoraFacturacionListo', 'Fac. Listo CS/SR', 0, 3),
 ('BitacoraFacturacionListo', 'Fac. Cliente Final', 1, 4),
 ('BitacoraFacturacionListo', 'Fac. Cliente Final/Descuento', 1, 5),
 ('BitacoraFacturacionListo', 'Nota de Credito', 1, 6),
 ('BitacoraFacturacionListo', 'Nota Credito/Cliente Final', 1, 7),
 ('BitacoraFacturacionListo', 'Nota Credito/Parcialidad', 1, 8),
 ('BitacoraFacturacionListo', 'Cancelacion Factura', 1, 9),
 ('BitacoraFacturacionListo', 'Fac. Listo Global/Masiva', 0, 10),
 ('BitacoraFacturacionListo', 'Factura Incidencias', 0, 11),
 ('BitacoraFacturacionListo', 'Fac. Caldemex/Masiva', 0, 12),
 ('BitacoraVentasBalance', 'ActualizarInfoML', 1, 1),
 ('DataInvoiceListo_Pay', '03-Transferencia electronica de fondos', 1, 1),
 ('DataInvoiceListo_Pay', '04-Tarjeta de credito', 1, 2),
 ('DataInvoiceListo_Pay', '28-Tarjeta de debito', 1, 3),
 ('DataInvoiceListo_Pay', '31-Intermediario pagos', 1, 4),
 ('DataInvoiceListo_Cancel', '01-Comprobante emitido con errores con relacion', 1, 1),
 ('DataInvoiceListo_Cancel', '02-Comprobante emitido con errores sin relacion', 1, 2),
 ('DataInvoiceListo_Cancel', '03-No se llevo a cabo la operacion', 1, 3),
 ('Warehouse_Outs_ShipmentMonitor', 'Actualizar Estatus Paquetera', 1, 1),
 ('Warehouse_Outs_ShipmentMonitor', 'Entregado', 1, 2),
 ('Warehouse_Outs_ShipmentMonitor', 'Incidencia', 1, 3),
 ('Warehouse_Outs_ShipmentMonitor', 'Indemnizacion', 1, 4);

-- States and postal codes.
INSERT INTO m_statecode (state_name, state_2) VALUES
 ('Ciudad de Mexico', 'DF'), ('Estado de Mexico', 'EM'), ('Jalisco', 'JA'), ('Nuevo Leon', 'NL'), ('Puebla', 'PU'), ('Guanajuato', 'GT');
INSERT INTO m_zip_code (d_code, d_state, d_municipality) VALUES
 ('03100', 'Ciudad de Mexico', 'Benito Juarez'), ('02300', 'Ciudad de Mexico', 'Azcapotzalco'),
 ('06000', 'Ciudad de Mexico', 'Cuauhtemoc'), ('44100', 'Jalisco', 'Guadalajara'),
 ('64000', 'Nuevo Leon', 'Monterrey'), ('72000', 'Puebla', 'Puebla'), ('36275', 'Guanajuato', 'Silao');
INSERT INTO zipcode_state (zipcode, state) VALUES
 ('03100', 'Ciudad de Mexico'), ('02300', 'Ciudad de Mexico'), ('06000', 'Ciudad de Mexico'),
 ('44100', 'Jalisco'), ('64000', 'Nuevo Leon'), ('72000', 'Puebla'), ('36275', 'Guanajuato');

-- Products, a kit, stock.
INSERT INTO product (product_id, supplier_id, category_id, product_type_id, brand_id, product_name, seller_sku, reference, partnumber,
                     codebar, upc, class, cost_tax_inc, cost_tax_exc, default_price, product_real_cost, weight, v_weight, height, width, length,
                     package_quantity, quantity_label, avoid_packing_count, is_kit, active, qty_onhand, user_id, date_add) VALUES
 (1001, 1, '52141500', 1, 2, 'Licuadora 10 velocidades 1.5 L', 'LIC-001', 'REF-LIC-001', 'PN-LIC-001', '7501000000011', '7501000000011', 'A', 580.00, 500.00, 899.00, 500.00, 3.200, 4.100, 35, 20, 20, 0, 1, 0, 0, 1, 27, 1, NOW()),
 (1002, 1, '52141500', 1, 2, 'Batidora de mano 5 velocidades', 'BAT-002', 'REF-BAT-002', 'PN-BAT-002', '7501000000028', '7501000000028', 'B', 348.00, 300.00, 549.00, 300.00, 1.100, 1.500, 20, 15, 10, 0, 1, 0, 0, 1, 40, 1, NOW()),
 (1003, 2, '52121500', 1, 1, 'Juego de sabanas matrimonial', 'SAB-003', 'REF-SAB-003', 'PN-SAB-003', '7501000000035', '7501000000035', 'A', 232.00, 200.00, 399.00, 200.00, 0.900, 1.200, 8, 30, 35, 0, 1, 0, 0, 1, 60, 1, NOW()),
 (1004, 3, '52141500', 1, 2, 'Freidora de aire 4 L', 'FRE-004', 'REF-FRE-004', 'PN-FRE-004', '7501000000042', '7501000000042', 'A', 1160.00, 1000.00, 1799.00, 1000.00, 5.000, 7.500, 38, 32, 32, 2, 2, 0, 0, 1, 12, 1, NOW()),
 (1005, 1, '52141500', 1, 2, 'Kit cocina licuadora + batidora', 'KIT-005', 'REF-KIT-005', 'PN-KIT-005', '7501000000059', '7501000000059', 'A', 928.00, 800.00, 1399.00, 800.00, 4.300, 5.600, 35, 35, 25, 0, 1, 0, 1, 1, 0, 1, NOW());

INSERT INTO product_kit (product_id, kit_product_id, quantity, user_id, date_created) VALUES
 (1005, 1001, 1, 1, NOW()), (1005, 1002, 1, 1, NOW());

INSERT INTO product_location (product_id, location_id, quantity, date_creation, date_updated) VALUES
 (1001, 398, 15, NOW(), NOW()), (1001, 4, 12, NOW(), NOW()),
 (1002, 398, 25, NOW(), NOW()), (1002, 4, 15, NOW(), NOW()),
 (1003, 398, 30, NOW(), NOW()), (1003, 430, 30, NOW(), NOW()),
 (1004, 398, 8, NOW(), NOW()), (1004, 7, 4, NOW(), NOW()),
 (1001, 443, 2, NOW(), NOW());

INSERT INTO ver4_0_product_avg_cost (product_id, quantity, cpp1, cpp2, cpp3, date_created) VALUES
 (1001, 27, 500.00, 580.00, 500.00, NOW()), (1002, 40, 300.00, 348.00, 300.00, NOW()),
 (1003, 60, 200.00, 232.00, 200.00, NOW()), (1004, 12, 1000.00, 1160.00, 1000.00, NOW());

INSERT INTO weekly_demand (product_id, quantity) VALUES (1001, 6), (1002, 4), (1003, 8), (1004, 2);
INSERT INTO z_product_category (product_id, z_folio_category) VALUES (1001, 'C01'), (1002, 'C01'), (1003, 'C02'), (1004, 'C01');
INSERT INTO z_product_subcategory (product_id, z_folio_subcategory) VALUES (1001, 'S01'), (1003, 'S02');

-- Purchase orders.
INSERT INTO purchase_order_header (purchase_order_id, company_id, supplier_id, purchase_order_status_id, purchase_type_id, payment_status_id,
                                   operator_id, reference, total_tax_inc, comments, user_id, date_add) VALUES
 (5001, 1, 1, 2, 1, 2, 1, 'OC-ELECTRO-01', 11600.00, 'Reabasto cocina', 1, DATE_SUB(NOW(), INTERVAL 20 DAY)),
 (5002, 1, 2, 1, 1, 1, 2, 'OC-CASABELLA-01', 4640.00, 'Sabanas temporada', 1, DATE_SUB(NOW(), INTERVAL 5 DAY));
INSERT INTO purchase_order_detail (purchase_order_id, product_id, purchase_order_status_id, quantity, quantity_received,
                                   unit_cost_tax_inc, unit_cost_tax_exc, discount, invoice_nbr, invoice_amount, reception_date) VALUES
 (5001, 1001, 2, 10, 10, 580.00, 500.00, 0, 'FAC-101', 5800.00, DATE_SUB(NOW(), INTERVAL 15 DAY)),
 (5001, 1002, 2, 20, 20, 290.00, 250.00, 0, 'FAC-101', 5800.00, DATE_SUB(NOW(), INTERVAL 15 DAY)),
 (5002, 1003, 1, 20, 0, 232.00, 200.00, 0, NULL, NULL, NULL);

-- Sale orders (warehouse_id holds the shipping location).
INSERT INTO sale_order_header (sale_order_id, customer_id, channel_id, user_id, sale_order_type_id, reference_order_number, shipping_id_number,
                               tracking_number, carrier_id, shipment_provider, shipping_status, shipping_type, mediation_status,
                               shipping_recipient, shipping_address1, shipping_address2, shipping_neighborhood, shipping_city,
                               shipping_municipality, shipping_state, shippinig_statecode, shipping_zipcode, shipping_phone,
                               shipping_cost, total_cost_tax_inc, count_items, multiguia_flag, warehouse_id, comments, date_add, payment_id) VALUES
 (100001, 27, 1, 1, 1, '2000001111', '4100001111', '990000000001', 19, '99MINUTOS', 'ready_to_ship', 'estandar', '',
  'Maria Gonzalez', 'Calle Roble 12', 'Depto 3', 'Del Valle', 'Ciudad de Mexico', 'Benito Juarez', 'Ciudad de Mexico', 'DF', '03100', '5512345678',
  99.00, 998.00, 1, 0, 398, 'Entregar en horario de oficina', DATE_SUB(NOW(), INTERVAL 2 DAY), 31),
 (100002, 53, 2, 1, 1, '701-1234567-1234567', '', NULL, NULL, '', 'pending', 'standard', '',
  'Jose Ramirez', 'Av. Hidalgo 300', '', 'Centro', 'Guadalajara', 'Guadalajara', 'Jalisco', 'JA', '44100', '3311112222',
  0, 1448.00, 2, 0, 398, '', DATE_SUB(NOW(), INTERVAL 1 DAY), 31),
 (100003, 23, 3, 1, 1, 'LN-300300', 'LN-300300', 'AMPM000000003', 47, 'AMPM', 'shipped', 'estandar', 'claim_opened',
  'Ana Torres', 'Calle 5 de Mayo 20', '', 'Centro', 'Monterrey', 'Monterrey', 'Nuevo Leon', 'NL', '64000', '8133334444',
  120.00, 399.00, 1, 0, 4, '', DATE_SUB(NOW(), INTERVAL 6 DAY), 31),
 (100004, 20, 7, 1, 2, 'VD-0004', '', NULL, NULL, '', '', 'estandar', '',
  'Pedro Sanchez', 'Av. Reforma 100', '', 'Centro', 'Puebla', 'Puebla', 'Puebla', 'PU', '72000', '2225556666',
  0, 1799.00, 1, 0, 398, 'Venta mostrador', NOW(), 1);

INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id, quantity, unit_price_tax_inc,
                               unit_price_tax_exc, unit_cost_tax_inc, unit_cost_tax_exc, product_avg_cost, flag, date_add) VALUES
 (200001, 100001, 1001, 7, 1, 899.00, 775.00, 580.00, 500.00, 500.00, 5001, DATE_SUB(NOW(), INTERVAL 2 DAY)),
 (200002, 100002, 1002, 1, 1, 549.00, 473.28, 348.00, 300.00, 300.00, 5001, DATE_SUB(NOW(), INTERVAL 1 DAY)),
 (200003, 100002, 1003, 1, 1, 399.00, 343.97, 232.00, 200.00, 200.00, NULL, DATE_SUB(NOW(), INTERVAL 1 DAY)),
 (200004, 100003, 1003, 11, 1, 399.00, 343.97, 232.00, 200.00, 200.00, NULL, DATE_SUB(NOW(), INTERVAL 6 DAY)),
 (200005, 100004, 1004, 6, 1, 1799.00, 1550.86, 1160.00, 1000.00, 1000.00, NULL, NOW());

INSERT INTO sale_order_tracking (sale_order_id, sale_order_detail_id, sale_order_status_id, user_id, date_created) VALUES
 (100001, 200001, 6, 2, DATE_SUB(NOW(), INTERVAL 2 DAY)), (100001, 200001, 7, 2, DATE_SUB(NOW(), INTERVAL 1 DAY)),
 (100003, 200004, 6, 2, DATE_SUB(NOW(), INTERVAL 6 DAY)), (100003, 200004, 2, 2, DATE_SUB(NOW(), INTERVAL 5 DAY)),
 (100003, 200004, 11, 2, DATE_SUB(NOW(), INTERVAL 5 DAY)), (100004, 200005, 6, 1, NOW());

INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, comments, date_created) VALUES
 (100001, '990000000001', '99Min', 'nextDay', 89.00, 1, 1, 'CAJA 1', DATE_SUB(NOW(), INTERVAL 1 DAY)),
 (100003, 'AMPM000000003', 'AMPM', '1', 110.00, 1, 1, 'CAJA 1', DATE_SUB(NOW(), INTERVAL 5 DAY));

INSERT INTO sale_order_tracking_history (sale_order_id, tracking_number, carrier_name, status_name, shipment_type, date_tracking, date_created) VALUES
 (100003, 'AMPM000000003', 'AMPM', 'CREATED', 1, DATE_SUB(NOW(), INTERVAL 5 DAY), DATE_SUB(NOW(), INTERVAL 5 DAY)),
 (100003, 'AMPM000000003', 'AMPM', 'EN TRANSITO', 1, DATE_SUB(NOW(), INTERVAL 4 DAY), DATE_SUB(NOW(), INTERVAL 4 DAY));

INSERT INTO picking_list (batch, sale_order_id, warehouse_id, user_id, date_created) VALUES
 ('PK-0001', 100001, 34, 2, DATE_SUB(NOW(), INTERVAL 2 DAY)), ('PK-0002', 100003, 11, 2, DATE_SUB(NOW(), INTERVAL 6 DAY));

INSERT INTO sale_order_comments (sale_order_id, comment_type_id, comments, user_id, date_created) VALUES
 (100001, 1, 'Cliente solicita entrega en la manana', 1, DATE_SUB(NOW(), INTERVAL 1 DAY));

INSERT INTO m_melimediations (meli_oid, status, status_detail, reason_id, reason_claim_opened, reason_detail, tags,
                              interactions_current_responsible, date_claim_opened, date_created) VALUES
 ('LN-300300', 'opened', 'pending', 'PDD9943', 'Producto no llego', 'El comprador no recibio el paquete', 'mediation', 'respondent', DATE_SUB(NOW(), INTERVAL 2 DAY), DATE_SUB(NOW(), INTERVAL 2 DAY));

INSERT INTO m_melimovements (reference_order_number, payment_date, type_operation, amount) VALUES
 ('2000001111', DATE_SUB(NOW(), INTERVAL 2 DAY), 'Cobro', 998.00),
 ('2000001111', DATE_SUB(NOW(), INTERVAL 2 DAY), 'Comisión por venta de Mercado Libre', -134.85);

-- Amazon's listings and FBA stock (m_amazonitems, fba_inventory_handler) for two products of
-- supplier 86, the one Reporte Planeación's FBA plan covers.
INSERT INTO supplier (supplier_id, supplier_name, active) VALUES (86, 'Merchant Importaciones', 1);
INSERT INTO product (product_id, supplier_id, category_id, product_type_id, brand_id, product_name, seller_sku, codebar,
                     cost_tax_inc, cost_tax_exc, default_price, weight, height, width, length, user_id, date_add) VALUES
 (1006, 86, '52141500', 1, 2, 'Olla de presion 6 L', 'OLL-006', '7501000000066', 464.00, 400.00, 799.00, 4.000, 30, 28, 28, 1, NOW()),
 (1007, 86, '52141500', 1, 2, 'Cafetera 12 tazas', 'CAF-007', '7501000000073', 348.00, 300.00, 599.00, 2.500, 35, 25, 20, 1, NOW());
INSERT INTO product_location (product_id, location_id, quantity, date_creation, date_updated) VALUES
 (1006, 398, 40, NOW(), NOW()), (1007, 4, 25, NOW(), NOW());
INSERT INTO m_amazonitems (sku, asin, fnsku, product_id, fulfillment_channel, price, buybox, referral_fee, fba_fees,
                           total_fees_estimate, reception_warehouse, status) VALUES
 ('OLL-006', 'B0MRCH0006', 'X00MRCH006', '7501000000066', 'AMAZON_NA', 799.00, 789.00, 119.85, 85.00, 204.85, 'MEX1', 'Active'),
 ('CAF-007', 'B0MRCH0007', 'X00MRCH007', '7501000000073', 'AMAZON_NA', 599.00, 599.00, 89.85, 70.00, 159.85, 'MEX1', 'Inactive');
INSERT INTO fba_inventory_handler (ASIN, Fulfillable) VALUES ('B0MRCH0006', 6), ('B0MRCH0007', 0);

-- Returns.
INSERT INTO `return` (id_return, product_id, seller_sku, reference_order_number, channel_id, tracking_number, carrier_id, current_status,
                      reason_id, merchandise_state_id, quantity, comments, location_id, user_id, date_created) VALUES
 (1, 1003, 'SAB-003', 'LN-300300', 3, 'AMPM000000003', 47, 1, 2, 7, 1, 'Paquete regresado por paqueteria', 414, 1, DATE_SUB(NOW(), INTERVAL 1 DAY));
INSERT INTO return_header (id_return, sale_order_id, status_id, return_reason_id, user_id, date_return, date_created) VALUES
 (1, 100003, 1, 2, 1, NOW(), DATE_SUB(NOW(), INTERVAL 1 DAY));
INSERT INTO return_detail (id_return, product_id, quantity, trackingNumber_forward, carrierName_return, trackingNumber_return, comments, date_created) VALUES
 (1, 1003, 1, 'AMPM000000003', 'AMPM', 'AMPM000000003', 'Regreso a origen', DATE_SUB(NOW(), INTERVAL 1 DAY));

-- Stock take, cycle inventory, transfer, shipping plan.
INSERT INTO stocktake_header (stocktake_id, name, warehouse_id, stocktake_status_id, count, stocktake_type_id, comments, rel_id, user_id, date_created) VALUES
 (1, 'Conteo pasillo A', 34, 1, 1, 1, 'Conteo mensual', 0, 2, NOW());
INSERT INTO stocktake_detail (stocktake_id, location_name, product_id, quantity, user_id, comments, date_created) VALUES
 (1, 'A-1-1-1', 1001, 14, 2, '', NOW()), (1, 'A-1-2-1', 1002, 25, 2, '', NOW());
INSERT INTO stocktake_freeze (stocktake_id, product_id, quantity) VALUES (1, 1001, 15), (1, 1002, 25);

INSERT INTO cycle_inventory VALUES (NULL, 'A-1-1-1', 1001, 15, 2, 34, 'CI0001', NOW(), '0', 0, 0);

INSERT INTO transfer_header (transfer_id, reference, comments, source_location_id, destination_location_id, current_status, user_id, date_created) VALUES
 (1, 'TR-0001', 'Reabasto Sydarex', 398, 4, 1, 1, NOW());
INSERT INTO transfer_detail (transfer_id, product_id, quantity, source_location_id, destination_location_id) VALUES (1, 1002, 5, 398, 4);

-- A fiscal destruction (created outside this program) holding one scrap pallet.
INSERT INTO destruccion_fiscal_header (id_df, status_id, referencia_interna, referencia_externa, user_id, fecha_creacion) VALUES
 (1, 1, 'DF-0001', '', 1, NOW());
INSERT INTO pallet_header (id, id_pallet_type, batch, fecha_recepcion, user_id_entrega, user_id_recibe, warehouse_id, destruccion_fiscal, id_df) VALUES
 (1, 4, 'SCRAP0001', NOW(), 1, 187, 34, 1, 1);
INSERT INTO pallet_detail (id_pallet_header, codebar, sku, seller_sku, supplier_id, cantidad, costo_unitario, costo_total, product_name) VALUES
 (1, '7501000000028', '1002', 'BAT-002', 1, 2, 300.00, 600.00, 'Batidora de mano 5 velocidades');
INSERT INTO destruccion_fiscal_detail (id_df, id_pallet) VALUES (1, 1);

INSERT INTO shipping_plan_header (shipping_plan_id, shipment_id, source_location_id, destination_location_id, date_appointment, date_load,
                                  transport_name, destination_final, comments, shipping_plan_status_id, user_id, date_created) VALUES
 (1, 'FBA15ABCDE01', 398, 405, DATE_ADD(NOW(), INTERVAL 3 DAY), CURDATE(), 'Transportes del Valle', 'Amazon MEX1', 'Primer envio', 1, 1, NOW());
INSERT INTO shipping_plan_detail (shipping_plan_id, product_id, product_external_reference, quantity_shipped) VALUES (1, 1001, 'X001LIC001', 5);

INSERT INTO retail_pre_order_header (pre_order_id, customer_id, pre_order_status_id, user_id, comments, date_created) VALUES
 (1, 100, 1, 1, 'Pedido tienda departamental', NOW());
INSERT INTO retail_pre_order_detail (pre_order_id, product_id, quantity_requested) VALUES (1, 1001, 10), (1, 1003, 20);

INSERT INTO listo_customer (name_customer, rfc, mail, address, cp_customer, reg_fis_customer) VALUES
 ('PUBLICO EN GENERAL', 'XAXX010101000', 'facturas@merchant.mx', 'Ciudad de Mexico', '03100', '616');

INSERT INTO sale_order_folio_listo (serie, folio, id_customer, invoice_type_id, estatus) VALUES
 ('MLF', 1, 27, 1, 0), ('MLF', 2, 27, 1, 1), ('NC', 1, 27, 7, 1);

-- merchantdao (bonded warehouses of the importing company).
INSERT INTO merchantdao.warehouse (warehouse_id, warehouse_name, reference, warehouse_type_id, active) VALUES
 (33, 'Fiscal CTI', 'FISCALCTI', 1, 1), (11, 'Fiscal Sydarex', 'FISCALSYD', 1, 1), (43, 'Fiscal Sydarex 2', 'FISCALSYD2', 1, 1);
INSERT INTO merchantdao.location_type (location_type_id, location_type_name) VALUES (1, 'Contenedor');
INSERT INTO merchantdao.location (location_id, warehouse_id, location_name, location_type_id) VALUES
 (1, 33, 'CONT-MSKU1234567', 1), (2, 11, 'CONT-TGHU7654321', 1);
INSERT INTO merchantdao.product (product_id, product_name, seller_sku) VALUES
 (1001, 'Licuadora 10 velocidades 1.5 L', 'LIC-001'), (1004, 'Freidora de aire 4 L', 'FRE-004');
INSERT INTO merchantdao.product_location (product_id, location_id, quantity, date_creation) VALUES
 (1001, 1, 120, DATE_SUB(NOW(), INTERVAL 30 DAY)), (1004, 2, 60, DATE_SUB(NOW(), INTERVAL 20 DAY));
INSERT INTO merchantdao.supplier (supplier_id, supplier_name) VALUES (3, 'Importadora Pacifico');
INSERT INTO merchantdao.purchase_type (id_purchase_type, purchase_type_name) VALUES (2, 'Importacion');
INSERT INTO merchantdao.m_zohoquotations (zoho_id, quote_number, container_name, container_number, date_delivery, quantity_supplier, cbm) VALUES
 ('ZQ-1', 'Q-0001', 'CONT-MSKU1234567', 'MSKU1234567', DATE_SUB(NOW(), INTERVAL 35 DAY), 120, 28.5);
INSERT INTO merchantdao.purchase_order_header (purchase_order_id, supplier_id, purchase_type_id, import_type, reference) VALUES
 (9001, 3, 2, 'Definitiva', 'FISCALCTI');
INSERT INTO merchantdao.purchase_order_detail (purchase_order_id, product_id, quantity, pedimento, invoice_nbr, invoice_amount, zoho_quote_id, date_shipped, real_container_name) VALUES
 (9001, 1001, 120, '24 47 3456 4000123', 'INV-9001', 36000.00, 'ZQ-1', DATE_SUB(NOW(), INTERVAL 40 DAY), 'CONT-MSKU1234567');

-- Settings (m_configuration).
INSERT INTO m_configuration (name, value, date_upd) VALUES
 -- carriers
 ('ENDPOINT_99MINUTOS', 'http://127.0.0.1:8089/99minutos/api/v1/', NOW()),
 ('ENDPOINT_99MINUTOS_APIKEY', '99min-apikey-local', NOW()),
 ('ENDPOINT_AMPM_TRACKING', 'http://127.0.0.1:8089/ampm/api/rastreo', NOW()),
 ('TOKEN_AMPM', 'ampm-token-local', NOW()),
 ('ACCOUNT_AMPM', '1001', NOW()),
 ('ENDPOINT_T1ENVIOS_QUOTE', 'http://127.0.0.1:8089/t1envios/api/quote', NOW()),
 ('ENDPOINT_T1ENVIOS_NEW_SHIPMENT', 'http://127.0.0.1:8089/t1envios/api/shipments/#tokenCotizacion', NOW()),
 ('ENDPOINT_T1ENVIOS_REFRESH_TOKEN', 'http://127.0.0.1:8089/t1envios/api/token', NOW()),
 ('USERNAME_T1ENVIOS', 't1user@merchant.mx', NOW()),
 ('PASSWORD_T1ENVIOS', 't1-password-local', NOW()),
 ('CLIENT_SECRET_T1ENVIOS', 't1-secret-local', NOW()),
 ('COMERCIO_ID', '5001', NOW()),
 ('TOKEN_T1ENVIOS', 't1-token-expired', NOW()),
 ('RASTREO_T1ENVIOS', 'http://127.0.0.1:8089/t1envios/api/rastreo/@guia', NOW()),
 ('TOKEN_SENDEX', 'sendex-token-local', NOW()),
 ('ENDPOINT_FEDEXCREATELABEL', 'http://127.0.0.1:8089/fedex/proxy/createlabel', NOW()),
 ('ENDPOINT_FEDEXURLLABEL', 'http://127.0.0.1:8089/fedex/proxy/labels/', NOW()),
 ('ENDPOINT_FEDEXRATESERVICE', 'http://127.0.0.1:8089/fedex/proxy/rate', NOW()),
 ('ENDPOINT_FEDEXGETSHIPPINGSTATUS', 'http://127.0.0.1:8089/fedex/proxy/status', NOW()),
 ('ENDPOINT_FEDEX_TRACKING', 'http://127.0.0.1:8089/fedex/track/v1/trackingnumbers', NOW()),
 ('TOKEN-URL-FEDEX', 'http://127.0.0.1:8089/fedex/oauth/token', NOW()),
 ('TOKEN-REFRESH-FEDEX', 'fedex-token-expired', NOW()),
 ('client_id_fedex', 'fedex-client-local', NOW()),
 ('ENDPOINT_ESTAFETACREATELABEL', 'http://127.0.0.1:8089/estafeta/label', NOW()),
 ('ENDPOINT_ESTAFETARATESERVICE', 'http://127.0.0.1:8089/estafeta/cotizador', NOW()),
 ('ENDPOINT_ESTAFETACONSULTAENVIOS', 'http://127.0.0.1:8089/estafeta/tracking', NOW()),
 ('ENDPOINT_SKYDROPQUOTATION', 'http://127.0.0.1:8089/skydropx/v1/quotations', NOW()),
 ('ENDPOINT_SKYDROPRADAR', 'http://127.0.0.1:8089/skydropx/v1/radar', NOW()),
 ('ENDPOINT_SRENVIOS', 'http://127.0.0.1:8089/skydropx/v1/quotations', NOW()),
 ('RedPack_ID', '1001', NOW()), ('RedPack_PIN', 'redpack-pin-local', NOW()), ('RedPack_Cliente', 'MXN', NOW()),
 ('RedPack_ID_2', '1002', NOW()), ('RedPack_PIN_2', 'redpack-pin2-local', NOW()), ('RedPack_Cliente_2', 'MXN', NOW()),
 ('ACTIVE_CUSTOMERS_AMPM_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_99MINUTOS_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_T1ENVIOS_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_SENDEX_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_FEDEX_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_SRENVIOS_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_CASTORES_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_ENVIOCLICK_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_TRESGUERRAS_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 ('ACTIVE_CUSTOMERS_CODIGOENVIO_MERCH', '20|23|27|53|80|81|96|100', NOW()),
 -- marketplaces
 ('MLM_ACCESS_TOKEN_TOML', 'ml-token-local', NOW()),
 ('ENDPOINT_LN_GETLABEL', 'http://127.0.0.1:8089/linio/label', NOW()),
 ('ENDPOINT_LN_CONFIRM_READY_TO_SHIP', 'http://127.0.0.1:8089/linio/ready-to-ship', NOW()),
 ('ENDPOINT_WM_GETLABEL', 'http://127.0.0.1:8089/walmart/label', NOW()),
 ('ENDPOINT_WM_CONFIRMSHIPPING', 'http://127.0.0.1:8089/walmart/confirmshipping', NOW()),
 ('ENDPOINT_WM_PANGEA_TOKEN', 'http://127.0.0.1:8089/walmart/v3/token', NOW()),
 ('ENDPOINT_WM_PANGEA_CONFIRMSHIPPING', 'http://127.0.0.1:8089/walmart/v3/orders/', NOW()),
 ('ENDPOINT_EK_ORDERS', 'http://127.0.0.1:8089/elektra/api/oms/pvt/orders/', NOW()),
 -- the marketplace clients of MerchantBLLWPF Marketplaces (mdl*): stand-in server
 ('ENDPOINT_ML_API', 'http://127.0.0.1:8089/mercadolibre', NOW()),
 ('MLM_CLIENT_ID_TOML', 'ml-client-local', NOW()), ('MLM_CLIENT_SECRET_TOML', 'ml-secret-local', NOW()),
 ('MLM_REFRESH_TOKEN_TOML', 'TG-ml-refresh-local', NOW()),
 ('ENDPOINT_LN_GETORDER', 'http://127.0.0.1:8089/linio/order', NOW()),
 ('ENDPOINT_LN2_API', 'http://127.0.0.1:8089/linio/sellercenter', NOW()), ('USER_ID_LN2', 'merchant@merchant.mx', NOW()),
 ('ENDPOINT_CS_API', 'http://127.0.0.1:8089/claroshop', NOW()),
 ('TOKEN_CS_80', 'claro-key-local', NOW()), ('TOKEN_CS_103', 'sears-key-local', NOW()), ('TOKEN_CS_132', 'sanborns-key-local', NOW()),
 ('ENDPOINT_WM_PANGEA_ORDERS', 'http://127.0.0.1:8089/walmart/v3/orders', NOW()), ('AUTHORIZATION_WM', 'd20tbG9jYWw6c2VjcmV0', NOW()),
 ('ENDPOINT_EK_LOGIN', 'http://127.0.0.1:8089/elektra/api/vtexid/apptoken/login', NOW()),
 ('APPKEY_EK', 'ek-appkey-local', NOW()), ('APPTOKEN_EK', 'ek-apptoken-local', NOW()),
 ('ENDPOINT_LP_API', 'http://127.0.0.1:8089/liverpool/api', NOW()), ('TOKEN_LP', 'liverpool-key-local', NOW()),
 ('ENDPOINT_SHOPEE', 'http://127.0.0.1:8089/shopee', NOW()),
 ('PARTNER_ID_SHOPEE', '2001', NOW()), ('SHOP_ID_SHOPEE', '3001', NOW()), ('TOKEN_SHOPEE', 'shopee-token-local', NOW()),
 ('MarketplaceIds_AMZ', 'A1AM78C64UM0Y8', NOW()),
 ('ENDPOINT_AMZ_CONFIRM', 'http://127.0.0.1:8089/amazon/orders/v0/orders/@orderId/shipmentConfirmation', NOW()),
 ('ENPOINT-API-TOKEN-AMZ', 'http://127.0.0.1:8089/amazon/auth/o2/token', NOW()),
 ('client_id_AMZ', 'amzn-client-local', NOW()),
 ('client_secret_AMZ', 'amzn-secret-local', NOW()),
 ('token_AMZ', 'amzn-refresh-local', NOW()),
 ('refresh_token_AMZ', '', NOW()),
 ('AUTHORIZATION_HOME_DEPOT', 'homedepot-token-local', NOW()),
 ('ENDPOINT_HOME_DEPOT_CONFIRM', 'http://127.0.0.1:8089/homedepot/api/v3/order/singleShipment', NOW()),
 ('USERNAME_DRAMELIO', 'dramelio-user', NOW()),
 ('PASSWORD_DRAMELIO', 'dramelio-password-local', NOW()),
 ('AUTHORIZATION_DRAMELIO', 'Basic ZHJhbWVsaW8tbG9jYWw=', NOW()),
 ('ENDPOINT_DRAMELIO_URL', 'http://127.0.0.1:8089/dramelio/oauth/token?username=@user&password=@password', NOW()),
 ('ENDPOINT_DRAMELIO_CONFIRM', 'http://127.0.0.1:8089/dramelio/api/orders/@order_id/fulfillments', NOW()),
 ('ACCESS_TOKEN_SHOPIFY_AK', 'shopify-ak-local', NOW()), ('ENDPOINT_SHOPIFY_AK', 'http://127.0.0.1:8089/shopify/AK/', NOW()),
 ('ACCESS_TOKEN_SHOPIFY_GK', 'shopify-gk-local', NOW()), ('ENDPOINT_SHOPIFY_GK', 'http://127.0.0.1:8089/shopify/GK/', NOW()),
 ('ACCESS_TOKEN_SHOPIFY_HZ', 'shopify-hz-local', NOW()), ('ENDPOINT_SHOPIFY_HZ', 'http://127.0.0.1:8089/shopify/HZ/', NOW()),
 ('ACCESS_TOKEN_SHOPIFY_CT', 'shopify-ct-local', NOW()), ('ENDPOINT_SHOPIFY_CT', 'http://127.0.0.1:8089/shopify/CT/', NOW()),
 ('ACCESS_TOKEN_SHOPIFY_LM', 'shopify-lm-local', NOW()), ('ENDPOINT_SHOPIFY_LM', 'http://127.0.0.1:8089/shopify/LM/', NOW()),
 ('ACCESS_TOKEN_SHOPIFY_NF', 'shopify-nf-local', NOW()), ('ENDPOINT_SHOPIFY_NF', 'http://127.0.0.1:8089/shopify/NF/', NOW()),
 ('ACCESS_TOKEN_SHOPIFY_JM', 'shopify-jm-local', NOW()), ('ENDPOINT_SHOPIFY_JM', 'http://127.0.0.1:8089/shopify/JM/', NOW()),
 -- dropshipping
 ('ENDPOINT_CTIGROUP', 'http://127.0.0.1:8089/cti/ws/Pedidos.asmx', NOW()),
 ('ENDPOINT_CTIGROUP_ACTIVE', '2', NOW()),
 ('ENPOINT_MIKELS_PROD', 'http://127.0.0.1:8089/mikels/api/deliveries', NOW()),
 ('MIKELS_KEY-PROD', 'mikels-key-local', NOW()),
 ('ENDPOINT_ONESTMIKELS', 'http://127.0.0.1:8089/mikels/onest', NOW()),
 ('ENDPOINT_NAVIPLASTIC', 'http://127.0.0.1:8089/naviplastic/pedidos', NOW()),
 ('ENDPOINT_SYDAREX', 'http://127.0.0.1:8089/sydarex/ws', NOW()),
 -- invoicing
 ('ENDPOINT_LISTO_API_URL_PROD', 'http://127.0.0.1:8089/listo/api/', NOW()),
 ('ENDPOINT_LISTO_TOKEN_PROD', 'listo-token-local', NOW()),
 ('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD', '101', NOW()),
 ('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD', '00001000000500000001', NOW()),
 ('ENDPOINT_LISTO_RFC_ID_PROD', '201', NOW()),
 ('ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD', 'TUlJQ0VSVElGSUNBRE8tTE9DQUw=', NOW()),
 ('ENDPOINT_LISTO_API_URL_DES', 'http://127.0.0.1:8089/listo/api/', NOW()),
 ('ENDPOINT_LISTO_TOKEN_DES', 'listo-token-des-local', NOW()),
 ('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_DES', '102', NOW()),
 ('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_DES', '00001000000500000002', NOW()),
 ('ENDPOINT_LISTO_RFC_ID_DES', '202', NOW()),
 ('ENDPOINT_LISTO_CERTIFICADO_BASE64_DES', 'TUlJQ0VSVElGSUNBRE8tREVT', NOW()),
 ('LISTO_CUST_ID_ACTIVE_MANUAL', '20|100|102', NOW()),
 ('ENDPOINT_IXVARIOAUTOFACTURA', 'http://127.0.0.1:8089/autofactura/', NOW()),
 ('ENDPOINT_MERCADOTAUTOFACTURA', 'http://127.0.0.1:8089/autofactura/', NOW()),
 -- warehouse
 ('VALIDA_ESTATUS_EMBARQUE', '1', NOW()),
 ('VALIDA_ESTATUS_EMBARQUE_MULTIGUIA', '1', NOW()),
 ('DIAS_VALIDACIONES_EMPAQUE', '30', NOW()),
 ('AZ_PLANNING_REPORT_COBERTURA', '4', NOW()),
 ('AZ_PLANNING_REPORT_REORDEN', '2', NOW()),
 ('MELI_PLANNING_REPORT_COBERTURA', '4', NOW()),
 ('MELI_PLANNING_REPORT_REORDEN', '2', NOW()),
 ('PRINT_RANGE_FEDEX', '1-1', NOW()), ('PRINT_RANGE_MELI', '1-1', NOW()), ('PRINT_RANGE_ESTAFETA', '1-1', NOW()),
 ('PRINT_RANGE_IENVIOS', '1-1', NOW()), ('PRINT_RANGE_PAQUETE_EXPRESS', '1-1', NOW()),
 ('LABEL_PRINT_ML_FEDEX', 'ZEBRA', NOW()), ('LABEL_PRINT_ML_MelDistribucion', 'ZEBRA', NOW()), ('LABEL_PRINT_ML_ESTAFETA', 'ZEBRA', NOW()),
 ('LABEL_PRINT_ML_99MIN', 'ZEBRA', NOW()), ('LABEL_PRINT_ML_HANDU', 'LASER', NOW()), ('LABEL_PRINT_ML_IENVIOS', 'LASER', NOW()),
 ('LABEL_PRINT_ML_PAQUETEXPRESS', 'LASER', NOW()),
 ('LABEL_PRINT_LN_FEDEX', 'LASER', NOW()), ('LABEL_PRINT_LN_HANDU', 'LASER', NOW()), ('LABEL_PRINT_LN_99MINUTOS', 'ZEBRA', NOW()),
 ('LABEL_PRINT_LN_PICKIT', 'LASER', NOW()), ('LABEL_PRINT_LN_MOOVA', 'LASER', NOW()),
 ('LABEL_PRINT_WM_FEDEX', 'LASER', NOW()), ('LABEL_PRINT_WM_HANDU', 'LASER', NOW()), ('LABEL_PRINT_WM_PAQUETEXPRESS', 'LASER', NOW()),
 ('LABEL_PRINT_EK_FEDEX', 'LASER', NOW()), ('LABEL_PRINT_EK_ESTAFETA', 'LASER', NOW()), ('LABEL_PRINT_EK_HANDU', 'LASER', NOW()),
 ('LABEL_PRINT_EK_PAQUETEXPRESS', 'LASER', NOW()),
 ('LABEL_PRINT_CS_FEDEX', 'LASER', NOW()), ('LABEL_PRINT_CS_DHL', 'LASER', NOW()), ('LABEL_PRINT_CS_ESTAFETA', 'LASER', NOW()),
 ('LABEL_PRINT_CS_HANDU', 'LASER', NOW()), ('LABEL_PRINT_CS_PAQUETEXPRESS', 'LASER', NOW()),
 ('LABEL_PRINT_LP_FEDEX', 'LASER', NOW()), ('LABEL_PRINT_LP_DHL', 'LASER', NOW()), ('LABEL_PRINT_CP_DHL', 'LASER', NOW()),
 ('LABEL_PRINT_OT_FEDEX', 'LASER', NOW()), ('LABEL_PRINT_OT_ESTAFETA', 'LASER', NOW()), ('LABEL_PRINT_OT_HANDU', 'LASER', NOW()),
 -- the Mercado Libre label, FedEx rate, CTI CargoWise and Labelary URLs, which the program reads from these rows
 -- (the header of each stand-in in stubs/ApiServer/Services names its row)
 ('ENDPOINT_ML_GETLABEL', 'http://127.0.0.1:8089/mercadolibre/shipment_labels', NOW()),
 ('ENDPOINT_FEDEX_RATES', 'http://127.0.0.1:8089/fedex/rate/v1/rates/quotes', NOW()),
 ('ENDPOINT_CTIGROUP_CARGOWISE', 'http://127.0.0.1:8089/cti/CTIService.svc/', NOW()),
 ('ENDPOINT_LABELARY', 'http://127.0.0.1:8089/labelary/v1/printers/8dpmm/labels/4x6/0/', NOW());

-- Settings read by ModelMeli and ModelZoho.
INSERT INTO m_configuration (name, value, date_upd) VALUES
 ('ENDPOINT_MELI_API', 'http://127.0.0.1:8089/mercadolibre', NOW()),
 ('TOKEN-URL-ZOHO', 'http://127.0.0.1:8089/zoho/oauth/v2/token', NOW()),
 ('client_id_zoho', 'zoho-client-local', NOW()),
 ('client_secret_zoho', 'zoho-secret-local', NOW()),
 ('refresh_token_zoho', 'zoho-refresh-local', NOW()),
 ('TOKEN-REFRESH-ZOHO', 'zoho-access-expired', NOW());

-- Mail (clsSendMail: the stand-in SMTP receiver) and the balances SSH host (clsConexionSSH: a local sshd).
INSERT INTO m_configuration (name, value, date_upd) VALUES
 ('SMTP_HOST', '127.0.0.1', NOW()),
 ('SMTP_PORT', '2525', NOW()),
 ('SMTP_FROM', 'merchant@merchant.mx', NOW()),
 ('SMTP_USER', '', NOW()),
 ('SMTP_PASSWORD', '', NOW()),
 ('MAIL_MANIFIESTO_TO', 'almacen@merchant.mx|admin@merchant.mx', NOW()),
 ('SSH_BALANCES_HOST', '127.0.0.1', NOW()),
 ('SSH_BALANCES_PORT', '2222', NOW()),
 ('SSH_BALANCES_USER', 'balances', NOW()),
 ('SSH_BALANCES_PASSWORD', 'balances', NOW()),
 ('SSH_BALANCES_RUTA', '/home/balances/entrada', NOW()),
 ('SSH_BALANCES_CMD_LIMPIAR', 'rm -f /home/balances/entrada/*.xlsx', NOW()),
 ('SSH_BALANCES_CMD_PROCESAR', 'ls -l /home/balances/entrada', NOW());

-- Locations of the inventory captures (CaptureInventoriesForm scans them).
INSERT INTO inventories_locations_sydarex (location) VALUES ('SYD-A-01'), ('SYD-A-02'), ('SYD-B-01');
-- Aisle locations that Impresión Ubicaciones lists (levels y >= 2, in OrderID order).
INSERT INTO inventories_locations (warehouse_id, LOCATION, PASILLO, y, OrderID) VALUES
 (11, 'DK01-01-02', 'DK01', 2, 1), (11, 'DK01-02-02', 'DK01', 2, 2), (11, 'DK01-01-03', 'DK01', 3, 3), (11, 'DK01-02-03', 'DK01', 3, 4),
 (34, 'DK01-01-02', 'DK01', 2, 1), (34, 'DK01-02-02', 'DK01', 2, 2);
