' Searches orders and returns by a scanned or typed tracking number and shows the matches in a
' grid with fixed columns. _search tries four data sources in turn and stops at the first one that
' returns rows; Enter in the text box and Button1 both run it. Double-clicking a row opens an
' existing return, offers to create a new one, or shows the sale order detail, depending on the
' column. CellFormatting reads the hidden mediation_status column to colour the sale_order_id
' cell, so it depends on the grid columns that _search builds.
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector

Public Class ReturnSearchbyTrackingNumber
    ''' <summary>
    ''' Enter in the tracking box runs the same search as Button1, so both paths fill the grid the
    ''' same way.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TrackingNumberTxt.KeyPress
        If (e.KeyChar = Convert.ToChar(Keys.Return)) Then
            _search()
        End If
    End Sub
    ''' <summary>
    ''' Runs up to four queries with one reused command and parameter, changing only CommandText.
    ''' The first query that returns at least one row supplies _ds, and showData binds it. If all
    ''' four come back empty, a message is shown instead and the grid stays cleared.
    ''' </summary>
    Private Sub _search()
        Dim _cmd As New MySqlCommand
        Dim _ds As DataSet
        Dim _rowCount As Int32
        Dim _results As Boolean = False

        _results = False
        Dim _searchValue As String = TrackingNumberTxt.Text
        Dim _courier As String

        ' The length of the raw input picks the branch. For example, a 34-character scan goes to
        ' the first branch and is cut to 12 characters. A 10- or 22-character entry keeps its full
        ' text. Any other length also keeps its text and gets the last label.
        If Len(_searchValue) >= 34 Then
            _courier = "Fedex"
            ' Keeps the 12 characters at indexes 22 to 33. On a 34-character scan that is the tail
            ' of the code; on a longer one, the characters after index 33 are dropped.
            _searchValue = _searchValue.Substring(22, 12)
        ElseIf Len(_searchValue) = 10 Then
            _courier = "DHL"
        ElseIf Len(_searchValue) = 22 Then
            _courier = "Estafeta"
        Else
            _courier = "Otro"
        End If

        ' The previous result is removed before any query runs, so a search that finds nothing
        ' leaves the grid empty, not stale.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' The parameter is added once and reused by all four command texts, which differ only in
        ' their source tables.
        _cmd.Parameters.AddWithValue("@searchValue", _searchValue)
        ' First source: shipping details left-joined to the sale order view on the order
        ' reference. The subquery takes the newest return for that reference by date_created, or
        ' null if there is none. Because of LIKE with % on both sides, a partial number such as
        ' the last digits still matches, and more than one row can come back.
        _cmd.CommandText = "SELECT
	                b.sale_order_id,
	                b.reference_order_number,
	                b.product_id,
	                b.seller_sku,
	                b.product_name,
	                b.supplier_name,
	                b.quantity,
	                (
                SELECT
	                `x1`.`id_return` 
                FROM
	                `return` `x1` 
                WHERE
	                ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `a`.`meli_oid` ) 
                ORDER BY
	                `x1`.`date_created` DESC 
	                LIMIT 1 
	                ) AS `id_return`,
	                a.tracking_number,
	                b.shipment_provider AS return_shipment_provider,
	                b.mediation_status 
                FROM
	                m_melimediations_shipping_details a
	                LEFT JOIN v_getSaleOrderDetailList2 b ON a.meli_oid = b.reference_order_number 
                WHERE
	                a.tracking_number LIKE CONCAT('%', @searchValue, '%')"
        ' Only the first table of the returned DataSet is read; its row count decides whether the
        ' cascade stops here.
        _ds = ModelMain._GetDataSet(_cmd, "shipping_info")
        _rowCount = _ds.Tables(0).Rows.Count
        If _rowCount > 0 Then
            _results = True
            GoTo showData
        Else
            _results = False
            ' Second source: the sale order view on its own, matched on its own tracking_number
            ' column, with the same newest-return subquery keyed on the view's reference number.
            _cmd.CommandText = "SELECT
	                a.sale_order_id,
	                a.reference_order_number,
	                a.product_id,
	                a.seller_sku,
	                a.product_name,
	                a.supplier_name,
	                a.quantity,
	                (
                SELECT
	                `x1`.`id_return` 
                FROM
	                `return` `x1` 
                WHERE
	                ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `a`.`reference_order_number` ) 
                ORDER BY
	                `x1`.`date_created` DESC 
	                LIMIT 1 
	                ) AS `id_return`,
	                a.tracking_number,
	                a.shipment_provider AS return_shipment_provider,
	                a.mediation_status 
                FROM
	                v_getSaleOrderDetailList2 a 
                WHERE
	                a.tracking_number LIKE CONCAT('%', @searchValue, '%')"
            _ds = ModelMain._GetDataSet(_cmd, "shipping_info")
            _rowCount = _ds.Tables(0).Rows.Count
            If _rowCount > 0 Then
                _results = True
                GoTo showData
            Else
                _results = False
                ' Third source: label records left-joined to the view by sale_order_id. The
                ' carrier name is aliased as return_shipment_provider, so the double-click courier
                ' mapping can read it under the same name.
                _cmd.CommandText = "SELECT
	                    b.sale_order_id,
	                    b.reference_order_number,
	                    b.product_id,
	                    b.seller_sku,
	                    b.product_name,
	                    b.supplier_name,
	                    b.quantity,
	                    (
                    SELECT
	                    `x1`.`id_return` 
                    FROM
	                    `return` `x1` 
                    WHERE
	                    ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `b`.`reference_order_number` ) 
                    ORDER BY
	                    `x1`.`date_created` DESC 
	                    LIMIT 1 
	                    ) AS `id_return`,
	                    a.tracking_number,
	                    a.carrier_name AS return_shipment_provider,
	                    b.mediation_status 
                    FROM
	                    shipping_label_info AS a
	                    LEFT JOIN v_getSaleOrderDetailList2 AS b ON b.sale_order_id = a.sale_order_id 
                    WHERE
	                    a.tracking_number LIKE CONCAT('%', @searchValue, '%')"
                _ds = ModelMain._GetDataSet(_cmd, "shipping_info")
                _rowCount = _ds.Tables(0).Rows.Count
                If _rowCount > 0 Then
                    _results = True
                    GoTo showData
                Else
                    _results = False
                    ' Last source: the returns view, which supplies id_return directly.
                    ' mediation_status is a constant empty string, so CellFormatting paints these
                    ' rows white. No return_shipment_provider column is selected, so the hidden
                    ' grid column stays empty and a return created from such a row would get
                    ' courier code 4.
                    _cmd.CommandText = "SELECT
	                                        a.sale_order_id,
	                                        a.reference_order_number,
	                                        a.product_id,
	                                        a.seller_sku,
	                                        a.product_name,
	                                        a.supplier_name,
	                                        a.quantity,
	                                        a.id_return,
	                                        a.tracking_number,
                                            '' AS mediation_status 
                                        FROM
	                                        mu_v_returninfo AS a 
                                        WHERE
	                                        a.tracking_number LIKE CONCAT('%', @searchValue, '%')"
                    _ds = ModelMain._GetDataSet(_cmd, "shipping_info")
                    _rowCount = _ds.Tables(0).Rows.Count
                    ' This branch only sets the flag. The label below is reached either by falling
                    ' through from here or by a GoTo from an earlier source.
                    If _rowCount <= 0 Then
                        _results = False
                    Else
                        _results = True
                    End If
                End If
            End If
        End If

