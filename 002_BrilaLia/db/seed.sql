-- merchantu: catalogue rows the screens filter by id or text, and the settings the program reads.
-- Service URLs point at the local stand-in server http://127.0.0.1:8765/<service>/...; keys are test values.

insert into sale_order_status (sale_order_status_id, status_name) values
 (1,'Pendiente'),(2,'Surtido'),(3,'Dropshipping'),(4,'Garantia'),(5,'Cancelado'),(6,'Asignado'),(7,'Guia impresa'),(8,'En devolucion'),
 (9,'Reenvio'),(10,'Pendiente proveedor'),(11,'Enviado'),(12,'Entregado'),(13,'Reembolsado'),(14,'Devuelto'),(16,'Cerrado');
insert into sale_order_type (sale_order_type_id, order_sale_name) values (1,'Menudeo'),(2,'Mayoreo'),(3,'Marketplace');
-- 1-4 are also the refund methods Reembolsos1 saves as payment_id (01 MERCADO PAGO ... 04 Tranferencia).
insert into sale_order_payment_list (payment_id, payment_name) values (1,'Mercado Pago'),(2,'Nequi'),(3,'Daviplata'),(4,'Transferencia'),(5,'Deposito'),(6,'Efectivo'),(7,'Tarjeta');
insert ignore into sale_mkp_status (status_name) values ('delivered'),('shipped'),('RECEIVED'),('buffered'),('manufacturing'),('CANCELED'),('cancelled'),('CLOSED'),('REFUNDED'),('NA'),('ready_to_ship'),('not_delivered');
insert into sale_mediation_status (mediaton_status) values ('dispute_opened'),('dispute_closed'),('return_closed');
insert into purchase_order_status (purchase_order_status_id, status_name) values
 (1,'Nueva'),(2,'Recibida'),(3,'Recibida incompleta'),(4,'Cancelada'),(5,'Programada'),(6,'PENDIENTE DE RECEPCIÓN'),(7,'Pendiente Parcialmente recibida');
insert into purchase_order_substatus (purchase_order_substatus_id, substatus_name) values (1,'En tiempo'),(2,'Retrasada'),(3,'Con incidencia');
insert into purchase_payment_status (purchase_payment_status_id, purchase_payment_status_name) values (1,'Pendiente de pago'),(2,'Pagada parcial'),(3,'Pagada');
insert into purchase_type (id_purchase_type, purchase_type_name) values (1,'Nacional'),(2,'Importacion'),(3,'Consignacion'),(10,'Dropshipping');
insert into invoice_status (status_id, status_name) values (1,'Pendiente Docs'),(2,'Revisado');
insert into paynote_status (status_id, status_name) values (1,'Pendiente'),(2,'Cancelada'),(3,'Pagado');
insert into accounts_payable_status (accounts_payable_status_id, accounts_payable_status_name) values (1,'Pendiente'),(2,'Programada'),(3,'Pagada'),(4,'Cancelada');
insert into credit_note_type (credit_note_type_id, description) values (1,'Devolucion'),(2,'Descuento'),(3,'Bonificacion');
insert into payment_method (payment_method_id, description) values (1,'Transferencia'),(2,'Cheque'),(3,'Efectivo'),(100,'Anticipo');
insert into payment_form (payment_form_id, payment_form_name) values (1,'Contado'),(2,'Credito');
insert into bank_name (bank_id, bank_name) values (1,'BBVA'),(2,'Banorte'),(3,'Santander'),(4,'HSBC'),(5,'Citibanamex');
-- the banks Reembolsos1 offers, by the three-digit code it saves (998 for Mercado Pago refunds)
insert into Bank_Name_COL (BANK_ID, bank_name) values (1,'Banco de Bogotá'),(2,'Banco Popular'),(6,'Banco Itaú'),(7,'Bancolombia'),(9,'Banco Citibank Colombia'),
 (12,'Banco GNB Sudameris'),(13,'BBVA'),(19,'Scotiabank - Red Multibanca Colpatria'),(23,'Banco de Occidente'),(32,'Banco Caja Social'),(40,'Banco Agrario'),
 (51,'Banco Davivienda S.A.'),(52,'Banco AV Villas'),(53,'Banco W S. A.'),(58,'Banco Credifinanciera S. A.'),(59,'Bancamía'),(60,'Banco Pichincha S. A.'),
 (61,'Bancoomeva'),(62,'Banco Falabella S. A.'),(63,'Banco Finandina S. A.'),(65,'Banco Santander de Negocios'),(66,'Banco Cooperativo Coopcentral'),
 (67,'Mibanco S. A.'),(69,'Banco Serfinanza'),(73,'Banco Unión'),(998,'MercadoPago'),(999,'Sin Banco');
