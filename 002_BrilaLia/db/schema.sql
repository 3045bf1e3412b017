-- merchantu: tables and views as the program's SQL names them (VB 002_BrilaLia/src, C# 001_MerchantBLLWinForm/src).
-- Table names keep the code's spelling and case (lower_case_table_names is not set).

-- catalogues
create table accounts_payable_status (accounts_payable_status_id int auto_increment primary key, accounts_payable_status_name varchar(100));
create table bank_name (bank_id int auto_increment primary key, bank_name varchar(150));
create table Bank_Name_COL (BANK_ID int auto_increment primary key, bank_name varchar(150));
create table brands (official_store_id int auto_increment primary key, name varchar(150));
create table carrier (carrier_id int auto_increment primary key, carrier_name varchar(100), active tinyint default 1);
create table CAT_MOTIVO_NOTACREDITO (ID_TIPO int auto_increment primary key, VCHDES_RECHAZO varchar(255));
create table category (c_ClaveProdServ varchar(8) primary key, Descripcion varchar(255));
create table channel (channel_id int auto_increment primary key, channel_name varchar(100));
create table codigo_dane (codigodane varchar(10) primary key, nom_municipio varchar(100), nom_poblado varchar(150), nomb_departamento varchar(100));
create table comment_type (comment_type_id int auto_increment primary key, comment_type varchar(100));
create table company (company_id int auto_increment primary key, company_name varchar(150));
create table credit_note_type (credit_note_type_id int auto_increment primary key, description varchar(150));
create table enviame_providers (provider varchar(100) primary key, status tinyint default 1);
create table invoice_status (status_id int auto_increment primary key, status_name varchar(100));
create table location_type (location_type_id int auto_increment primary key, location_type_name varchar(100));
create table move_reason (reason_id int auto_increment primary key, reason_description varchar(150));
create table move_type (move_type_id int auto_increment primary key, move_type_name varchar(100));
create table operator (operador_id int auto_increment primary key, fullname varchar(150), active tinyint default 1);
create table payment_form (payment_form_id int auto_increment primary key, payment_form_name varchar(100));
create table payment_method (payment_method_id int auto_increment primary key, description varchar(100));
create table paynote_status (status_id int auto_increment primary key, status_name varchar(100));
create table product_mkp_status (id int auto_increment primary key, mkp varchar(20), status_name varchar(100));
create table product_type (product_type_id int auto_increment primary key, product_type_name varchar(100));
create table purchase_order_status (purchase_order_status_id int auto_increment primary key, status_name varchar(100));
create table purchase_order_substatus (purchase_order_substatus_id int auto_increment primary key, substatus_name varchar(100));
create table purchase_payment_status (purchase_payment_status_id int auto_increment primary key, purchase_payment_status_name varchar(100));
create table purchase_type (id_purchase_type int auto_increment primary key, purchase_type_name varchar(100));
create table refund_status (refund_status_id int auto_increment primary key, refund_status_name varchar(100));
create table return_merchandise_state (id int auto_increment primary key, merchandise_state_name varchar(100));
create table return_reason (id int auto_increment primary key, reason_name varchar(150));
create table return_status (id int auto_increment primary key, return_status_name varchar(100));
create table reception_status (status_id int auto_increment primary key, status_name varchar(100));
create table sale_mediation_status (mediaton_status varchar(100) primary key);
create table sale_mkp_status (status_name varchar(100) primary key);
create table sale_order_payment_list (payment_id int auto_increment primary key, payment_name varchar(100));
create table sale_order_status (sale_order_status_id int auto_increment primary key, status_name varchar(100));
create table sale_order_type (sale_order_type_id int auto_increment primary key, order_sale_name varchar(100));
create table supplier_type (supplier_type_id int auto_increment primary key, supplier_type_name varchar(100));
create table transfer_status (status_id int auto_increment primary key, status_name varchar(100));
create table transfer_substatus (substatus_id int auto_increment primary key, subsatatus_name varchar(100));
create table warehouse_type (warehouse_type_id int auto_increment primary key, warehouse_type_name varchar(100));
create table m_statecode (state_2 varchar(5) primary key, state_name varchar(100));
create table sr_envios_providers (provider varchar(100) primary key);
create table `99Minutos_deliveryType` (DeliveryType_code varchar(50) primary key, description varchar(150), serviceType_status tinyint default 1);
create table merchant_action (id int auto_increment primary key, action_form varchar(100), action_name varchar(100), action_order int default 0, action_active tinyint default 1);
create table merchant_filter_customer_id (customer_id int primary key);
create table zipcode_state (zipcode varchar(10) primary key, state varchar(50));
create table zipcode_coverage (zipcode varchar(10), carrier_id int, primary key (zipcode, carrier_id));

-- settings
create table m_configuration (name varchar(150) primary key, value text, date_upd datetime default current_timestamp);
create table customer_credentials (id int auto_increment primary key, customer varchar(50), title varchar(100), value text);
create table m_configuration_apis (id int auto_increment primary key, nombreEndpoint varchar(150), url varchar(500), header_key varchar(500), header_values text, body_template text, unique key (nombreEndpoint));

-- people, places, products
create table `user` (user_id int auto_increment primary key, user_name varchar(100), user_fullname varchar(150), email varchar(150), password varchar(255),
  alpha_level tinyint default 0, active tinyint default 1, low_price decimal(18,4) default 0, warehouse_id int default 1, printer1 varchar(255),
  sales_reinvoicing tinyint default 0, warehouse_returns tinyint default 0, warehouse_changestock tinyint default 0, warehouse_inventario tinyint default 0,
  warehouse_manualadjust tinyint default 0, product_edit tinyint default 0, product_publication_actions tinyint default 0,
  date_created datetime default current_timestamp, unique key (email));
create table customer (customer_id int auto_increment primary key, customer_name varchar(150), customer_taxid varchar(50), customer_phone varchar(50),
  customer_address1 varchar(255), customer_address2 varchar(255), customer_address3 varchar(255), grouptype int default 1, enable tinyint default 1);
create table supplier (supplier_id int auto_increment primary key, supplier_name varchar(150), name varchar(150), supplier_fiscal_name varchar(255), fiscalname varchar(255),
  supplier_tax_id varchar(50), supplier_type_id int, type varchar(50), supplier_category varchar(100), zone varchar(100), supplier_phone varchar(50),
  supplier_address1 varchar(255), supplier_address2 varchar(255), supplier_address3 varchar(255), supplier_zipcode varchar(10),
  contact_name varchar(150), contact_email varchar(150), contact_phone varchar(50), contact_phone_2 varchar(50), discount decimal(18,4) default 0,
  interval_payday int default 0, active tinyint default 1, date_created datetime default current_timestamp);
-- SupplierForm writes name/fiscalname, the other screens read supplier_name/supplier_fiscal_name: one name serves both
create trigger supplier_names before insert on supplier for each row set new.supplier_name = ifnull(new.supplier_name, new.name), new.name = ifnull(new.name, new.supplier_name),
  new.supplier_fiscal_name = ifnull(new.supplier_fiscal_name, new.fiscalname), new.fiscalname = ifnull(new.fiscalname, new.supplier_fiscal_name);
