-- Warehouse labels and picking: the switches WarehouseDeliveryOrderListByWarehouse(New)
-- reads on Load into its habilita_* fields (the new picking list for the ticked orders, its print
-- for the user's warehouse 34 CTI / 11 Sydarex / 51 Sydarex 2 / 0 all, and the kit and cart detail
-- pages of the labels). A missing row reads as 0 (off).
INSERT INTO m_configuration (name, value, date_upd) VALUES
 ('HABILITA_NUEVO_PICKING', '1', NOW()),
 ('HABILITA_IMPRESION_PICKING_LIST_CTI', '1', NOW()),
 ('HABILITA_IMPRESION_PICKING_LIST_SYDAREX', '1', NOW()),
 ('HABILITA_IMPRESION_PICKING_LIST_SYDAREX2', '1', NOW()),
 ('HABILITA_IMPRESION_DETALLE_KIT', '1', NOW()),
 ('HABILITA_IMPRESION_DETALLE_CARRITO', '1', NOW());