insert into supplier_type (supplier_type_id, supplier_type_name) values (1,'Nacional'),(2,'Internacional'),(3,'Dropshipping');
-- Supplier 54 is the one PurchaseSaleOrderList leaves out of its list.
insert into supplier (supplier_id, supplier_name, active) values (54, 'Proveedor 54', 1);
insert into company (company_id, company_name) values (1,'Merchant U');
insert into brands (official_store_id, name) values (1,'Sin marca');
insert into channel (channel_id, channel_name) values (1,'Mercado Libre'),(2,'Amazon'),(3,'Linio'),(4,'Walmart'),(5,'Claro Shop');
insert into product_type (product_type_id, product_type_name) values (1,'Producto'),(2,'Kit'),(3,'Servicio');
insert into product_mkp_status (mkp, status_name) values ('ML','active'),('ML','paused'),('ML','closed'),('ML','under_review');
insert into refund_status (refund_status_id, refund_status_name) values (5,'Comprobante adjunto'),(6,'Solicitud nueva');
insert into return_status (id, return_status_name) values (1,'Registrada'),(2,'Paquete recibido'),(5,'Ingresada a inventario'),(6,'Cerrada');
insert into return_reason (id, reason_name) values (1,'No lo quiso el cliente'),(2,'Producto danado'),(3,'Producto equivocado'),(4,'Garantia'),(5,'No entregado');
insert into return_merchandise_state (id, merchandise_state_name) values (1,'Nuevo'),(2,'Buen estado'),(3,'Empaque danado'),(7,'Danado / no vendible');
insert into reception_status (status_id, status_name) values (1,'Recibido'),(2,'Sincronizado');
insert into comment_type (comment_type_id, comment_type) values (12,'Seguimiento paqueteria'),(13,'Comentario cliente');
insert into CAT_MOTIVO_NOTACREDITO (ID_TIPO, VCHDES_RECHAZO) values
 (1,'Devolucion parcial de los bienes y/o no aceptacion parcial del servicio'),(2,'Anulacion de factura electronica'),(3,'Rebaja o descuento parcial o total'),(4,'Ajuste de precio'),(5,'Otros');
insert into move_type (move_type_id, move_type_name) values (1,'Entrada compra'),(2,'Traspaso'),(3,'Venta'),(4,'Ajuste trazabilidad'),(5,'Entrada devolucion');
insert into move_reason (reason_id, reason_description) values (1,'Ajuste de inventario'),(2,'Conteo ciclico'),(3,'Merma'),(4,'Traspaso');
insert into transfer_status (status_id, status_name) values (1,'Abierto'),(2,'En transito'),(3,'Recibido');
insert into transfer_substatus (substatus_id, subsatatus_name) values (1,'Completo'),(2,'Incompleto');

insert into carrier (carrier_id, carrier_name, active) values
 (1,'Fedex',1),(4,'Mercado Libre',1),(5,'DHL',1),(6,'RedPack',1),(8,'UPS',1),(16,'HandU',1),(18,'Estafeta',1),(20,'HandU Nacional',1),(33,'Blue Express',1),
 (36,'Estafeta Devoluciones',1),(37,'DHL Devoluciones',1),(39,'FedEx Devoluciones',1),(40,'Deprisa',1),(54,'Coordinadora',1),(72,'Amazon',1);