create table warehouse (warehouse_id int auto_increment primary key, warehouse_name varchar(150), reference varchar(100), warehouse_type_id int default 1, active tinyint default 1,
  company varchar(150), contact_name varchar(150), contact_email varchar(150), contact_phone varchar(50), address_1 varchar(255), address_2 varchar(255),
  city varchar(100), state varchar(100), statecode varchar(10), zipcode varchar(10), country varchar(50), comments_reference varchar(255));
create table location (location_id int auto_increment primary key, location_name varchar(150), barcode varchar(100), warehouse_id int, location_type_id int default 1,
  pasillo varchar(50), x varchar(20), y int, z varchar(20), is_return tinyint default 0, is_scrap tinyint default 0, active tinyint default 1,
  date_created datetime default current_timestamp, key (warehouse_id));
create table product (product_id int auto_increment primary key, product_name varchar(255), free_column varchar(255), reference varchar(100), seller_sku varchar(100), partnumber varchar(100),
  codebar varchar(100), upc varchar(100), class varchar(50), code_siigo varchar(50), supplier_id int, brand_id int, category_id varchar(8), product_type_id int default 1,
  combination_id int, cost_tax_exc decimal(18,4) default 0, cost_tax_inc decimal(18,4) default 0, full_cost_tax_exc decimal(18,4) default 0, full_cost_tax_inc decimal(18,4) default 0,
  product_real_cost decimal(18,4) default 0, default_price decimal(18,4) default 0, discount decimal(18,4) default 0, min_stock int default 0,
  weight decimal(18,4) default 0, v_weight decimal(18,4) default 0, height decimal(18,4) default 0, length decimal(18,4) default 0, width decimal(18,4) default 0,
  package_quantity int default 1, box_quantity int default 0, box_weight decimal(18,4) default 0, box_height decimal(18,4) default 0, box_length decimal(18,4) default 0,
  box_width decimal(18,4) default 0, avoid_packing_count tinyint default 0, is_kit tinyint default 0, active tinyint default 1, user_id int,
  date_add datetime default current_timestamp, date_upd datetime default current_timestamp on update current_timestamp, key (seller_sku), key (supplier_id));
create table product_avg_cost (id int auto_increment primary key, product_id int, avg_cost decimal(18,4), quantity int, unit_cost decimal(18,4), stock_before int,
  date_created datetime default current_timestamp, key (product_id, date_created));
create table product_kit (kit_id int auto_increment primary key, product_id int, kit_product_id int, quantity int default 1, user_id int, date_created datetime default current_timestamp, key (product_id));
create table product_location (product_id int, location_id int, quantity int default 0, date_creation datetime default current_timestamp,
  date_updated datetime default current_timestamp on update current_timestamp, primary key (product_id, location_id));
create table product_cpp (id int auto_increment primary key, product_id int, purchase_order_id int, purchase_order_detail_id int, quantity_rec int,
  inv_inicial int, inv_final int, cost_before decimal(18,4), unit_cost decimal(18,4), cpp decimal(18,4), date_created datetime default current_timestamp, key (product_id));
create table product_pricing (id int auto_increment primary key, product_id int, cost decimal(18,4), user_id int, date_created datetime default current_timestamp);
create table product_to_publication (id int auto_increment primary key, product_id int, channel_id int, reference1 varchar(150), reference2 varchar(150), user_id int, date_created datetime default current_timestamp);
create table product_change_log (id int auto_increment primary key, product_id int, data text, response text, source varchar(100), user_id int, date_created datetime default current_timestamp);

-- inventory counts
create table inventories (inventoryId int auto_increment primary key, name varchar(150), warehouse_id int, active tinyint default 1);
create table inventories_teams (teamId int auto_increment primary key, name varchar(150), active tinyint default 1);
create table inventories_warehouse_zone (warehouse_id int, ZoneId int, Zone_name varchar(100), active tinyint default 1, primary key (warehouse_id, ZoneId));
create table inventories_locations_sydarex (inventoriers_locations_Id int auto_increment primary key, warehouse_id int, ZoneId int, location varchar(100), pasillo varchar(50), estatus tinyint default 1);
create table inventories_locations_almex (inventoriers_locations_Id int auto_increment primary key, warehouse_id int, LOCATION varchar(100), PASILLO varchar(50), Y int, OrderID int);
create table inventories_capture_header (Capture_ID int auto_increment primary key, warehouse_id int, inventoryId int, ZoneId int, teamId int, counted_id int, folio varchar(50),
  conteo int, comentario varchar(255), pasillo varchar(50), user_id int, date_created datetime default current_timestamp);
create table inventories_capture_detail (Capture_detail_ID int auto_increment primary key, Capture_ID int, inventories_location_id int, product_id int, total int default 0,
  user_id int, date_created datetime default current_timestamp, key (Capture_ID));

-- purchases and accounting
create table purchase_order_header (purchase_order_id int auto_increment primary key, company_id int, supplier_id int, reference varchar(150), comments text,
  purchase_type_id int default 1, purchase_order_status_id int default 1, purchase_order_substatus_id int, payment_status_id int default 1, payment_form varchar(50),
  total_tax_inc decimal(18,4) default 0, total_tax_exc decimal(18,4) default 0, appointment_date datetime, appointment_contact varchar(150), operator_id int,
  cancel_reason varchar(255), cancel_type varchar(50), canceled_by int, completed_date datetime, zoho_container_id varchar(100), user_id int,
  date_add datetime default current_timestamp, key (supplier_id));
create table purchase_order_detail (purchase_order_detail_id int auto_increment primary key, purchase_order_id int, product_id int, quantity int default 0, quantity_rec int,
  unit_cost_tax_exc decimal(18,4) default 0, unit_cost_tax_inc decimal(18,4) default 0, discount decimal(18,4) default 0, purchase_order_status_id int default 1,
  purchase_type int default 1, linio_order_number varchar(100), combination varchar(150), invoice_nbr varchar(100), invoice_amount decimal(18,4), paynote_id int,
  reception_date datetime, user_id int, date_add datetime default current_timestamp, key (purchase_order_id), key (product_id), key (invoice_nbr));
create table invoice (invoice_id int auto_increment primary key, invoice_nbr varchar(100), supplier_id int, invoice_amount decimal(18,4), discount_dpp decimal(18,4) default 0,
  invoice_status_id int default 1, date_reception datetime, date_limit date, date_created datetime default current_timestamp, key (invoice_nbr));
create table credit_note (id int auto_increment primary key, invoice_credit_note varchar(100), supplier_id int, credit_note_type_id int, amount decimal(18,4), comments text,
  status_credit_note int default 1, date_created datetime default current_timestamp, date_created_real datetime default current_timestamp);
