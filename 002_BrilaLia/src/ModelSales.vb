Imports MySqlConnector

''' <summary>
''' Sale orders: header (sale_order_header, with the buyer's billing data in sale_order_billing_info),
''' lines (sale_order_detail), line status and its history (sale_order_tracking).
''' </summary>
Public Module ModelSales

    ''' <summary>Parameters shared by the header insert and update.</summary>
    Private Function _HeaderCommand(sql, customer_id, so_type, payment_id, carrier_id, total_price_tax_inc, total_cost_tax_inc, ship_recipient, lastname,
                                    address1, address2, city, dane_code, phone, shipping_cost, comments, reference_order_number, state, neighborhood) As MySqlCommand
        ' Builds the command without running it. The insert and the update both use these
        ' parameter names, so one builder serves both, and the update adds @sale_order_id itself
        ' before executing. The arguments are untyped, so every conversion happens here.
        Dim cmd As New MySqlCommand(sql)
        cmd.Parameters.AddWithValue("@customer_id", customer_id)
        cmd.Parameters.AddWithValue("@sale_order_type_id", so_type)
        cmd.Parameters.AddWithValue("@payment_id", payment_id)
        cmd.Parameters.AddWithValue("@carrier_id", carrier_id)
        ' CDec throws on a value it cannot convert. Both callers already pass Decimals, so this
        ' only fixes the parameter type.
        cmd.Parameters.AddWithValue("@total_price_tax_inc", CDec(total_price_tax_inc))
        cmd.Parameters.AddWithValue("@total_cost_tax_inc", CDec(total_cost_tax_inc))
        ' First name, a space and last name, trimmed. A missing last name leaves just the first
        ' name, e.g. "Ana" and Nothing give "Ana " and then "Ana".
        cmd.Parameters.AddWithValue("@shipping_recipient", Trim(CStr(ship_recipient) & " " & CStr(If(lastname, ""))))
        ' Missing text fields are stored as empty strings, not NULL; the same applies to every
        ' field below.
        cmd.Parameters.AddWithValue("@shipping_address1", CStr(If(address1, "")))
        cmd.Parameters.AddWithValue("@shipping_address2", CStr(If(address2, "")))
        cmd.Parameters.AddWithValue("@shipping_city", CStr(If(city, "")))
        ' The DANE code is what goes into the zipcode column.
        cmd.Parameters.AddWithValue("@shipping_zipcode", CStr(If(dane_code, "")))
        cmd.Parameters.AddWithValue("@shipping_phone", CStr(If(phone, "")))
        ' shipping_cost arrives as text. Anything IsNumeric rejects, including "" and Nothing,
        ' becomes 0, e.g. "12500" is stored as 12500 and "abc" as 0.
        cmd.Parameters.AddWithValue("@shipping_cost", If(IsNumeric(shipping_cost), CDec(shipping_cost), 0D))
        cmd.Parameters.AddWithValue("@comments", CStr(If(comments, "")))
        cmd.Parameters.AddWithValue("@reference_order_number", CStr(If(reference_order_number, "")))
        cmd.Parameters.AddWithValue("@shipping_state", CStr(If(state, "")))
        cmd.Parameters.AddWithValue("@shipping_neighborhood", CStr(If(neighborhood, "")))
        ' The logged-in user's id, or DBNull when nobody is logged in, in which case user_id is
        ' written as NULL.
        cmd.Parameters.AddWithValue("@user_id", ModelStock._StockUserId())
        Return cmd
    End Function

    ''' <summary>The buyer's document and contact data the invoice (ObtenerDatosFactura_fechas) reads: id type 13 Empresa, 31 Persona.</summary>
    Private Sub _SaveBillingInfo(sale_order_id, id_type, customer_taxid, ship_recipient, lastname, email, address1, city, dane_code, state, country)
        ' Only the text "13" marks a company. Every other id type, including empty or Nothing, is
        ' treated as a person.
        Dim company As Boolean = CStr(If(id_type, "")) = "13"
        ' An upsert: when a row with the same key already exists, every column is overwritten in
        ' place. This lets the update path reuse this method instead of adding a second billing
        ' row.
        Dim cmd As New MySqlCommand("INSERT INTO sale_order_billing_info (sale_order_id, person_company, doc_type, doc_number, first_name, last_name, business_name, email, address_line, city, city_code, state_code, country) " &
                                    "VALUES (@id, @pc, @doc_type, @doc_number, @first_name, @last_name, @business_name, @email, @address_line, @city, @city_code, @state_code, @country) " &
                                    "ON DUPLICATE KEY UPDATE person_company = @pc, doc_type = @doc_type, doc_number = @doc_number, first_name = @first_name, last_name = @last_name, business_name = @business_name, " &
                                    "email = @email, address_line = @address_line, city = @city, city_code = @city_code, state_code = @state_code, country = @country")
        cmd.Parameters.AddWithValue("@id", sale_order_id)
        cmd.Parameters.AddWithValue("@pc", If(company, "Company", "Person"))
        ' The id type is stored as an integer only when it is numeric and non-zero, e.g. "31"
        ' becomes 31, while "", "0" and non-numeric text become NULL. AndAlso skips CInt for
        ' non-numeric text, so that text never throws here.
        cmd.Parameters.AddWithValue("@doc_type", If(IsNumeric(id_type) AndAlso CInt(id_type) <> 0, CObj(CInt(id_type)), DBNull.Value))
        cmd.Parameters.AddWithValue("@doc_number", CStr(If(customer_taxid, "")))
        cmd.Parameters.AddWithValue("@first_name", CStr(If(ship_recipient, "")))
        ' Companies get a NULL last name. Persons get the last name, or "" when it is missing.
        cmd.Parameters.AddWithValue("@last_name", If(company, DBNull.Value, CObj(CStr(If(lastname, "")))))
        ' business_name is filled for persons too, with the same joined name as
        ' @shipping_recipient.
        cmd.Parameters.AddWithValue("@business_name", Trim(CStr(ship_recipient) & " " & CStr(If(lastname, ""))))
        cmd.Parameters.AddWithValue("@email", CStr(If(email, "")))
        cmd.Parameters.AddWithValue("@address_line", CStr(If(address1, "")))
        cmd.Parameters.AddWithValue("@city", CStr(If(city, "")))
        cmd.Parameters.AddWithValue("@city_code", CStr(If(dane_code, "")))
        ' The state code is the first two characters of the DANE code, e.g. "11001" gives "11". A
        ' shorter code is taken whole, and an empty one stays "".
        cmd.Parameters.AddWithValue("@state_code", Left(CStr(If(dane_code, "")), 2))
        ' The country defaults to "CO" only when it is Nothing; an empty string is stored as
        ' empty.
        cmd.Parameters.AddWithValue("@country", CStr(If(country, "CO")))
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' New sale order header in status 1 (Pendiente) for the logged-in user; returns its id. Amounts
    ''' are stored with tax; zone, branch, price list and the second reference have no column.
    ''' </summary>
    Public Function _addSaleOrderHeader(customer_id As Integer, so_type As Integer, zone As Integer, payment_id As Integer, carrier_id As Integer, total_price_tax_inc As Decimal,
                                        total_price_tax_exc As Decimal, total_cost_tax_inc As Decimal, total_cost_tax_exc As Decimal, ship_recipient As String, address1 As String,
                                        address2 As String, city As String, dane_code As String, phone As String, email As String, shipping_cost As String, comments As String,
                                        reference_order_number As String, price_id As Integer, branch As Integer, reference_order_number2 As String, country As String,
                                        state As String, customer_taxid As String, neighborhood As String, id_type As String, lastname As String,
                                        Optional p29 As String = "", Optional p30 As String = "") As Integer
        ' The trailing SELECT LAST_INSERT_ID() returns the new id in the same round trip. The
        ' status is fixed at 1, and date_add takes the database server's clock.
        Dim cmd = _HeaderCommand("INSERT INTO sale_order_header (customer_id, sale_order_type_id, payment_id, carrier_id, total_price_tax_inc, total_cost_tax_inc, shipping_recipient, " &
                                 "shipping_address1, shipping_address2, shipping_city, shipping_zipcode, shipping_phone, shipping_cost, comments, reference_order_number, shipping_state, " &
                                 "shipping_neighborhood, sale_order_status_id, user_id, date_add) VALUES (@customer_id, @sale_order_type_id, @payment_id, @carrier_id, @total_price_tax_inc, " &
                                 "@total_cost_tax_inc, @shipping_recipient, @shipping_address1, @shipping_address2, @shipping_city, @shipping_zipcode, @shipping_phone, @shipping_cost, @comments, " &
                                 "@reference_order_number, @shipping_state, @shipping_neighborhood, 1, @user_id, NOW()); SELECT LAST_INSERT_ID();",
                                 customer_id, so_type, payment_id, carrier_id, total_price_tax_inc, total_cost_tax_inc, ship_recipient, lastname, address1, address2, city, dane_code,
                                 phone, shipping_cost, comments, reference_order_number, state, neighborhood)
        ' The new id comes from the trailing SELECT and is needed before the billing row can be
        ' written.
        Dim sale_order_id As Integer = CInt(_execScalar(cmd))
        ' Runs after the header insert because it keys on the new id. It is a separate command, so
        ' the header exists even if this write throws.
        _SaveBillingInfo(sale_order_id, id_type, customer_taxid, ship_recipient, lastname, email, address1, city, dane_code, state, country)
        Return sale_order_id
    End Function

    ''' <summary>Rewrites the header of sale_order_id with the same fields _addSaleOrderHeader stores.</summary>
    Public Sub _updSaleOrderHeader(customer_id As Integer, so_type As Integer, zone As Integer, payment_id As Integer, carrier_id As Integer, total_price_tax_inc As Decimal,
                                   total_price_tax_exc As Decimal, total_cost_tax_inc As Decimal, total_cost_tax_exc As Decimal, ship_recipient As String, address1 As String,
                                   address2 As String, city As String, dane_code As String, phone As String, email As String, shipping_cost As String, comments As String,
                                   reference_order_number As String, price_id As Integer, branch As Integer, reference_order_number2 As String, country As String,
                                   sale_order_id As Object, state As String, customer_taxid As String, neighborhood As String, id_type As String, lastname As String)
        ' Rewrites the same columns the insert sets, except the status, user_id and date_add,
        ' which keep the values written at creation.
        Dim cmd = _HeaderCommand("UPDATE sale_order_header SET customer_id = @customer_id, sale_order_type_id = @sale_order_type_id, payment_id = @payment_id, carrier_id = @carrier_id, " &
                                 "total_price_tax_inc = @total_price_tax_inc, total_cost_tax_inc = @total_cost_tax_inc, shipping_recipient = @shipping_recipient, shipping_address1 = @shipping_address1, " &
                                 "shipping_address2 = @shipping_address2, shipping_city = @shipping_city, shipping_zipcode = @shipping_zipcode, shipping_phone = @shipping_phone, " &
                                 "shipping_cost = @shipping_cost, comments = @comments, reference_order_number = @reference_order_number, shipping_state = @shipping_state, " &
                                 "shipping_neighborhood = @shipping_neighborhood WHERE sale_order_id = @sale_order_id",
                                 customer_id, so_type, payment_id, carrier_id, total_price_tax_inc, total_cost_tax_inc, ship_recipient, lastname, address1, address2, city, dane_code,
                                 phone, shipping_cost, comments, reference_order_number, state, neighborhood)
        ' The order id arrives untyped and is converted here. An unknown id matches no row, and
        ' the billing upsert below still runs for it.
        cmd.Parameters.AddWithValue("@sale_order_id", CInt(sale_order_id))
        _InsertUpdateData(cmd)
        ' The billing upsert overwrites the row the insert created for this order, through its ON
        ' DUPLICATE KEY branch.
        _SaveBillingInfo(CInt(sale_order_id), id_type, customer_taxid, ship_recipient, lastname, email, address1, city, dane_code, state, country)
    End Sub

    ''' <summary>New line of product_id (the screens pass the product id) in the given line status, with the product's current average cost.</summary>
    Public Sub _addSaleOrderDetail(sale_order_id As Integer, product_id As String, quantity As String, unit_price_tax_inc As String, unit_price_tax_exc As String,
                                   unit_cost_tax_inc As String, unit_cost_tax_exc As String, sale_order_status_id As Integer, comments As String)
        ' product_avg_cost is the newest avg_cost of the product, ordered by date_created with the
        ' highest id breaking ties. With no history it falls back to the line's own
        ' unit_cost_tax_exc, e.g. a new product with a unit cost of 8000 stores 8000. @product_id
        ' is used both in VALUES and in the subquery.
        Dim cmd As New MySqlCommand("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, unit_price_tax_exc, unit_cost_tax_inc, unit_cost_tax_exc, " &
                                    "product_avg_cost, sale_order_status_id, user_id, date_add) VALUES (@sale_order_id, @product_id, @quantity, @unit_price_tax_inc, @unit_price_tax_exc, " &
                                    "@unit_cost_tax_inc, @unit_cost_tax_exc, IFNULL((SELECT avg_cost FROM product_avg_cost WHERE product_id = @product_id ORDER BY date_created DESC, id DESC LIMIT 1), " &
                                    "@unit_cost_tax_exc), @sale_order_status_id, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        ' The id and quantity arrive as text. CInt throws on non-numeric text and rounds fractions
        ' to the nearest even number, so "2.5" is stored as 2.
        cmd.Parameters.AddWithValue("@product_id", CInt(product_id))
        cmd.Parameters.AddWithValue("@quantity", CInt(quantity))
        cmd.Parameters.AddWithValue("@unit_price_tax_inc", CDec(unit_price_tax_inc))
        cmd.Parameters.AddWithValue("@unit_price_tax_exc", CDec(unit_price_tax_exc))
        cmd.Parameters.AddWithValue("@unit_cost_tax_inc", CDec(unit_cost_tax_inc))
        cmd.Parameters.AddWithValue("@unit_cost_tax_exc", CDec(unit_cost_tax_exc))
        ' Only the line gets this status; the header's status changes through _updSaleOrderStatus.
        cmd.Parameters.AddWithValue("@sale_order_status_id", sale_order_status_id)
        cmd.Parameters.AddWithValue("@user_id", ModelStock._StockUserId())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' Changes the quantity, prices and costs of one line by its own id. The product, status, user
    ''' and the stored product_avg_cost keep their values from the insert, so changing the cost here
    ''' does not refresh the average cost.
    ''' </summary>
    Public Sub _updSaleOrderDetail(sale_order_detail_id As String, quantity As String, unit_price_tax_inc As String, unit_price_tax_exc As String,
                                   unit_cost_tax_inc As String, unit_cost_tax_exc As String, comments As String)
        Dim cmd As New MySqlCommand("UPDATE sale_order_detail SET quantity = @quantity, unit_price_tax_inc = @unit_price_tax_inc, unit_price_tax_exc = @unit_price_tax_exc, " &
                                    "unit_cost_tax_inc = @unit_cost_tax_inc, unit_cost_tax_exc = @unit_cost_tax_exc WHERE sale_order_detail_id = @sale_order_detail_id")
        cmd.Parameters.AddWithValue("@quantity", CInt(quantity))
        cmd.Parameters.AddWithValue("@unit_price_tax_inc", CDec(unit_price_tax_inc))
        cmd.Parameters.AddWithValue("@unit_price_tax_exc", CDec(unit_price_tax_exc))
        cmd.Parameters.AddWithValue("@unit_cost_tax_inc", CDec(unit_cost_tax_inc))
        cmd.Parameters.AddWithValue("@unit_cost_tax_exc", CDec(unit_cost_tax_exc))
        ' The line id arrives as text; non-numeric text makes CInt throw before anything is
        ' written.
        cmd.Parameters.AddWithValue("@sale_order_detail_id", CInt(sale_order_detail_id))
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Sets the status of one line (and of its order's header) and records it in the order's status history.</summary>
    Public Sub _updSaleOrderStatus(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal sale_order_status_id As Integer)
        ' Two statements in one command: the line's status, then the header's status set to the
        ' same value. The header therefore shows whatever status was last given to any one of its
        ' lines. A line id from another order changes no line, but the header update still runs.
        Dim cmd As New MySqlCommand("UPDATE sale_order_detail SET sale_order_status_id = @status WHERE sale_order_id = @sale_order_id AND sale_order_detail_id = @sale_order_detail_id; " &
                                    "UPDATE sale_order_header SET sale_order_status_id = @status WHERE sale_order_id = @sale_order_id;")
        cmd.Parameters.AddWithValue("@status", sale_order_status_id)
        cmd.Parameters.AddWithValue("@sale_order_id", CInt(sale_order_id))
        cmd.Parameters.AddWithValue("@sale_order_detail_id", CInt(sale_order_detail_id))
        _InsertUpdateData(cmd)
        ' The history row is written after both updates, with the ids as they were passed in;
        ' _addSaleTracking converts them itself.
        _addSaleTracking(sale_order_id, sale_order_detail_id, sale_order_status_id)
    End Sub

    ''' <summary>One row of the order's status history (the reports take the date each status was reached from it).</summary>
    Public Sub _addSaleTracking(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal sale_order_status_id As Integer)
        ' Each call appends a new row and never updates an old one, so setting the same status
        ' twice leaves two rows, each with the server's NOW().
        Dim cmd As New MySqlCommand("INSERT INTO sale_order_tracking (sale_order_id, sale_order_detail_id, sale_order_status_id, user_id, date_created) " &
                                    "VALUES (@sale_order_id, @sale_order_detail_id, @status, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@sale_order_id", CInt(sale_order_id))
        cmd.Parameters.AddWithValue("@sale_order_detail_id", CInt(sale_order_detail_id))
        cmd.Parameters.AddWithValue("@status", sale_order_status_id)
        ' Same user rule as the header and the lines: DBNull when nobody is logged in.
        cmd.Parameters.AddWithValue("@user_id", ModelStock._StockUserId())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>The dropshipping warehouse picked for the order: its location id goes in sale_order_header.warehouse_id.</summary>
    Public Sub _updSaleOrderDropshipping(ByVal sale_order_id As Integer, ByVal warehouse_id As Integer)
        ' Touches only warehouse_id. No status, stock or tracking row is written, and an order id
        ' that does not exist updates nothing.
        Dim cmd As New MySqlCommand("UPDATE sale_order_header SET warehouse_id = @warehouse_id WHERE sale_order_id = @sale_order_id")
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        _InsertUpdateData(cmd)
    End Sub
End Module