insert into warehouse_type (warehouse_type_id, warehouse_type_name) values (1,'Propio'),(2,'Fulfillment'),(3,'Proveedor');
insert into warehouse (warehouse_id, warehouse_name, reference, warehouse_type_id, active, company, country, contact_name, contact_phone, address_1, address_2, city, state, statecode, zipcode) values
 (1,'Almacen principal','ALMEX',1,1,'Merchant U','MX','Almacen ALMEX','5550000001','Calle Norte 35 No. 100','Col. Industrial Vallejo','Ciudad de Mexico','Ciudad de Mexico','DF','02300'),
 (3,'Fulfillment','FBL',2,1,'Merchant U','MX','Fulfillment','5550000003','Av. Ceylan 959','Col. Industrial Vallejo','Ciudad de Mexico','Ciudad de Mexico','DF','02300'),
 (11,'Sydarex','VALLEJO',1,1,'Merchant U','MX','Almacen Vallejo','5550000011','Poniente 140 No. 720','Col. Industrial Vallejo','Ciudad de Mexico','Ciudad de Mexico','DF','02300'),
 (28,'Almacen 28','SEVILLA',1,1,'Merchant U','MX','Almacen Sevilla','5550000028','Calle Sevilla 28','Col. Juarez','Ciudad de Mexico','Ciudad de Mexico','DF','06600'),
 (34,'Almacen 34','CTI',1,1,'Merchant U','MX','Almacen CTI','5550000034','Av. Central 34','Col. San Pablo Xalpa','Tlalnepantla','Estado de Mexico','MX','54090');
insert into location_type (location_type_id, location_type_name) values (1,'Venta'),(3,'Proveedor'),(6,'Venta reserva'),(8,'FBL');
insert into location (location_id, location_name, barcode, warehouse_id, location_type_id) values
 (1,'tienda','tienda',1,1),(3,'proveedor','proveedor',1,1),(18,'cliente','cliente',1,1), (4,'almex','almex',1,1),(5,'almex_fiscal','almex_fiscal',1,1),(6,'fbm','fbm',3,1),(7,'fbm_reserva','fbm_reserva',3,6),(8,'fba','fba',3,1),(9,'fba_reserva','fba_reserva',3,6),
 (29,'fbl','fbl',3,8),(110,'warranty','warranty',1,3),(111,'returns_supplier','returns_supplier',1,3),(113,'refurbish','refurbish',1,1),(398,'vallejo','vallejo',11,1),
 (405,'amazoncti','amazoncti',34,1),(408,'fbc','fbc',3,1),(409,'fbc_reserva','fbc_reserva',3,6),(410,'fbs','fbs',3,1),(412,'almex_returns','almex_returns',1,1),
 (413,'almex_warranty','almex_warranty',1,3),(414,'fbw','fbw',3,1),(415,'fbw_reserva','fbw_reserva',3,6),(416,'cti_returns','cti_returns',34,1),(421,'cti_fiscal','cti_fiscal',34,1),
 (422,'fbcp','fbcp',3,1),(423,'fbcp_reserva','fbcp_reserva',3,6),(424,'almex_z','almex_z',1,1),(425,'fbv','fbv',3,1),(426,'fbv_reserva','fbv_reserva',3,6);
update location set is_return = 1 where location_id in (412,416);
insert into customer (customer_id, customer_name, grouptype, enable) values
 (23,'Linio',1,1),(27,'Mercadolibre',1,1),(80,'Claro Shop',1,1),(81,'Walmart',1,1),(96,'Elektra',1,1),(100,'Liverpool',1,1),
 (120,'Exito',2,1),(121,'Falabella',2,1),(122,'Homecenter',2,1),(123,'Mostrador',2,1);
insert into merchant_filter_customer_id (customer_id) values (27),(120),(121),(122),(123);
insert into enviame_providers (provider, status) values ('Coordinadora',1),('Servientrega',1),('Deprisa',1),('TCC',1),('Envia',1);
insert into sr_envios_providers (provider) values ('fedex'),('dhl'),('estafeta'),('paquetexpress'),('redpack');
insert into `99Minutos_deliveryType` (DeliveryType_code, description, serviceType_status) values ('sameDay','Same Day',1),('nextDay','Next Day',1),('CO2','CO2',1);
insert into codigo_dane (codigodane, nom_municipio, nom_poblado, nomb_departamento) values
 ('11001','BOGOTA, D.C.','BOGOTA, D.C.','BOGOTA, D.C.'),('05001','MEDELLIN','MEDELLIN','ANTIOQUIA'),('76001','CALI','CALI','VALLE DEL CAUCA'),('08001','BARRANQUILLA','BARRANQUILLA','ATLANTICO');