create table document_base64 (id int auto_increment primary key, source_id int, document_type int, ext_type int, document_base64 longtext, date_created datetime default current_timestamp, key (source_id));
create table advance_supplier (advance_supplier_id int auto_increment primary key, supplier_id int, amount decimal(18,4), date_payed datetime, user_id int, date_created datetime default current_timestamp);
create table paynote (paynote_id int auto_increment primary key, paynote_status_id int default 1, total_amount decimal(18,4) default 0, user_id int, comments text, date_created datetime default current_timestamp);
create table paynote_invoice (id int auto_increment primary key, paynote_id int, invoice_id int, document_type int default 1, key (paynote_id));
create table paynote_payment (id int auto_increment primary key, paynote_id int, supplier_id int, advance_supplier_id int, payment_method_id int, bank_id int, amount decimal(18,4),
  reference varchar(150), comments text, user_id int, date_created datetime default current_timestamp);
create table paynote_header (paynote_id int auto_increment primary key, supplier_id int, status_id int default 1, extended_cost_tax_exc decimal(18,4) default 0, comments text,
  invoice_nbr varchar(100), invoice_date date, invoice_pdf longtext, invoice_xml longtext, user_id int, date_created datetime default current_timestamp);
create table paynote_detail (line_id int auto_increment primary key, paynote_id int, purchase_order_detail_id int, quantity int default 0, cost_tax_exc decimal(18,4) default 0,
  discount decimal(18,4) default 0, extended_cost_tax_exc decimal(18,4) default 0, user_id int, date_created datetime default current_timestamp, key (paynote_id));
create table accounts_payable (ap_id int auto_increment primary key, invoice_nbr varchar(100), invoice_date datetime, pdf_file longtext, xml_file longtext,
  extended_cost_tax_exc decimal(18,4) default 0, paynote_id int, supplier_id int, current_status_id int default 1, source varchar(10), source_id int, user_id int, date_created datetime default current_timestamp);
create table accounts_payable_payment (id int auto_increment primary key, ap_id int, amount decimal(18,4), payment_form_id int, reference varchar(150), status_id int default 1,
  invoice_nbr varchar(100), bank_name varchar(150), comments text, user_id int, date_created datetime default current_timestamp);
create table pcg_request (id int auto_increment primary key, purchase_order_id varchar(50), sale_order_id varchar(50), request_str longtext, response_str longtext, source varchar(50), date_created datetime default current_timestamp);

-- sales
create table sale_order_header (sale_order_id int auto_increment primary key, reference_order_number varchar(100), ml_order_number varchar(100), linio_order_number varchar(100),
  pack_id varchar(50), customer_id int, channel_id int, sale_order_type_id int default 1, sale_order_status_id int default 1, payment_id int, user_id int,
  warehouse_id int, location_id int, location_id_kit int, carrier_id int, shipment_provider varchar(100), tracking_number varchar(100), tracking_number_exception varchar(100) default '',
  multiguia_flag int default 0, status_create_shipping_label tinyint default 0, carrier_shipping_status varchar(100), carrier_date_tracking datetime,
  shipping_status varchar(100), shipping_substatus varchar(100), shipping_type varchar(100) default '', shipping_id_number varchar(100), shipping_cost decimal(18,4) default 0,
  shipping_recipient varchar(255), shipping_phone varchar(50), shipping_address1 varchar(255), shipping_address2 varchar(255), shipping_neighborhood varchar(150),
  shipping_municipality varchar(150), shipping_city varchar(150), shipping_state varchar(100), shippinig_statecode varchar(10), shipping_zipcode varchar(10),
  mediation_status varchar(100) default '', count_items int default 1, total_price_tax_inc decimal(18,4) default 0, total_cost_tax_inc decimal(18,4) default 0,
  comments text, canceled_comments text, product_id int, quantity int, transfer_id int, date_add datetime default current_timestamp,
  key (reference_order_number), key (tracking_number), key (customer_id), key (date_add));
create table sale_order_detail (sale_order_detail_id int auto_increment primary key, sale_order_id int, product_id int, item_id varchar(100), combination varchar(150),
  quantity int default 1, quantity_shipped int default 0, unit_price_tax_exc decimal(18,4) default 0, unit_price_tax_inc decimal(18,4) default 0,
  unit_cost_tax_exc decimal(18,4) default 0, unit_cost_tax_inc decimal(18,4) default 0, product_avg_cost decimal(18,4) default 0, shipping_amount decimal(18,4) default 0,
  sale_order_status_id int default 1, flag int, user_id int, date_add datetime default current_timestamp, key (sale_order_id), key (product_id));
create table sale_order_tracking (id int auto_increment primary key, sale_order_id int, sale_order_detail_id int, sale_order_status_id int, user_id int, comments varchar(255), date_created datetime default current_timestamp, key (sale_order_id));
create table sale_order_tracking_history (id int auto_increment primary key, sale_order_id int, tracking_number varchar(100), carrier_name varchar(100), status_name varchar(150),
  date_tracking datetime, date_created datetime default current_timestamp, key (tracking_number));
create table sale_order_tracking_Log (id int auto_increment primary key, sale_order_id int, Customer_id int, id_type_comment int, tracking_number varchar(100), carrier_name varchar(100),
  status_name varchar(150), comments text, user_id int, date_created datetime default current_timestamp);
create table sale_order_tracking_number (id int auto_increment primary key, sale_order_id int, tracking_number varchar(100), tracking_base64 longtext, date_created datetime default current_timestamp, key (sale_order_id));
create table sale_order_comments (id int auto_increment primary key, sale_order_id int, comments text, user_id int, date_created datetime default current_timestamp, key (sale_order_id));
create table sale_order_alert (id int auto_increment primary key, sale_order_id int, tracking_number varchar(100), alert tinyint default 1, alert_reason varchar(255),
  date_found datetime, user_id_found int, date_created datetime default current_timestamp);
create table sale_order_statement (sale_order_id int primary key, charges decimal(18,4) default 0, comission decimal(18,4) default 0, shipping_charge decimal(18,4) default 0,
  others decimal(18,4) default 0, balance decimal(18,4) default 0);
create table sale_order_pays (id int auto_increment primary key, sale_order_id int, payment_id int, mount decimal(18,4), user_id int, date_add datetime default current_timestamp, key (sale_order_id));
create table sale_order_refunds (sale_order_refund_id int auto_increment primary key, sale_order_id int, payment_id int, refund_status_id int default 6, bank_id int,
  CantidadDevolver int, Total decimal(18,4), TipoDevolucion char(1), TipoCuenta varchar(50), CLABE varchar(50), Factura varchar(100), NombreCliente varchar(255), NotCiente varchar(255),
  vchCelular varchar(50), Observacion text, Comprobante longblob, FechaSolicitudDevolucion datetime, FechaEntradaAlmacen datetime, user_created int,
  date_created datetime default current_timestamp, key (sale_order_id));