showData:
        ' _results is True only when the query assigned last to _ds returned rows.
        If _results = False Then
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sin resultados")
        Else
            ' With AutoGenerateColumns off, exactly these 12 columns are built and are filled by
            ' DataPropertyName. A column whose property name is not in the result table stays
            ' blank. The index order matters because CellDoubleClick tests ColumnIndex 7 for
            ' id_return and 0 for sale_order_id.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 12
            '1.sale_order_id
            DataGridView1.Columns(0).Name = "sale_order_id"
            DataGridView1.Columns(0).HeaderText = "#SOiD"
            DataGridView1.Columns(0).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(0).ReadOnly = True
            '2.reference_order_number
            DataGridView1.Columns(1).Name = "reference_order_number"
            DataGridView1.Columns(1).HeaderText = "PedidoCanal"
            DataGridView1.Columns(1).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            '3.product_id
            DataGridView1.Columns(2).Name = "product_id"
            DataGridView1.Columns(2).HeaderText = "SKU"
            DataGridView1.Columns(2).DataPropertyName = "product_id"
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True
            '4.seller_sku
            DataGridView1.Columns(3).Name = "seller_sku"
            DataGridView1.Columns(3).HeaderText = "SellerSku"
            DataGridView1.Columns(3).DataPropertyName = "seller_sku"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True
            '5.product_name
            DataGridView1.Columns(4).Name = "product_name"
            DataGridView1.Columns(4).HeaderText = "Item"
            DataGridView1.Columns(4).DataPropertyName = "product_name"
            ' Product names are the only column not sized to displayed cells, so long names do not
            ' widen the grid.
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            DataGridView1.Columns(4).ReadOnly = True
            '6.supplier_name
            DataGridView1.Columns(5).Name = "supplier_name"
            DataGridView1.Columns(5).HeaderText = "PRoveedor"
            DataGridView1.Columns(5).DataPropertyName = "supplier_name"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True
            '7.quantity
            DataGridView1.Columns(6).Name = "quantity"
            DataGridView1.Columns(6).HeaderText = "Cantidad"
            DataGridView1.Columns(6).DataPropertyName = "quantity"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "id_return"
            DataGridView1.Columns(7).HeaderText = "#DevID"
            DataGridView1.Columns(7).DataPropertyName = "id_return"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "tracking_number"
            DataGridView1.Columns(8).HeaderText = "TrackingNumber"
            DataGridView1.Columns(8).DataPropertyName = "tracking_number"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "return_tracking_number"
            DataGridView1.Columns(9).HeaderText = "ReturnTrackingNumber"
            DataGridView1.Columns(9).DataPropertyName = "return_tracking_number"
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "return_shipment_provider"
            DataGridView1.Columns(10).HeaderText = "return_shipment_provider"
            DataGridView1.Columns(10).DataPropertyName = "return_shipment_provider"
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(10).ReadOnly = True
            ' Hidden columns still hold their bound values; the courier mapping reads column 10
            ' and CellFormatting reads column 11.
            DataGridView1.Columns(10).Visible = False

            DataGridView1.Columns(11).Name = "mediation_status"
            DataGridView1.Columns(11).HeaderText = "mediation_status"
            DataGridView1.Columns(11).DataPropertyName = "mediation_status"
            DataGridView1.Columns(11).ReadOnly = True
            DataGridView1.Columns(11).Visible = False


            ' The data source is assigned after the columns are configured, so binding fills the
            ' prepared columns.
            DataGridView1.DataSource = _ds.Tables(0)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _search()
    End Sub

    ''' <summary>
    ''' Clears the grid, its binding and the search box; no query runs.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        TrackingNumberTxt.Text = ""
    End Sub

    ''' <summary>
    ''' Column 7 (id_return) opens or creates a return, and column 0 (sale_order_id) opens the sale
    ''' order detail. Double-clicks on other columns do nothing.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A negative row index is the header row, which has no data to act on.
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = 7 Then
            Dim _returnId As Int32
            ' A null id_return means no return is linked yet, so one is offered for creation.
            ' Creation needs a sale order, so a null sale_order_id stops here with a notice.
            If IsDBNull(DataGridView1.CurrentRow.Cells("id_return").Value) Then
                If IsDBNull(DataGridView1.CurrentRow.Cells("sale_order_id").Value) Then
                    MsgBox("El pedido no tiene detalle de venta", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Aviso")
                    Exit Sub
                End If
                _returnId = 0
                ' RadMessageBox returns a DialogResult, which is compared as an Integer; only No
                ' cancels.
                Dim _answer As Integer = Telerik.WinControls.RadMessageBox.Show("¿Desea crear una devolucion de este pedido?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
                If _answer = DialogResult.No Then
                    Exit Sub
                End If
                ' Cell values are assigned to these Integer and String locals by implicit
                ' conversion, so a null product_id or quantity cell would fail here.
                Dim _productId, _warehouseId, _reson, _courier, _status, _returnSource, _quantity As Integer
                Dim _SKU, _referenceOrderNumber, _trackingNumber, _notes, _returnShipmentProvider As String
                _productId = DataGridView1.CurrentRow.Cells("product_id").Value
                _SKU = DataGridView1.CurrentRow.Cells("seller_sku").Value
                _referenceOrderNumber = DataGridView1.CurrentRow.Cells("reference_order_number").Value
                ' Warehouse, status, reason and source are fixed codes for every return created
                ' from this screen.
                _warehouseId = 1
                _trackingNumber = DataGridView1.CurrentRow.Cells("tracking_number").Value
                _returnShipmentProvider = Convert.ToString(DataGridView1.CurrentRow.Cells("return_shipment_provider").Value)
                ' InStr here is case-sensitive, so both spellings of the first carrier are
                ' checked. The first match wins: a provider text containing "Express" maps to 5,
                ' and an empty or unmatched provider maps to 4.
                If InStr(1, _returnShipmentProvider, "Fedex") > 0 Or InStr(1, _returnShipmentProvider, "FedEx") > 0 Then
                    _courier = 1
                ElseIf InStr(1, _returnShipmentProvider, "DHL") > 0 Or InStr(1, _returnShipmentProvider, "Express") > 0 Then
                    _courier = 5
                ElseIf InStr(1, _returnShipmentProvider, "UPS") > 0 Or InStr(1, _returnShipmentProvider, "UPS") > 0 Then
                    _courier = 8
                Else
                    _courier = 4
                End If
                _status = 1
                _reson = 5
                _returnSource = 7
                ' Quantity is copied from the grid row, so the return covers the whole row
                ' quantity.
                _quantity = DataGridView1.CurrentRow.Cells("quantity").Value
                _notes = "Creada automaticamente"
                Dim _bd As New clsConexion, id As New DataTable
                ' The header row is looked up by reference_order_number, and its sale_order_id is
                ' passed to _addReturn. The lookup must find at least one row, because Rows(0) is
                ' read directly.
                id = _bd.TraeDataTable("SELECT * FROM sale_order_header WHERE reference_order_number=@referenceOrderNumber", New MySqlParameter() {New MySqlParameter("@referenceOrderNumber", _referenceOrderNumber)}, CommandType.Text)

                ' _addReturn returns the id of the new return, which is then handed to the returns
                ' form.
                _returnId = ModelReturns._addReturn(_productId, _SKU, _referenceOrderNumber,
                                                    _warehouseId, _trackingNumber, _courier,
                                                    _status, _reson, _returnSource, _quantity, _notes, id.Rows(0).Item("sale_order_id"))
                ' Disposing the default form instance first means the next access to ReturnsForm
                ' creates a new instance, so the form opens with only the values set here. It is
                ' shown modeless.
                ReturnsForm.Dispose()
                ReturnsForm.SourceLBL.Text = 0
                ReturnsForm.ReturnIdTXT.Text = _returnId
                ReturnsForm.Show()
            Else
                ' A return already exists, so its id is opened in the returns form without
                ' creating anything.
                _returnId = DataGridView1.CurrentRow.Cells("id_return").Value
                ReturnsForm.Dispose()
                ReturnsForm.SourceLBL.Text = 0
                ReturnsForm.ReturnIdTXT.Text = _returnId
                ReturnsForm.Show()
            End If

        ElseIf e.ColumnIndex = 0 Then
            '-View Detail
            SaleOrderDetailForm.Dispose()
            ' Detail view: the default SaleOrderDetailForm instance is disposed just above, so the
            ' fields set below go into a new form.
            Dim _saleOrderId As Int32
            Dim _ds As DataSet
            Dim _cmd As New MySqlCommand
            ' The value is converted to Int32 before it is concatenated into the SQL. A null
            ' sale_order_id, possible from the LEFT JOIN sources, shows no detail.
            If IsDBNull(DataGridView1.CurrentRow.Cells("sale_order_id").Value) Then
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sin resultados")
                Exit Sub
            End If
            _saleOrderId = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            ' The query runs through the same ModelMain._GetDataSet helper as the search, and its
            ' first table is read.
            _cmd.CommandText = "SELECT * FROM mu_v_bitacoraventas_light WHERE sale_order_id = " & _saleOrderId
            _ds = ModelMain._GetDataSet(_cmd, "sale_info")
            ' Only the first row of the view is shown. An empty result shows no detail.
            If _ds.Tables(0).Rows.Count = 0 Then
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sin resultados")
                Exit Sub
            End If
            ' Fields without an IsDBNull check are assigned directly, so they must not be null in
            ' the view. Fields with a check get "", "NA" or 0 when null.
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = _ds.Tables(0).Rows(0).Item("sale_order_detail_id")
            SaleOrderDetailForm.CustomerIdLBL.Text = _ds.Tables(0).Rows(0).Item("customer_id")
            SaleOrderDetailForm.ProductNameTxt.Text = _ds.Tables(0).Rows(0).Item("product_name")
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = _ds.Tables(0).Rows(0).Item("sale_order_status_id")
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = _ds.Tables(0).Rows(0).Item("status_name")
            If IsDBNull(_ds.Tables(0).Rows(0).Item("shipping_recipient")) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = _ds.Tables(0).Rows(0).Item("shipping_recipient")
            End If
            If IsDBNull(_ds.Tables(0).Rows(0).Item("shipping_id_number")) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = _ds.Tables(0).Rows(0).Item("shipping_id_number")
            End If

            ' date_add goes through ToString, so a null value shows as an empty string.
            SaleOrderDetailForm.SODateAddTxt.Text = _ds.Tables(0).Rows(0).Item("date_add").ToString
            SaleOrderDetailForm.ProductIdTXT.Text = _ds.Tables(0).Rows(0).Item("product_id")
            SaleOrderDetailForm.SellerSkuTxt.Text = _ds.Tables(0).Rows(0).Item("seller_sku")
            SaleOrderDetailForm.SupplierNameTxt.Text = _ds.Tables(0).Rows(0).Item("supplier_name")
            SaleOrderDetailForm.QuantityTxt.Text = _ds.Tables(0).Rows(0).Item("quantity")
            SaleOrderDetailForm.SupplierIdTxt.Text = _ds.Tables(0).Rows(0).Item("supplier_id")
            ' Both cost boxes are always set to 0 and are never read from the view.
            SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            SaleOrderDetailForm.CostTaxIncTxt.Text = 0
            If IsDBNull(_ds.Tables(0).Rows(0).Item("reference_order_number")) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = _ds.Tables(0).Rows(0).Item("reference_order_number")
            End If

            SaleOrderDetailForm.ChannelTxt.Text = _ds.Tables(0).Rows(0).Item("customer_name")
            If IsDBNull(_ds.Tables(0).Rows(0).Item("carrier_name")) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = _ds.Tables(0).Rows(0).Item("carrier_name")
            End If
            If IsDBNull(_ds.Tables(0).Rows(0).Item("tracking_number")) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = _ds.Tables(0).Rows(0).Item("tracking_number")
            End If
            If IsDBNull(_ds.Tables(0).Rows(0).Item("ml_shipping_status")) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = _ds.Tables(0).Rows(0).Item("ml_shipping_status")
            End If

            ' A null or zero is_kit removes TabPage2 by key and marks the form as not a kit. Any
            ' other value keeps the tab and sets the label to 1.
            If IsDBNull(_ds.Tables(0).Rows(0).Item("is_kit")) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If _ds.Tables(0).Rows(0).Item("is_kit") = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If

            ' count_items decides the cart tab. For example, 3 keeps TabPage3 and sets isCartLBL
            ' to 1, while 1, 0 or null removes it and sets 0.
            If IsDBNull(_ds.Tables(0).Rows(0).Item("count_items")) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If _ds.Tables(0).Rows(0).Item("count_items") <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If
            ' The sale order id is set last, and then the form opens modally, so this handler
            ' waits until the detail form closes.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = _saleOrderId
            SaleOrderDetailForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Runs for every cell that is painted, so the check is cheap and only sets the back colour of
    ''' the row's sale_order_id cell.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex >= 0 Then
            ' The mediation_status column only exists after a successful search builds the
            ' columns; until then, the handler returns without doing anything.
            If DataGridView1.Columns("mediation_status") Is Nothing Then
                Return
            End If
            Dim mediationStatus As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)
            ' Statuses are compared exactly: opened claims or disputes are red, closed ones are
            ' yellow, and either return status is blue. Null, which becomes an empty string, and
            ' any other value give white, which also resets cells reused from earlier results.
            If mediationStatus = "claim_opened" Or mediationStatus = "dispute_opened" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
            ElseIf mediationStatus = "claim_closed" Or mediationStatus = "dispute_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
            ElseIf mediationStatus = "return_opened" Or mediationStatus = "return_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
            Else
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
            End If

        End If

    End Sub


End Class