insert into m_statecode (state_2, state_name) values
 ('AG','Aguascalientes'),('BC','Baja California'),('BS','Baja California Sur'),('CM','Campeche'),('CS','Chiapas'),('CH','Chihuahua'),('DF','Ciudad de Mexico'),('CO','Coahuila'),
 ('CL','Colima'),('DG','Durango'),('MX','Estado de Mexico'),('GT','Guanajuato'),('GR','Guerrero'),('HG','Hidalgo'),('JA','Jalisco'),('MI','Michoacan'),('MO','Morelos'),
 ('NA','Nayarit'),('NL','Nuevo Leon'),('OA','Oaxaca'),('PU','Puebla'),('QT','Queretaro'),('QR','Quintana Roo'),('SL','San Luis Potosi'),('SI','Sinaloa'),('SO','Sonora'),
 ('TB','Tabasco'),('TM','Tamaulipas'),('TL','Tlaxcala'),('VE','Veracruz'),('YU','Yucatan'),('ZA','Zacatecas');

insert into merchant_action (action_form, action_name, action_order) values
 ('BitacoraFacturacionListo','-------',0),('BitacoraFacturacionListo','Fac.Cliente Final',1),('BitacoraFacturacionListo','Fac.Cliente Final/Sola',2),
 ('BitacoraFacturacionListo','Fac.Cliente Final/Automatica',3),('BitacoraFacturacionListo','Fac.Cliente Final/Automatica/VDC',4),('BitacoraFacturacionListo','Notas de Credito',5),
 ('BitacoraFacturacionListo','NC MASIVA',6),('BitacoraFacturacionListo','NC Parcial',7),('BitacoraFacturacionListo','Exportacion PDF',8),
 ('RefundList','-------',0),('RefundList','Adjuntar comprobante',1),('RefundList','Adjuntar comprobante/Masivo',2),('RefundList','Imprimir Comprobante',3),('RefundList','Ver comprobante',4),
 ('WarehouseDeliveryOrderListbyWarehouse','-------',0),('WarehouseDeliveryOrderListbyWarehouse','ImprimirGuia',1),('WarehouseDeliveryOrderListbyWarehouse','ReImprimeGuia',2),
 ('WarehouseDeliveryOrderListbyWarehouse','DescargarGuia',3),('WarehouseDeliveryOrderListbyWarehouse','EstatusPaqueteria',4),('WarehouseDeliveryOrderListbyWarehouse','Entregado',5),
 ('WarehouseDeliveryOrderListbyWarehouse','Embarcado',6),
 ('BitacoraVentasBalance','-------',0),('BitacoraVentasBalance','ActualizarInfoML',1),
 ('WarehouseDeliveryOrderList','-------',0),('WarehouseDeliveryOrderList','Surtido',1),('WarehouseDeliveryOrderList','Pendiente',2),('WarehouseDeliveryOrderList','Cancelar',3),
 ('WarehouseDeliveryOrderList','Enviado',4),('WarehouseDeliveryOrderList','Entregado',5),('WarehouseDeliveryOrderList','DescargarGuia',6),('WarehouseDeliveryOrderList','ActualizaEstatusMkp',7);