create table sale_order_warranty (id int auto_increment primary key, sale_order_id int, tracking_number varchar(100), user_id int, date_created datetime default current_timestamp);
create table sale_order_mediation_customer_service (id int auto_increment primary key, sale_order_id int, reference_order_number varchar(100), status_cs varchar(100), area_cs varchar(100),
  real_reason varchar(255), user_id int, date_created datetime default current_timestamp);
create table sale_order_folio (sale_order_folio_id int auto_increment primary key, carrier_id int, folio bigint, estatus tinyint default 1, user_id int, date_modified datetime, comentarios text);
create table sale_order_folio_listo (id int auto_increment primary key, serie varchar(20), folio int, id_customer int, invoice_type_id int, estatus tinyint default 1,
  date_created datetime default current_timestamp, unique key (serie, folio, id_customer, invoice_type_id));
create table sale_order_billing_info (sale_order_id int primary key, person_company varchar(20), doc_type int, doc_number varchar(50), first_name varchar(150),
  last_name varchar(150), business_name varchar(255), email varchar(150), address_line varchar(255), city varchar(100), city_code varchar(10), state_code varchar(5), country varchar(5));
create table m_status_finanzas (sale_order_id int primary key, status_finazas varchar(100));
create table shipping_label_info (id int auto_increment primary key, sale_order_id int, tracking_number varchar(100), carrier_name varchar(100), service_type varchar(100),
  shipment_cost decimal(18,4) default 0, shipment_type int default 1, user_id int, date_created datetime default current_timestamp, key (sale_order_id), key (tracking_number));
create table m_order_shipping (id int auto_increment primary key, sale_order_id int, sale_order_detail_id int, product_id int, tracking_number varchar(100), carrier_name varchar(100),
  warehouse_id int, batch varchar(50), user_id int, date_created datetime default current_timestamp, key (sale_order_id), key (tracking_number));
create table picking_list (id int auto_increment primary key, batch varchar(50), sale_order_id int, warehouse_id int, carrier_name varchar(100), adittional_batch varchar(50),
  user_id int, date_created datetime default current_timestamp, key (batch), key (sale_order_id));
create table shipment_manifest (id int auto_increment primary key, batch varchar(50), sale_order_id int, tracking_number varchar(100), carrier_id int, warehouse_id int,
  user_id int, date_created datetime default current_timestamp, date_printed datetime, date_sync datetime, key (batch), key (tracking_number));
create table shipment_manifest_bitacora (id int, batch varchar(50), sale_order_id int, tracking_number varchar(100), carrier_id int, warehouse_id int,
  user_id int, date_created datetime, date_printed datetime, date_sync datetime, deleted_by int, date_deleted datetime, reason varchar(255));

-- invoicing (Mexico: Listo / Autofactura; Colombia: Siigo)
create table autofactura_request (id int auto_increment primary key, sale_order_id int, reference_order_number varchar(100), request_str longtext, response_str longtext,
  response_id tinyint default 0, source varchar(20), date_created datetime default current_timestamp, key (sale_order_id));
create table listo_request (id int auto_increment primary key, sale_order_id int, reference_order_number varchar(100), serie varchar(20), folio varchar(20), UUID varchar(36),
  invoice_id varchar(100), invoice_invoice_id varchar(100), invoice_cfdi_payment_receipt_id varchar(100), invoice_withholding_id varchar(100), invoice_client_name varchar(255),
  invoice_currency varchar(10), invoice_subtotal decimal(18,4), invoice_iva decimal(18,4), invoice_total decimal(18,4), invoice_pdf_filename varchar(255), invoice_pdf_url varchar(500),
  invoice_xml_filename varchar(255), invoice_xml_url varchar(500), request longtext, response longtext, status tinyint default 1, user_id int,
  date_created datetime default current_timestamp, key (sale_order_id));
create table tbl_Siigo_Request (row_id int auto_increment primary key, sale_order_id int, reference_order_number varchar(64), Id varchar(100), document_id int, document_prefix varchar(20),
  document_number varchar(50), document_name varchar(100), document_date varchar(30), customer_id int, customer_identification varchar(50), customer_branch_office int, seller_id int,
  total decimal(18,4), balance decimal(18,4), Invoce_Cufe varchar(255), invoce_number varchar(100), Razon varchar(100), item_document_id varchar(100), item_code varchar(100),
  item_quantity decimal(18,4), item_price decimal(18,4), item_description varchar(500), item_taxez_id int, item_total decimal(18,4), payments_id int, Payments_name varchar(100),
  Payments_value decimal(18,4), status int, public_url varchar(500), Tipo_Documento int, date_created datetime default current_timestamp, key (sale_order_id));

-- returns
create table `return` (id_return int auto_increment primary key, sale_order_id int, product_id int, seller_sku varchar(100), reference_order_number varchar(100), warehouse_id int,
  location_id int, tracking_number varchar(100), carrier_id int, channel_id int, current_status int default 1, reason_id int, merchandise_state_id int, source varchar(50),
  quantity int default 1, comments text, user_id int, processing_by int, date_processing datetime, date_created datetime default current_timestamp,
  key (reference_order_number), key (tracking_number));
create table return_header (id_return int auto_increment primary key, sale_order_id int, status_id int default 1, return_reason_id int, tracking_number varchar(100), user_id int,
  date_created datetime default current_timestamp, key (sale_order_id));
create table return_detail (id int auto_increment primary key, id_return int, product_id int, quantity int default 1, key (id_return));
create table return_comments (id int auto_increment primary key, id_return int, text text, user_id int, date_created datetime default current_timestamp);
create table return_manifest (id int auto_increment primary key, batch varchar(50), trackingnumber_return varchar(100), carrier_id int, warehouse_id int, id_return int,
  user_id int, date_created datetime default current_timestamp, date_sync datetime, key (batch), key (trackingnumber_return));
create table return_package_reception (id int auto_increment primary key, tracking_number varchar(100), carrier_name varchar(100), batch varchar(50), reception_status int default 1,
  user_id int, date_created datetime default current_timestamp, key (tracking_number));

-- stock
create table stock_move (id int auto_increment primary key, product_id int, source varchar(100), source_location_id int, destination_location_id int, quantity int default 0,
  move_type_id int, status_id int default 1, comments text, inv_inicial int, inv_final int, inv_global int, balance int,
  cpp1 decimal(18,4), cpp2 decimal(18,4), cpp3 decimal(18,4), c1 decimal(18,4), c2 decimal(18,4), c3 decimal(18,4), user_id int,
  date_created datetime default current_timestamp, key (product_id), key (source));
create table stock_move_bitacora (id int, product_id int, source varchar(100), source_location_id int, destination_location_id int, quantity int,
  move_type_id int, status_id int, comments text, inv_inicial int, inv_final int, inv_global int, balance int,
  cpp1 decimal(18,4), cpp2 decimal(18,4), cpp3 decimal(18,4), c1 decimal(18,4), c2 decimal(18,4), c3 decimal(18,4), user_id int, date_created datetime,
  deleted_by int, date_deleted datetime, comments_deleted varchar(255), action_id int);
