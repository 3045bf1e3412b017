-- merchantu: stored procedures and functions the program calls. Parameter names are the ones the
-- callers give (MySqlConnector matches CommandType.StoredProcedure parameters by name).
DELIMITER $$

-- latest average cost of a product (product_avg_cost, else the product's cost)
create function _currentAvgCost(p_product_id int) returns decimal(18,4) reads sql data
begin
  declare v decimal(18,4);
  select avg_cost into v from product_avg_cost where product_id = p_product_id order by date_created desc, id desc limit 1;
  if v is null then select cost_tax_exc into v from product where product_id = p_product_id; end if;
  return ifnull(v, 0);
end$$

-- stock on hand of a product over every location
create function _currentStock(p_product_id int) returns int reads sql data
  return (select ifnull(sum(quantity), 0) from product_location where product_id = p_product_id)$$

-- invoice UUID of a sale order: Listo (Mexico) stamp, else the Siigo (Colombia) CUFE
create function _getObtieneUUID(p_sale_order_id int) returns varchar(255) reads sql data
  return coalesce((select UUID from listo_request where sale_order_id = p_sale_order_id and status = 1 and UUID is not null order by id desc limit 1),
                  (select Invoce_Cufe from tbl_Siigo_Request where sale_order_id = p_sale_order_id and Tipo_Documento = 1 order by row_id desc limit 1))$$

-- number of invoices issued for a sale order
create function _getFacturas(p_sale_order_id int, p_customer_id int) returns int reads sql data
  return (select count(distinct Id) from tbl_Siigo_Request where sale_order_id = p_sale_order_id and Tipo_Documento = 1)
       + (select count(*) from listo_request where sale_order_id = p_sale_order_id and status = 1)$$

-- number of credit notes issued for a sale order
create function _getNotas(p_sale_order_id int, p_customer_id int) returns int reads sql data
  return (select count(distinct Id) from tbl_Siigo_Request where sale_order_id = p_sale_order_id and Tipo_Documento = 0)$$

-- additional picking batch the order was put in
create function _ReturnBatchAdicional(p_sale_order_id int) returns varchar(50) reads sql data
  return (select adittional_batch from picking_list where sale_order_id = p_sale_order_id and adittional_batch is not null and adittional_batch <> ''
          order by id desc limit 1)$$

-- text date from the client (culture format) to DATETIME
create function _parseDate(p_text varchar(100)) returns datetime no sql
begin
  declare t varchar(100) default trim(replace(replace(replace(replace(p_text, 'a. m.', 'AM'), 'p. m.', 'PM'), 'a.m.', 'AM'), 'p.m.', 'PM'));
  return coalesce(str_to_date(t, '%Y-%m-%d %H:%i:%s'), str_to_date(t, '%d/%m/%Y %h:%i:%s %p'), str_to_date(t, '%d/%m/%Y %H:%i:%s'),
                  str_to_date(t, '%m/%d/%Y %h:%i:%s %p'), str_to_date(t, '%m/%d/%Y %H:%i:%s'), str_to_date(t, '%d/%m/%Y'), now());
end$$

-- order lines of a marketplace reference (order id, pack id or sale order id)
create procedure SP_InfoPedido_Sync(in reference varchar(100))
begin
  select h.sale_order_id, h.reference_order_number, h.tracking_number, h.shipment_provider, h.carrier_id, d.product_id, d.quantity
  from sale_order_header h join sale_order_detail d on d.sale_order_id = h.sale_order_id
  where h.reference_order_number = reference or h.pack_id = reference or h.ml_order_number = reference or h.sale_order_id = reference
  order by h.sale_order_id desc, d.sale_order_detail_id;
end$$

-- registers a return announced by the carrier/marketplace: return header + line, order tracking
create procedure SP_Sync_Paquetera(in so_id int, in fecha varchar(100), in shipment_id int, in status_rastreo int, in status_returnment int,
  in product_id int, in quantity int, in tracking_number varchar(100), in paqueteria varchar(100), in tracking_return varchar(100))
begin
  declare v_id int;
  select id_return into v_id from return_header where sale_order_id = so_id and return_header.tracking_number = tracking_return limit 1;
  if v_id is null then
    insert into return_header (sale_order_id, status_id, tracking_number, date_created) values (so_id, status_rastreo, tracking_return, now());
    set v_id = last_insert_id();
  end if;
  if not exists (select 1 from return_detail d where d.id_return = v_id and d.product_id = product_id) then
    insert into return_detail (id_return, product_id, quantity) values (v_id, product_id, quantity);
  end if;
  if not exists (select 1 from sale_order_tracking t where t.sale_order_id = so_id and t.sale_order_status_id = status_returnment) then
    insert into sale_order_tracking (sale_order_id, sale_order_status_id, comments) values (so_id, status_returnment, concat('Devolucion guia ', tracking_return));
  end if;
  insert into sale_order_tracking_history (sale_order_id, tracking_number, carrier_name, status_name, date_tracking)
    values (so_id, tracking_number, paqueteria, concat('Devolucion en camino: ', tracking_return), _parseDate(fecha));
end$$

-- links a received return parcel (return_manifest) to its registered return and marks it received
create procedure SP_ReturnRecepcionSync(in batch varchar(50), in tracking_number varchar(100), in user_id varchar(20))
begin
  declare v_id int;
  select id_return into v_id from return_header h where h.tracking_number = tracking_number order by id_return desc limit 1;
  if v_id is not null then
    update return_manifest m set m.id_return = v_id, m.date_sync = now()
      where m.batch = batch and m.trackingnumber_return = tracking_number;
    update return_header set status_id = 2 where id_return = v_id and status_id = 1;
    insert into return_comments (id_return, text, user_id) values (v_id, concat('Paquete recibido, lote ', batch), user_id);
  end if;
end$$

-- what a received return parcel holds
create procedure SP_Sync_InfoProduct(in tracking_number varchar(100))
begin
  select h.tracking_number as trackingNumber_forward, rh.tracking_number as trackingNumber_return, c.carrier_name as carrierName_return,
         p.seller_sku, rd.quantity
  from return_header rh join return_detail rd on rd.id_return = rh.id_return left join product p on p.product_id = rd.product_id
    left join sale_order_header h on h.sale_order_id = rh.sale_order_id
    left join return_manifest m on m.trackingnumber_return = rh.tracking_number left join carrier c on c.carrier_id = m.carrier_id
  where rh.tracking_number = tracking_number or m.trackingnumber_return = tracking_number
  order by rh.id_return desc;
end$$

-- closes a return reception batch: links every parcel of the batch to its return
create procedure SP_ReturnManifest(in in_batch varchar(50))
begin
  update return_manifest m join return_header h on h.tracking_number = m.trackingnumber_return
    set m.id_return = h.id_return, m.date_sync = now() where m.batch = in_batch and m.id_return is null;
  update return_header h join return_manifest m on m.id_return = h.id_return set h.status_id = 2 where m.batch = in_batch and h.status_id = 1;
  update return_manifest set date_sync = now() where batch = in_batch and date_sync is null;
end$$

-- marks the orders of shipped guides (shipment_manifest) as shipped (status 11)
create procedure _shipManifestRows(in p_batch varchar(50), in p_guia varchar(100), in p_carrier varchar(100))
begin
  update shipment_manifest m join sale_order_header h on h.tracking_number = m.tracking_number
    set m.sale_order_id = h.sale_order_id
    where m.batch = p_batch and m.sale_order_id is null and (p_guia is null or m.tracking_number = p_guia);
  insert into sale_order_tracking (sale_order_id, sale_order_status_id, user_id, comments)
    select distinct m.sale_order_id, 11, m.user_id, concat('Embarque ', m.batch) from shipment_manifest m left join carrier c on c.carrier_id = m.carrier_id
    where m.batch = p_batch and m.date_sync is null and m.sale_order_id is not null and (p_guia is null or m.tracking_number = p_guia)
      and (p_carrier is null or p_carrier = '' or c.carrier_name = p_carrier);
  update sale_order_detail d join shipment_manifest m on m.sale_order_id = d.sale_order_id left join carrier c on c.carrier_id = m.carrier_id
    set d.sale_order_status_id = 11, d.quantity_shipped = d.quantity
    where m.batch = p_batch and m.date_sync is null and d.sale_order_status_id <> 5 and (p_guia is null or m.tracking_number = p_guia)
      and (p_carrier is null or p_carrier = '' or c.carrier_name = p_carrier);
  update shipment_manifest m left join carrier c on c.carrier_id = m.carrier_id set m.date_sync = now()
    where m.batch = p_batch and m.date_sync is null and (p_guia is null or m.tracking_number = p_guia)
      and (p_carrier is null or p_carrier = '' or c.carrier_name = p_carrier);
end$$

create procedure SP_ShipmentManifest(in batch varchar(50), in carrier_name varchar(100))
begin
  call _shipManifestRows(batch, null, carrier_name);
end$$

create procedure SP_ReturnManifestDetail(in in_batch varchar(50), in in_guia varchar(100))
begin
  call _shipManifestRows(in_batch, in_guia, null);
end$$

-- parcel and recipient data of a sale order for the carriers
create procedure SP_Merch_Get_Shippment_Info(in saleOrderId int)
begin
  select h.sale_order_id, h.reference_order_number, h.customer_id, h.carrier_id, h.shipment_provider, h.tracking_number,
    max(p.length) as length, max(p.width) as width, sum(p.height * d.quantity) as height, sum(greatest(p.weight, p.v_weight) * d.quantity) as weight,
    sum(d.quantity) as quantity, group_concat(p.seller_sku) as seller_sku, group_concat(p.product_name separator ', ') as product_name,
    sum(d.unit_price_tax_inc * d.quantity) as declared_value, h.comments, h.shipping_recipient, h.shipping_phone, h.shipping_address1, h.shipping_address2,
    h.shipping_neighborhood, h.shipping_municipality, h.shipping_city, h.shipping_state, h.shippinig_statecode, h.shipping_zipcode, h.shipping_type
  from sale_order_header h join sale_order_detail d on d.sale_order_id = h.sale_order_id left join product p on p.product_id = d.product_id
  where h.sale_order_id = saleOrderId
  group by h.sale_order_id;
end$$

-- credentials of a marketplace account as title/value rows
create procedure SP_Customers_GetCredentials(in p_customer varchar(50))
begin
  select title, value from customer_credentials where customer = p_customer order by id;
end$$

-- reserves the next free invoice folio of a series for a platform and invoice type
create procedure SP_Insert_Nex_Folio(in p_serie varchar(20), in p_customer_id int, in p_invoice_type_id int)
begin
  declare v_folio int;
  select ifnull(max(folio), 0) + 1 into v_folio from sale_order_folio_listo where serie = p_serie and invoice_type_id = p_invoice_type_id;
  insert into sale_order_folio_listo (serie, folio, id_customer, invoice_type_id, estatus) values (p_serie, v_folio, p_customer_id, p_invoice_type_id, 1);
  select v_folio as folio;
end$$

-- national purchase received: new average cost = (stock * average + received * cost) / (stock + received)
create procedure SP_AverageCalculatorCost_Product_Nac(in p_product_id int, in p_quantity_rec int, in p_unit_cost_rec decimal(18,4))
begin
  declare v_stock int default greatest(_currentStock(p_product_id), 0);
  declare v_avg decimal(18,4) default _currentAvgCost(p_product_id);
  if p_quantity_rec > 0 then
    insert into product_avg_cost (product_id, avg_cost, quantity, unit_cost, stock_before)
      values (p_product_id, (v_stock * v_avg + p_quantity_rec * p_unit_cost_rec) / (v_stock + p_quantity_rec), p_quantity_rec, p_unit_cost_rec, v_stock);
  end if;
end$$

-- weighted average cost of a purchase line reception (cost of the line net of discount)
create procedure SP_CPP_Calculator(in p_product_id int, in p_quantity_rec int, in p_purchase_order_id int, in p_purchase_order_detail_id int)
begin
  declare v_stock int default greatest(_currentStock(p_product_id), 0);
  declare v_avg decimal(18,4);
  declare v_cost decimal(18,4);
  select cpp into v_avg from product_cpp where product_id = p_product_id order by id desc limit 1;
  if v_avg is null then set v_avg = _currentAvgCost(p_product_id); end if;
  select unit_cost_tax_exc * (1 - ifnull(discount, 0) / 100) into v_cost from purchase_order_detail where purchase_order_detail_id = p_purchase_order_detail_id;
  if p_quantity_rec > 0 and v_cost is not null then
    insert into product_cpp (product_id, purchase_order_id, purchase_order_detail_id, quantity_rec, inv_inicial, inv_final, cost_before, unit_cost, cpp)
      values (p_product_id, p_purchase_order_id, p_purchase_order_detail_id, p_quantity_rec, v_stock, v_stock + p_quantity_rec, v_avg, v_cost,
              (v_stock * v_avg + p_quantity_rec * v_cost) / (v_stock + p_quantity_rec));
  end if;
end$$

-- import invoice arrived with another cost: average corrected by the difference on the received quantity
create procedure SP_AverageCalculatorCost_Product_Int(in p_product_id int, in p_quantity_rec int, in p_invoice_cost decimal(18,4), in p_invoice_amount_org decimal(18,4))
begin
  declare v_stock int default _currentStock(p_product_id);
  declare v_avg decimal(18,4) default _currentAvgCost(p_product_id);
  if p_invoice_cost <> ifnull(p_invoice_amount_org, 0) and p_quantity_rec > 0 then
    insert into product_avg_cost (product_id, avg_cost, quantity, unit_cost, stock_before)
      values (p_product_id, if(v_stock > 0, (v_stock * v_avg + p_quantity_rec * (p_invoice_cost - ifnull(p_invoice_amount_org, 0))) / v_stock, p_invoice_cost),
              p_quantity_rec, p_invoice_cost, v_stock);
  end if;
end$$

-- sale order lines to invoice in Siigo (one order, or the uninvoiced orders of a date range)
create procedure ObtenerDatosFactura_fechas(in in_sale_order_id varchar(100), in in_fechaInicio date, in in_fechaFin date)
begin
  select h.sale_order_id, h.reference_order_number, ifnull(b.person_company, 'Person') as PersonCompany, ifnull(b.doc_type, 13) as TIPO_DOCUMENT,
    ifnull(b.doc_number, '222222222222') as doc_number, coalesce(b.first_name, h.shipping_recipient, 'CONSUMIDOR FINAL') as first_name, b.last_name,
    coalesce(b.business_name, h.shipping_recipient) as business_name, coalesce(b.address_line, h.shipping_address1) as address_line,
    coalesce(b.city, h.shipping_city) as city, coalesce(b.city_code, dane.codigodane) as city_code,
    coalesce(b.state_code, left(dane.codigodane, 2)) as codigo_estado, ifnull(b.country, 'Co') as country, b.email,
    d.product_id, p.product_name, d.quantity, cast(d.unit_price_tax_exc as double) as precio_sin_iva,
    cast(d.unit_price_tax_inc * d.quantity as double) as precio_total
  from sale_order_header h join sale_order_detail d on d.sale_order_id = h.sale_order_id left join product p on p.product_id = d.product_id
    left join sale_order_billing_info b on b.sale_order_id = h.sale_order_id
    left join codigo_dane dane on dane.codigodane = (select min(x.codigodane) from codigo_dane x where x.nom_municipio = h.shipping_city)
  where (in_sale_order_id is not null and (h.sale_order_id = in_sale_order_id or h.reference_order_number = in_sale_order_id))
     or (in_sale_order_id is null and h.date_add >= ifnull(in_fechaInicio, '1900-01-01') and h.date_add < date_add(ifnull(in_fechaFin, curdate()), interval 1 day)
         and d.sale_order_status_id <> 5
         and not exists (select 1 from tbl_Siigo_Request s where s.sale_order_id = h.sale_order_id and s.Tipo_Documento = 1))
  order by h.sale_order_id, d.sale_order_detail_id;
end$$

-- one row of a Siigo invoice reply (one call per item)
create procedure SP_SAVE_FACTURA_SIIGO(in _sale_order_id int, in _reference_order_number varchar(64), in _id varchar(100), in _document_id int,
  in _document_prefix varchar(20), in _document_number varchar(50), in _document_name varchar(100), in _document_date varchar(30), in _customer_id int,
  in _customer_identification varchar(50), in _customer_branch_office int, in _seller_id int, in _total decimal(18,4), in _balance decimal(18,4),
  in _Invoce_Cufe varchar(255), in _Razon varchar(100), in _item_document_id varchar(100), in _item_code varchar(100), in _item_quantity decimal(18,4),
  in _item_price decimal(18,4), in _item_description varchar(500), in _item_taxez_id int, in _item_total decimal(18,4), in _Payments_id int,
  in _Payments_name varchar(100), in _Payments_value decimal(18,4), in _status int, in _public_url varchar(500), in _Tipo_Documento int)
begin
  insert into tbl_Siigo_Request (sale_order_id, reference_order_number, Id, document_id, document_prefix, document_number, document_name, document_date,
    customer_id, customer_identification, customer_branch_office, seller_id, total, balance, Invoce_Cufe, Razon, item_document_id, item_code, item_quantity,
    item_price, item_description, item_taxez_id, item_total, payments_id, Payments_name, Payments_value, status, public_url, Tipo_Documento)
  values (_sale_order_id, _reference_order_number, _id, _document_id, _document_prefix, _document_number, _document_name, _document_date,
    _customer_id, _customer_identification, _customer_branch_office, _seller_id, _total, _balance, _Invoce_Cufe, _Razon, _item_document_id, _item_code, _item_quantity,
    _item_price, _item_description, _item_taxez_id, _item_total, _Payments_id, _Payments_name, _Payments_value, _status, _public_url, ifnull(_Tipo_Documento, 1));
end$$

-- one row of a Siigo credit note reply (one call per item)
create procedure SP_SAVE_Notas_credito_SIIGO(in _sale_order_id int, in _reference_order_number varchar(64), in _id varchar(100), in _document_id int,
  in _document_prefix varchar(20), in _document_number varchar(50), in _document_name varchar(100), in _document_date varchar(30), in _customer_id int,
  in _customer_identification varchar(50), in _customer_branch_office int, in _seller_id int, in _total decimal(18,4), in _balance decimal(18,4),
  in _Invoce_Cufe varchar(255), in _invoce_number varchar(100), in _Razon varchar(100), in _item_document_id varchar(100), in _item_code varchar(100),
  in _item_quantity decimal(18,4), in _item_price decimal(18,4), in _item_description varchar(500), in _item_taxez_id int, in _item_total decimal(18,4),
  in _Payments_id int, in _Payments_name varchar(100), in _Payments_value decimal(18,4), in _status int, in _public_url varchar(500), in _Tipo_Documento int)
begin
  insert into tbl_Siigo_Request (sale_order_id, reference_order_number, Id, document_id, document_prefix, document_number, document_name, document_date,
    customer_id, customer_identification, customer_branch_office, seller_id, total, balance, Invoce_Cufe, invoce_number, Razon, item_document_id, item_code,
    item_quantity, item_price, item_description, item_taxez_id, item_total, payments_id, Payments_name, Payments_value, status, public_url, Tipo_Documento)
  values (_sale_order_id, _reference_order_number, _id, _document_id, _document_prefix, _document_number, _document_name, _document_date,
    _customer_id, _customer_identification, _customer_branch_office, _seller_id, _total, _balance, _Invoce_Cufe, _invoce_number, _Razon, _item_document_id, _item_code,
    _item_quantity, _item_price, _item_description, _item_taxez_id, _item_total, _Payments_id, _Payments_name, _Payments_value, _status, _public_url, ifnull(_Tipo_Documento, 0));
end$$

-- number of Siigo invoices of a sale order
create procedure SP_CONTAR_FACT_SIIGO(in SALE_ORDER_ID_ int)
begin
  select count(distinct Id) as total_facturas from tbl_Siigo_Request where sale_order_id = SALE_ORDER_ID_ and Tipo_Documento = 1;
end$$

-- invoices and credit notes of a sale order
create procedure SP_CONTAR_DOCUMENTOS_SIIGO(in SALE_ORDER_ID_ int)
begin
  select count(distinct case when Tipo_Documento = 1 then Id end) as total_facturas,
         count(distinct case when Tipo_Documento = 0 then Id end) as total_notas_credito
  from tbl_Siigo_Request where sale_order_id = SALE_ORDER_ID_;
end$$

DELIMITER ;