insert into m_configuration (name, value) values
 ('ENDPOINT_FEDEX_CARTAPORTE','http://127.0.0.1:8765/fedex/cartaporte/v1/shipments'),
 ('ENDPOINT_ENVIAME_QUOTE-COLOMBIA','http://127.0.0.1:8765/enviame/api/s2/v2/companies/1/prices'),('ENDPOINT_FEDEX_RATE','http://127.0.0.1:8765/fedex/rate/v1/rates/quotes'),
 ('ENDPOINT_FEDEX_TRACKING','http://127.0.0.1:8765/fedex/track/v1/trackingnumbers/'),('ENDPOINT_FEDEX_POSTALCODE','http://127.0.0.1:8765/fedex/country/v1/postal/'),
 ('ENDPOINT_ESTAFETA_LABEL','http://127.0.0.1:8765/estafeta/label'),('ENDPOINT_ESTAFETA_TRACKING','http://127.0.0.1:8765/estafeta/tracking'),
 ('ENDPOINT_SRENVIOS_QUOTE','http://127.0.0.1:8765/srenvios/v1/quotations'),('ENDPOINT_SRENVIOS_TRACKING','http://127.0.0.1:8765/srenvios/v1/tracking'),
 ('ENDPOINT_LINIO_API','http://127.0.0.1:8765/linio/'),('LINIO_API_KEY','test-linio-key'),('ENDPOINT_CLARO_API','http://127.0.0.1:8765/claro/'),('CLARO_API_KEY','test-claro-key'),
 ('ENDPOINT_WALMART_API','http://127.0.0.1:8765/walmart/'),('WALMART_API_KEY','test-walmart-key'),('ENDPOINT_ELEKTRA_API','http://127.0.0.1:8765/elektra/'),('ELEKTRA_API_KEY','test-elektra-key'),
 ('ENDPOINT_PEGASO','http://127.0.0.1:8765/pegaso/ws'),
 ('CLIENT-SECRET-REDPACK','test-redpack-client-secret'),('CLIENT_ID_REDPACK','test-redpack-client-id'),('USER-REDPACK','test-redpack-user'),('PASSWORD-REDPACK','test-redpack-password'),
 ('RedPack_Cliente','MXN'),('RedPack_ID','1'),('RedPack_PIN','test-redpack-pin'),
 ('DIAS_VALIDACIONES_EMPAQUE','30'),('VALIDA_ESTATUS_EMBARQUE','1'),('VALIDA_ESTATUS_EMBARQUE_MULTIGUIA','1'),
 ('ENDPOINT_99MINUTOS','http://127.0.0.1:8765/99minutos/api/v1/'),('ENDPOINT_99MINUTOS_APIKEY','test-99minutos-apikey'),
 ('ENDPOINT_99MINUTOS_CARTA_PORTE','http://127.0.0.1:8765/99minutos/api/v3/'),
 ('ENDPOINT_ENVIAME-SELLER-COLOMBIA','http://127.0.0.1:8765/enviame/api/s2/v2/companies/1/deliveries'),('ENPOINT _ENVIAME_APIKEY-COLOMBIA','test-enviame-apikey'),
 ('ENPOINT_ENIAMELABELS-COLOMBIA','http://127.0.0.1:8765/enviame/api/s2/v2/companies/1/labels'),
 ('ENDPOINT_FEDEXURLLABEL','http://127.0.0.1:8765/fedex/ship/v1/shipments'),
 ('ENDPOINT_HANDULABEL','http://127.0.0.1:8765/handu/api/guias'),('ENDPOINT_HANDU_NAL_LABEL','http://127.0.0.1:8765/handu/api/guias/nacional'),
 ('ENDPOINT_HANDU_USER','test-handu-user'),('ENDPOINT_HANDU_PASS','test-handu-pass'),
 ('ENDPOINT_IXVARIOAUTOFACTURA','http://127.0.0.1:8765/autofactura/ixvario'),('ENDPOINT_MERCADOTAUTOFACTURA','http://127.0.0.1:8765/autofactura/mercadot'),
 ('ENDPOINT_MERCADOTPRINTACCOUNTINGINVOICEFORM','http://127.0.0.1:8765/mercadot/print/accountinginvoice?'),
 ('ENDPOINT_MERCADOTPRINTPURCHASEORDER','http://127.0.0.1:8765/mercadot/print/purchaseorder?'),
 ('ENDPOINT_LISTO_API_URL_PROD','http://127.0.0.1:8765/listo/api/'),('ENDPOINT_LISTO_API_URL_DES','http://127.0.0.1:8765/listo/api/'),
 ('ENDPOINT_LISTO_TOKEN_PROD','test-listo-token'),('ENDPOINT_LISTO_TOKEN_DES','test-listo-token'),
 ('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD','1'),('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_DES','1'),
 ('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD','30001000000400002434'),('ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_DES','30001000000400002434'),
 ('ENDPOINT_LISTO_RFC_ID_PROD','1'),('ENDPOINT_LISTO_RFC_ID_DES','1'),
 ('ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD','dGVzdC1jZXJ0aWZpY2F0ZQ=='),('ENDPOINT_LISTO_CERTIFICADO_BASE64_DES','dGVzdC1jZXJ0aWZpY2F0ZQ=='),
 ('ENDPOINT_LOGYSTO_OV_COLOMBIA_PRODUCCION','http://127.0.0.1:8765/logysto/api/v1/orders'),('ENDPOINT_LOGYSTO_OV_COLOMBIA_TOKEN_PRODUCCION','test-logysto-token'),
 ('ENDPOINT_LOGYSTO_OV_COLOMBIA_APIKEY_PRODUCCION','test-logysto-apikey'),
 ('ENDPOINT_SKYDROPLABEL','http://127.0.0.1:8765/skydropx/api/v1/labels'),('ENDPOINT_iENVIOSQUOTE','http://127.0.0.1:8765/ienvios/api/cotizacion'),
 ('ENDPOINT_ONESTMIKELS','http://127.0.0.1:8765/mikels/onest/ws'),('ENPOINT_MIKELS_PROD','http://127.0.0.1:8765/mikels/api/delivery'),('MIKELS_KEY-PROD','test-mikels-key'),
 ('MCO_ACCESS_TOKEN_COML','test-meli-token'),('MCO_EXPIRES_IN_COML','21600'),('MCO_REFRSH_TOKEN_COML','test-meli-refresh'),
 ('ENDPOINT_MELI_API','http://127.0.0.1:8765/meli/'),
 ('ML_MSG_ASSIGNED_PAID_1','Hola, tu pedido #numPaquete ya fue enviado con #paquetera, guia #guia.'),
 ('ML_MSG_ASSIGNED_PAID_2','Gracias por tu compra. Puedes rastrear la guia #guia en el sitio de #paquetera.'),
 ('LABEL_PRINT_ML_FEDEX','0'),('LABEL_PRINT_ML_MelDistribucion','0'),('PRINT_RANGE_MELI','1'),
 ('SIIGO_TOKE_FACTURA','test-siigo-token'),('SIIGO_USERNAME','api@tienda.example'),('SIIGO_ACCESS_KEY','siigo-access-key'),('SIIGO_PARTNER_ID','test-partner'),
 ('ENDPOINT_SIIGO_FACTURA','http://127.0.0.1:8765/siigo/v1/invoices'),('ENDPOINT_SIIGO_NOTACREDITO','http://127.0.0.1:8765/siigo/v1/credit-notes'),
 ('ENDPOINT_SIIGO_PDF','http://127.0.0.1:8765/siigo/v1/invoices/id/pdf'),('ENDPOINT_SIIGO_AUTH','http://127.0.0.1:8765/siigo/auth'),
 ('version1.0.0.0','Version 1.0.0.0: primera version para MariaDB.'),
 ('SMTP_HOST','127.0.0.1'),('SMTP_PORT','2525'),('SMTP_FROM','compras@merchant.local');