create table stock_update_csv (id int auto_increment primary key, batch_name varchar(100), file_name varchar(255), product_id int, location_id int, quantity int, user_id int,
  date_creation datetime default current_timestamp);
create table transfer_header (transfer_id int auto_increment primary key, reference varchar(150), source_location_id int, destination_location_id int, status_id int default 1,
  substatus_id int, comments text, user_id int, date_created datetime default current_timestamp);
create table transfer_detail (id int auto_increment primary key, transfer_id int, product_id int, quantity int default 0, key (transfer_id));

-- marketplace data
create table m_meliorder (meli_oid varchar(50) primary key, buyer_id bigint, pack_id varchar(50), status varchar(50), date_created datetime default current_timestamp);
create table m_meliorderitem (id int auto_increment primary key, meli_oid varchar(50), item_id varchar(50), seller_custom_field varchar(100), quantity int, unit_price decimal(18,4), key (meli_oid));
create table m_meliitems (item_id varchar(50) primary key, seller_custom_field varchar(100), title varchar(255), category_id varchar(50), listing_type_id varchar(50),
  price decimal(18,4), base_price decimal(18,4), sold_quantity int, status varchar(50), permalink varchar(500), shipping_logistic_type varchar(50), shipping_cost_discount decimal(18,4));
create table m_meliitems_variations (id int auto_increment primary key, account varchar(50), official_store varchar(100), item_id varchar(50), variation_id varchar(50),
  attribute1 varchar(150), attribute2 varchar(150), available_quantity int, sold_quantity int, seller_custom_field varchar(100), price decimal(18,4), sale_price decimal(18,4),
  shipping_cost decimal(18,4), last_updated datetime, date_created datetime);
create table m_amazonitem (id int auto_increment primary key, SKU_del_vendedor varchar(100), ASIN_1 varchar(50), Titulo_del_producto varchar(255), Precio decimal(18,4), Sale_Price decimal(18,4), `listing-id` varchar(50));
create table m_linioitems (id int auto_increment primary key, Seller_Sku varchar(100), Name varchar(255), Price decimal(18,4), Sale_Price decimal(18,4), Status varchar(50));
create table m_walmartitems (id int auto_increment primary key, SKU_de_oferta varchar(100), Producto varchar(255), SKU_de_producto varchar(100), Precio decimal(18,4), Categoria_Label varchar(150), Activado varchar(20));
create table m_melimediations (id int auto_increment primary key, meli_oid varchar(50), reason_claim_opened varchar(255), reason_detail text, tags text,
  interactions_current_responsible varchar(50), interactions_last_action varchar(100), interactions_last_action_responsible varchar(50),
  available_actions_complainant_actions text, available_actions_complainant_timeout datetime, available_actions_respondent_actions text, available_actions_respondent_timeout datetime,
  available_actions_mediator_actions text, available_actions_mediator_timeout datetime, key (meli_oid));
create table m_melimediations_shipping_details (id int auto_increment primary key, meli_oid varchar(50), tracking_number varchar(100), key (tracking_number));
create table m_mercadopagopayments (id int auto_increment primary key, external_reference varchar(100), shipping_amount decimal(18,4), key (external_reference));

-- views
create view mu_v_locationinfo as
select l.location_id, l.location_name, l.location_type_id, lt.location_type_name, l.barcode, l.pasillo, l.is_return, l.is_scrap, l.active,
  w.warehouse_id, w.warehouse_name, w.reference, w.warehouse_type_id, w.active as warehouse_active
from location l left join warehouse w on w.warehouse_id = l.warehouse_id left join location_type lt on lt.location_type_id = l.location_type_id;

create view mu_v_product_to_location as
select pl.product_id, p.seller_sku, p.product_name, pl.location_id, l.location_name, l.barcode, l.location_type_id, lt.location_type_name, pl.quantity,
  w.warehouse_id, w.warehouse_name, w.reference, w.warehouse_type_id, pl.date_creation, pl.date_updated
from product_location pl join location l on l.location_id = pl.location_id left join location_type lt on lt.location_type_id = l.location_type_id
  left join warehouse w on w.warehouse_id = l.warehouse_id left join product p on p.product_id = pl.product_id;

create view mu_v_productinfo_wo_stock as
select p.product_id, p.supplier_id, p.category_id, p.product_name, p.reference, p.partnumber, p.cost_tax_inc, p.cost_tax_exc, p.codebar, p.seller_sku, p.is_kit, p.active,
  p.product_real_cost, p.default_price, p.code_siigo,
  (select x.invoice_amount - x.invoice_amount * (ifnull(x.discount,0) / 100) from purchase_order_detail x
    where x.product_id = p.product_id and x.purchase_order_status_id = 2 and x.purchase_type in (1,2,3) order by x.date_add desc limit 1) as unit_cost_tax_exc_last_rec
from product p;

create view mu_v_productinfo_wo_stock_fac as select * from mu_v_productinfo_wo_stock;

create view v_getProductListFull_2 as
select p.product_id, p.class, p.supplier_id, p.category_id, p.product_name, p.seller_sku, p.reference, p.partnumber, p.cost_tax_inc, p.cost_tax_exc,
  p.full_cost_tax_inc, p.full_cost_tax_exc, p.product_real_cost, p.default_price, p.active, p.date_add, p.codebar, p.upc, p.product_type_id, p.user_id,
  p.weight, p.v_weight, p.height, p.width, p.length, p.is_kit, p.package_quantity, p.discount, p.min_stock, p.brand_id as marca, b.name as nom_marca,
  s.supplier_name, s.discount as supplier_discount, u.user_fullname as created_by, c.Descripcion as category_name,
  (select pac.avg_cost from product_avg_cost pac where pac.product_id = p.product_id order by pac.date_created desc, pac.id desc limit 1) as product_avg_cost,
  (select x.invoice_amount - x.invoice_amount * (ifnull(x.discount,0) / 100) from purchase_order_detail x
    where x.product_id = p.product_id and x.purchase_order_status_id = 2 and x.purchase_type in (1,2,3) order by x.date_add desc limit 1) as unit_cost_tax_exc_last_rec
from product p left join supplier s on s.supplier_id = p.supplier_id left join `user` u on u.user_id = p.user_id
  left join category c on c.c_ClaveProdServ = p.category_id left join brands b on b.official_store_id = p.brand_id;

create view mu_v_productinfo as
select v.*, p.avoid_packing_count, p.box_quantity, p.box_weight, p.box_height, p.box_length, p.box_width, p.combination_id,
  (select sum(x.quantity) from mu_v_product_to_location x where x.product_id = p.product_id and x.warehouse_type_id = 1 and x.location_type_id in (1,6)) as qty_available
from v_getProductListFull_2 v join product p on p.product_id = v.product_id;

create view vw_productos_inventario as
select product_id, seller_sku as Producto, product_name as Adicional, codebar from product where active = 1;

create view v_getSaleOrderHeaderList as
select h.*, c.customer_name, c.customer_phone, c.customer_taxid, c.grouptype
from sale_order_header h left join customer c on c.customer_id = h.customer_id;

create view v_getSaleOrderDetailList2 as
select a.sale_order_detail_id, a.sale_order_id, a.product_id, c.supplier_id, d.supplier_name, c.product_name, c.codebar, c.reference, c.partnumber,
  c.cost_tax_inc as product_unit_cost_tax_inc, c.cost_tax_exc as product_cost_tax_exc, a.sale_order_status_id as sale_order_detail_status_id,
  b.status_name as sale_order_detail_status_name, a.quantity, a.unit_price_tax_inc as sale_unit_price_tax_inc, a.unit_price_tax_exc as sale_unit_price_tax_exc,
  a.unit_cost_tax_inc as sale_unit_cost_tax_inc, a.unit_cost_tax_exc as sale_unit_cost_tax_exc, a.date_add, a.flag, e.customer_id, f.customer_name, e.user_id, g.user_name,
  e.sale_order_type_id, h.order_sale_name as sale_order_type_name, e.date_add as sale_order_header_date_add, e.linio_order_number, e.ml_order_number, c.seller_sku,
  e.tracking_number_exception, e.reference_order_number, e.channel_id, a.combination, e.tracking_number, e.shipping_recipient, e.shipping_id_number,
  e.shipping_address1, e.shipping_address2, e.shipping_city, e.shipping_state, e.shippinig_statecode, e.shipping_zipcode, e.shipping_neighborhood,
  e.shipping_municipality, e.shipping_phone, e.comments, c.weight, c.v_weight, c.height, c.width, c.length,
  (case when e.shipping_substatus = 'buffered' then 'buffered' when e.shipping_substatus = 'manufacturing' then 'manufacturing' else e.shipping_status end) as shipping_status,
  c.category_id, e.shipment_provider, e.mediation_status, e.count_items, e.location_id, e.multiguia_flag, c.avoid_packing_count, e.canceled_comments,
  c.product_real_cost, e.carrier_shipping_status, e.warehouse_id, c.package_quantity, c.is_kit, e.carrier_id
from sale_order_detail a left join sale_order_status b on a.sale_order_status_id = b.sale_order_status_id left join product c on a.product_id = c.product_id
  left join supplier d on c.supplier_id = d.supplier_id left join sale_order_header e on a.sale_order_id = e.sale_order_id
  left join customer f on e.customer_id = f.customer_id left join `user` g on e.user_id = g.user_id left join sale_order_type h on h.sale_order_type_id = e.sale_order_type_id;

create view mu_v_bitacoraventas_light as
select sod.sale_order_detail_id, sod.sale_order_id, sod.quantity, sod.unit_price_tax_inc, sod.unit_price_tax_exc, sod.unit_price_tax_inc * sod.quantity as total_price_tax_inc,
  sod.date_add, sod.product_id, p.supplier_id, p.category_id, p.product_name, p.reference, p.cost_tax_inc, p.cost_tax_exc, p.codebar, p.seller_sku, p.is_kit,
  s.supplier_name, soh.customer_id, soh.user_id, soh.channel_id, soh.sale_order_type_id, sot.order_sale_name as sale_order_type_name, sod.sale_order_status_id,
  sos.status_name, c.customer_name, u.user_name, soh.carrier_id, soh.shipping_recipient, soh.shipping_address1, soh.shipping_address2, soh.shipping_city,
  soh.shipping_zipcode, soh.shipping_phone, soh.shipping_cost, soh.comments, w.warehouse_id, w.warehouse_name, w.location_id, w.location_name,
  soh.reference_order_number, sod.flag as purchase_order_id, soh.count_items, soh.shipping_id_number, soh.mediation_status, p.unit_cost_tax_exc_last_rec,
  soh.canceled_comments, sopl.payment_name, soh.multiguia_flag, soh.carrier_shipping_status, sod.product_avg_cost,
  (case when soh.customer_id in (23,27) then soh.shipment_provider else cr.carrier_name end) as carrier_name,
  soh.shipping_status as ml_shipping_status, soh.shipping_status, ifnull(soh.tracking_number,'NA') as tracking_number,
  (select y.status_name from purchase_order_detail x join purchase_order_status y on x.purchase_order_status_id = y.purchase_order_status_id
    where x.purchase_order_id = sod.flag and x.product_id = sod.product_id limit 1) as purchase_line_status_id,
  (select x.unit_cost_tax_exc from purchase_order_detail x where x.purchase_order_id = sod.flag and x.product_id = sod.product_id limit 1) as purchase_unit_cost_tax_exc,
  (select x.discount from purchase_order_detail x where x.purchase_order_id = sod.flag and x.product_id = sod.product_id limit 1) as purchase_unit_cost_discount,
  soh.shipping_type
from sale_order_detail sod join mu_v_productinfo_wo_stock p on sod.product_id = p.product_id left join supplier s on p.supplier_id = s.supplier_id
  join sale_order_header soh on sod.sale_order_id = soh.sale_order_id left join sale_order_status sos on sod.sale_order_status_id = sos.sale_order_status_id
  left join customer c on soh.customer_id = c.customer_id left join `user` u on soh.user_id = u.user_id left join carrier cr on cr.carrier_id = soh.carrier_id
  left join mu_v_locationinfo w on w.location_id = soh.warehouse_id left join sale_order_type sot on sot.sale_order_type_id = soh.sale_order_type_id
  left join sale_order_payment_list sopl on sopl.payment_id = soh.payment_id;

create view mu_v_bitacoraventas_reload as select * from mu_v_bitacoraventas_light;

create view v_getOrderlistSalidasMenudeo as
select b.*, datediff(now(), b.date_add) as DaysDiff,
  (case when datediff(now(), b.date_add) > 2 then 'retrasado' else 'a tiempo' end) as timing,
  (select t.tracking_base64 from sale_order_tracking_number t where t.sale_order_id = b.sale_order_id order by t.date_created desc limit 1) as tracking_base64,
  (select t.tracking_number from sale_order_tracking_number t where t.sale_order_id = b.sale_order_id order by t.date_created desc limit 1) as url,
  (select sum(x.quantity) from mu_v_product_to_location x where x.product_id = b.product_id and x.warehouse_id = 1 and x.location_type_id in (1,6)) as qty_available_almex,
  (select sum(x.quantity) from mu_v_product_to_location x where x.product_id = b.product_id and x.warehouse_type_id = 2) as qty_available_fenvevia
from mu_v_bitacoraventas_light b;