-- read by row position: 0 orders, 1 shipment, 2 return (mdlMeli.cs)
insert into m_configuration_apis (id, nombreEndpoint, url, header_key, header_values, body_template) values
 (1,'ENDPOINT_GETORDERS_MELI','http://127.0.0.1:8765/meli/orders/#Reference',null,null,null),
 (2,'ENDPOINT_GETSHIPMENT_MELI','http://127.0.0.1:8765/meli/shipments/#Tracking',null,null,null),
 (3,'ENDPOINT_GETRETURN_MELI','http://127.0.0.1:8765/meli/post-purchase/v2/claims/#claimId/returns',null,null,null),
 (4,'ENDPOINT_RASTREO_TRACKING_DP','http://127.0.0.1:8765/deprisa/tracking/#tracking','Content-Type|Authorization','application/json|test-deprisa-key',null),
 (5,'ENDPOINT_MESSAGE_ML','http://127.0.0.1:8765/meli/messages/packs/#packId/sellers/#userId?tag=post_sale',null,null,
  '{"from":{"user_id":"#userId"},"to":{"user_id":"#receiverId"},"text":"#message"}');

insert into customer_credentials (customer, title, value) values
 ('MERCADOLIBRE','UrlMessage','http://127.0.0.1:8765/meli/messages/packs/#packId/sellers/#userId?tag=post_sale'),
 ('MERCADOLIBRE','UserId','123456789'),('MERCADOLIBRE','ApiToken','test-meli-token');
insert into purchase_order_cancel_type (cancel_type_id, cancel_type_name) values (1,'Proveedor sin existencia'),(2,'Error de captura'),(3,'Precio incorrecto'),(4,'Cancelado por el cliente'),(5,'Otro');