create view v_getPurchaseOrderDetailByPOID2 as
select d.purchase_order_detail_id, d.purchase_order_id, d.product_id, p.seller_sku, p.product_name, p.codebar, h.supplier_id, s.supplier_name,
  d.quantity, d.quantity_rec, d.unit_cost_tax_inc, d.unit_cost_tax_exc, d.discount, d.invoice_amount,
  d.invoice_amount - d.invoice_amount * (ifnull(d.discount,0) / 100) as invoice_final_amount, d.invoice_nbr, d.paynote_id, d.purchase_type,
  pt.purchase_type_name, d.purchase_order_status_id, st.status_name, d.linio_order_number, d.combination, d.reception_date, d.date_add,
  d.quantity * d.unit_cost_tax_inc as total_cost_tax_inc,
  d.quantity * (d.unit_cost_tax_inc - d.unit_cost_tax_inc * ifnull(d.discount,0) / 100) as total_cost_discount_tax_inc
from purchase_order_detail d join purchase_order_header h on h.purchase_order_id = d.purchase_order_id left join product p on p.product_id = d.product_id
  left join supplier s on s.supplier_id = h.supplier_id left join purchase_order_status st on st.purchase_order_status_id = d.purchase_order_status_id
  left join purchase_type pt on pt.id_purchase_type = d.purchase_type;

create view mu_v_getPurchaseOrderHeaderByID as
select h.purchase_order_id, h.purchase_order_status_id, st.status_name, h.purchase_order_substatus_id, ss.substatus_name, h.supplier_id, s.supplier_name,
  h.company_id, c.company_name, h.reference, h.comments, h.purchase_type_id, pt.purchase_type_name, h.payment_status_id, ps.purchase_payment_status_name,
  h.payment_form, h.appointment_date, h.appointment_contact, h.operator_id, o.fullname, h.total_tax_inc, h.total_tax_exc, h.user_id, u.user_name, h.date_add,
  h.completed_date, h.cancel_reason,
  (select max(d.reception_date) from purchase_order_detail d where d.purchase_order_id = h.purchase_order_id) as reception_date,
  (select sum(d.quantity_rec * d.unit_cost_tax_inc) from purchase_order_detail d where d.purchase_order_id = h.purchase_order_id) as received_total_cost_tax_inc,
  h.total_tax_inc - ifnull((select sum(pp.amount) from paynote_payment pp join paynote_detail pd on pd.paynote_id = pp.paynote_id
    join purchase_order_detail d on d.purchase_order_detail_id = pd.purchase_order_detail_id where d.purchase_order_id = h.purchase_order_id), 0) as balance_due
from purchase_order_header h left join purchase_order_status st on st.purchase_order_status_id = h.purchase_order_status_id
  left join purchase_order_substatus ss on ss.purchase_order_substatus_id = h.purchase_order_substatus_id left join supplier s on s.supplier_id = h.supplier_id
  left join company c on c.company_id = h.company_id left join purchase_type pt on pt.id_purchase_type = h.purchase_type_id
  left join purchase_payment_status ps on ps.purchase_payment_status_id = h.payment_status_id left join operator o on o.operador_id = h.operator_id
  left join `user` u on u.user_id = h.user_id;

create view mu_v_product_to_publicationinfo as
select pp.id, pp.product_id, pp.channel_id, c.channel_name, pp.reference1, pp.reference2, pp.user_id, pp.date_created
from product_to_publication pp left join channel c on c.channel_id = pp.channel_id;

create view mu_v_returninfo as
select r.id_return, r.sale_order_id, r.product_id, p.seller_sku, p.product_name, r.reference_order_number, r.tracking_number, r.carrier_id, cr.carrier_name,
  r.channel_id, ch.channel_name, p.supplier_id, s.supplier_name, r.current_status, rs.return_status_name, r.reason_id, rr.reason_name, r.merchandise_state_id,
  ms.merchandise_state_name, r.quantity, r.comments, r.warehouse_id, r.location_id, l.location_name, l.reference as location_reference_name, h.customer_id,
  h.shipping_recipient as receiver_name, h.shipping_phone as receiver_phone, h.shipping_state as receiver_state, u.user_fullname, pu.user_fullname as processing_by,
  r.date_processing, r.date_created
from `return` r left join product p on p.product_id = r.product_id left join supplier s on s.supplier_id = p.supplier_id
  left join carrier cr on cr.carrier_id = r.carrier_id left join channel ch on ch.channel_id = r.channel_id left join return_status rs on rs.id = r.current_status
  left join return_reason rr on rr.id = r.reason_id left join return_merchandise_state ms on ms.id = r.merchandise_state_id
  left join mu_v_locationinfo l on l.location_id = r.location_id left join sale_order_header h on h.sale_order_id = r.sale_order_id
  left join `user` u on u.user_id = r.user_id left join `user` pu on pu.user_id = r.processing_by;

create view mu_v_paynote as
select d.purchase_order_detail_id, d.purchase_order_id, d.invoice_nbr, d.reception_date, h.supplier_id, s.supplier_name,
  date_add(d.reception_date, interval ifnull(s.interval_payday,0) day) as payday, i.invoice_id, i.invoice_status_id as Cod_invoice_status,
  ist.status_name as invoice_status, ifnull(pi.paynote_id, 'P / NP') as paynote_id, ifnull(pst.status_name, 'Por pagar') as paynote_status, pt.purchase_type_name,
  ifnull(round(i.invoice_amount / 1.16, 2), ifnull(sum(ifnull(d.quantity_rec, d.quantity) * d.invoice_amount), 0)) as total_invoice_amount
from purchase_order_detail d join purchase_order_header h on h.purchase_order_id = d.purchase_order_id left join supplier s on s.supplier_id = h.supplier_id
  left join invoice i on i.invoice_nbr = d.invoice_nbr and i.supplier_id = h.supplier_id left join invoice_status ist on ist.status_id = i.invoice_status_id
  left join paynote_invoice pi on pi.invoice_id = i.invoice_id and pi.document_type = 1 left join paynote pn on pn.paynote_id = pi.paynote_id
  left join paynote_status pst on pst.status_id = pn.paynote_status_id left join purchase_type pt on pt.id_purchase_type = d.purchase_type
where d.invoice_nbr is not null and d.invoice_nbr <> ''
group by d.invoice_nbr, h.supplier_id;

create view mu_v_paynote_header as
select ph.paynote_id, ph.supplier_id, s.supplier_name, ph.comments, ph.status_id as current_status_id, st.status_name, ph.invoice_nbr, ph.extended_cost_tax_exc,
  ph.user_id, u.user_fullname, ph.date_created
from paynote_header ph left join supplier s on s.supplier_id = ph.supplier_id left join paynote_status st on st.status_id = ph.status_id
  left join `user` u on u.user_id = ph.user_id;

create view mu_v_paynote_detail as
select pd.line_id, pd.paynote_id, d.purchase_order_id, pd.purchase_order_detail_id, d.product_id, p.seller_sku, p.product_name, s.supplier_name, pd.quantity,
  pd.cost_tax_exc, pd.discount, pd.extended_cost_tax_exc, d.linio_order_number as reference_order_number, soh.sale_order_id, sod.sale_order_detail_id,
  soh.shipping_status, st.status_name as purchase_status_name, pt.purchase_type_name
from paynote_detail pd left join purchase_order_detail d on d.purchase_order_detail_id = pd.purchase_order_detail_id
  left join purchase_order_header h on h.purchase_order_id = d.purchase_order_id left join product p on p.product_id = d.product_id
  left join supplier s on s.supplier_id = h.supplier_id left join purchase_order_status st on st.purchase_order_status_id = d.purchase_order_status_id
  left join purchase_type pt on pt.id_purchase_type = d.purchase_type left join sale_order_header soh on soh.reference_order_number = d.linio_order_number
  left join sale_order_detail sod on sod.sale_order_id = soh.sale_order_id and sod.product_id = d.product_id;

create view mu_v_paynote_list as
select pn.paynote_id, pn.paynote_status_id as status_id, st.status_name, pn.total_amount, pn.user_id, u.user_name, pn.date_created,
  (select coalesce(i.supplier_id, cn.supplier_id) from paynote_invoice pi left join invoice i on pi.document_type = 1 and i.invoice_id = pi.invoice_id
     left join credit_note cn on pi.document_type = 2 and cn.id = pi.invoice_id where pi.paynote_id = pn.paynote_id limit 1) as supplier_id,
  (select s.supplier_name from paynote_invoice pi left join invoice i on pi.document_type = 1 and i.invoice_id = pi.invoice_id
     left join credit_note cn on pi.document_type = 2 and cn.id = pi.invoice_id join supplier s on s.supplier_id = coalesce(i.supplier_id, cn.supplier_id)
     where pi.paynote_id = pn.paynote_id limit 1) as supplier_name
from paynote pn left join paynote_status st on st.status_id = pn.paynote_status_id left join `user` u on u.user_id = pn.user_id;

create view mu_v_accounts_payable as
select ap.ap_id, ap.paynote_id, ap.invoice_nbr, ap.invoice_date, ap.supplier_id, s.supplier_name, ap.extended_cost_tax_exc, ap.current_status_id,
  st.accounts_payable_status_name, ap.user_id, u.user_name, ap.date_created
from accounts_payable ap left join supplier s on s.supplier_id = ap.supplier_id left join accounts_payable_status st on st.accounts_payable_status_id = ap.current_status_id
  left join `user` u on u.user_id = ap.user_id;

create view mu_v_advance_supplier_concat as
select a.advance_supplier_id, a.supplier_id, s.supplier_name,
  a.amount - ifnull((select sum(z.amount) from paynote_payment z where z.advance_supplier_id = a.advance_supplier_id), 0) as advance_supplier_amount,
  concat(a.advance_supplier_id, ' - ', date_format(a.date_created, '%Y-%m-%d'), ' - $',
    format(a.amount - ifnull((select sum(z.amount) from paynote_payment z where z.advance_supplier_id = a.advance_supplier_id), 0), 2)) as advance_supplier_name
from advance_supplier a left join supplier s on s.supplier_id = a.supplier_id;

create view mu_v_return_package_reception as
select r.id, r.tracking_number, r.carrier_name, r.batch, r.reception_status, st.status_name, r.user_id, u.user_fullname, r.date_created
from return_package_reception r left join reception_status st on st.status_id = r.reception_status left join `user` u on u.user_id = r.user_id;

create view mu_v_picking_list_info as
select pl.batch, pl.adittional_batch, pl.warehouse_id, w.warehouse_name, pl.carrier_name, pl.sale_order_id, pl.date_created, u.user_name
from picking_list pl left join warehouse w on w.warehouse_id = pl.warehouse_id left join `user` u on u.user_id = pl.user_id;

create view mu_v_transferheaderinfo as
select t.transfer_id, t.reference, t.comments, t.source_location_id, sl.location_name as source_location_reference, t.destination_location_id,
  dl.location_name as destination_location_reference, t.status_id, ts.status_name, t.substatus_id, tss.subsatatus_name,
  (select count(*) from transfer_detail d where d.transfer_id = t.transfer_id) as total_items,
  (select sum(d.quantity) from transfer_detail d where d.transfer_id = t.transfer_id) as total_qty, u.user_fullname, t.date_created
from transfer_header t left join mu_v_locationinfo sl on sl.location_id = t.source_location_id left join mu_v_locationinfo dl on dl.location_id = t.destination_location_id
  left join transfer_status ts on ts.status_id = t.status_id left join transfer_substatus tss on tss.substatus_id = t.substatus_id left join `user` u on u.user_id = t.user_id;

create view mu_v_meliitemvariation_3 as
select v.account as CuentaMLM, v.official_store as TiedaOficialMLM, v.item_id as IDMLM, v.variation_id, i.listing_type_id as Tipo_de_PublicacionMLM,
  i.category_id as categoriaMLM, i.title as NombreMLM, v.attribute1 as Variacion1MLM, v.attribute2 as Variacion2MLM, v.available_quantity as CantidadMLM,
  v.sold_quantity as CantidadVendidaMLM, coalesce(v.seller_custom_field, i.seller_custom_field) as seller_custom_field, v.sale_price as SalePriceMLM,
  coalesce(v.price, i.price) as PriceMLM, i.shipping_logistic_type as LogisticaMLM, i.status as Estado_de_la_publicacionMLM, v.last_updated as Ultima_ActualizacionMLM,
  v.date_created as FechadeCreacion, v.shipping_cost as CostoEnvioMLM, i.permalink
from m_meliitems_variations v left join m_meliitems i on i.item_id = v.item_id;

create view VW_listo_request_all_2 as
select l.sale_order_id, l.UUID as uuid, l.serie, l.folio, l.invoice_total, l.date_created, l.status, 'listo' as origen
from listo_request l where l.id = (select max(x.id) from listo_request x where x.sale_order_id = l.sale_order_id);

create view vw_Conciliacion_mkz_sydarex as
select p.product_id, p.seller_sku, p.product_name,
  ifnull((select sum(x.quantity) from mu_v_product_to_location x where x.product_id = p.product_id and x.warehouse_id = 11), 0) as stock_sistema,
  ifnull((select sum(d.total) from inventories_capture_detail d join inventories_capture_header h on h.Capture_ID = d.Capture_ID
    where d.product_id = p.product_id and h.warehouse_id = 11), 0) as stock_contado,
  ifnull((select sum(d.total) from inventories_capture_detail d join inventories_capture_header h on h.Capture_ID = d.Capture_ID
    where d.product_id = p.product_id and h.warehouse_id = 11), 0)
  - ifnull((select sum(x.quantity) from mu_v_product_to_location x where x.product_id = p.product_id and x.warehouse_id = 11), 0) as diferencia
from product p
where exists (select 1 from product_location pl join location l on l.location_id = pl.location_id where pl.product_id = p.product_id and l.warehouse_id = 11)
   or exists (select 1 from inventories_capture_detail d join inventories_capture_header h on h.Capture_ID = d.Capture_ID where d.product_id = p.product_id and h.warehouse_id = 11);
create table purchase_order_cancel_type (cancel_type_id int auto_increment primary key, cancel_type_name varchar(100), active tinyint default 1);
