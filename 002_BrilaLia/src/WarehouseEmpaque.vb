' A packing-station screen in which the operator first scans a sale order number and the form
' loads that order's detail lines into DataGridView1, along with the tracking number the order is
' expected to ship under. The operator then scans a shipping label; its length and text choose a
' carrier name and extract the tracking number, which is checked against existing shipments and,
' when an expected number exists, compared with it. Each grid line is then marked with status 2
' and written as a shipment row. The two text boxes act as a two-step state: the order box is
' editable until an order loads, then only the tracking box is, and TrackingNumberLBL carries the
' expected number between the two handlers. Per-carrier buttons stamp today's unbatched shipments
' for the warehouse with a new batch id and print them, and _getTotalShippedOrders refreshes the
' counters after loading, after each save, after each clear and after each cut.
Imports MySqlConnector
Imports System.Text.RegularExpressions
Imports Telerik.WinControls

Public Class WarehouseEmpaque

    ''' <summary>
    ''' The order box gets focus and the tracking box is locked, so a label scan cannot be taken
    ''' before an order is loaded.
    ''' </summary>
    Private Sub WarehouseEmpaque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtbox_sale_order_1.Focus()
        TrackingNumberTXT.ReadOnly = True
        ' Fills the day's counters and the recent-shipments grid as soon as the screen opens.
        _getTotalShippedOrders()
    End Sub

    Private Sub txtbox_sale_order_1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtbox_sale_order_1.KeyPress
        ' Only Enter (character 13) acts, and only while the box is editable. Other keys edit the
        ' box normally.
        If e.KeyChar = Convert.ToChar(13) AndAlso Not txtbox_sale_order_1.ReadOnly Then
            Dim tot_items As Integer = 0
            Dim seller_sku, customer_name, reference_order_number, tracking_number, sale_order_id As String
            Dim ds As DataSet
            sale_order_id = txtbox_sale_order_1.Text
            ' Only one leading zero is removed, so "00345" becomes "0345", which still passes the
            ' digit checks below.
            If sale_order_id.StartsWith("0") Then
                sale_order_id = sale_order_id.Substring(1)
            End If
            ' _validate_num rejects empty text and any character that is not a digit. The second
            ' test also rejects ids of two characters or fewer. For example, "012" becomes "12"
            ' after stripping and is then refused.
            If _validate_num(sale_order_id) = False Then
                My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
                ErrorLbl.Text = "Pedido Invalido"
                txtbox_sale_order_1.Text = ""
                txtbox_sale_order_1.Focus()
                Exit Sub
            ElseIf Len(sale_order_id) <= 2 Or IsNumeric(sale_order_id) = False Then
                My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
                ErrorLbl.Text = "Pedido Invalido"
                txtbox_sale_order_1.Text = ""
                txtbox_sale_order_1.Focus()
                Exit Sub
            End If
            Dim cmd As New MySqlConnector.MySqlCommand
            ' v_getSaleOrderDetailList2 returns one row per detail line. The header fields used
            ' below (customer, reference, exception flag) are read from the first row only.
            cmd.CommandText = "SELECT * FROM v_getSaleOrderDetailList2 WHERE sale_order_id = '" & sale_order_id & "'"
            ds = ModelMain._GetDataSet(cmd, "sale_order_detail")
            ' The count of shipment rows already stored for this order is only displayed in
            ' ContadorLbl. It does not stop the order from being packed again.
            cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE sale_order_id = '" & sale_order_id & "'"
            Dim contador As Integer = ModelMain._execScalar(cmd)
            ContadorLbl.Text = contador
            Dim registros As Integer = ds.Tables(0).Rows.Count
            If registros > 0 Then
                CustomerIDLBL.Text = ds.Tables(0).Rows(0).Item("customer_id")
                ' Two customer ids get a fixed short label instead of the customer name. The first
                ' starts from the header's tracking number; the second starts from "0", so only a
                ' warranty row can give it an expected number.
                If ds.Tables(0).Rows(0).Item("customer_id") = 27 Then
                    CustomerNameLBL.Text = "ML"
                    reference_order_number = ds.Tables(0).Rows(0).Item("reference_order_number")
                    cmd.CommandText = "SELECT tracking_number FROM sale_order_header WHERE sale_order_id = '" & sale_order_id & "'"
                    tracking_number = ModelMain._execScalar(cmd)
                    ' An empty or missing scalar result becomes "0". The tracking handler reads
                    ' "0" as "no expected number" and then accepts any label that is not a
                    ' duplicate.
                    If IsNothing(tracking_number) Or Len(tracking_number) <= 0 Then
                        tracking_number = "0"
                    End If
                    ' When tracking_number_exception is 1, the number stored in
                    ' sale_order_warranty replaces the header's number. If that lookup is empty it
                    ' falls back to "0", not to the header value.
                    If ds.Tables(0).Rows(0).Item("tracking_number_exception") = 1 Then
                        cmd.CommandText = "select `tracking_number` from sale_order_warranty where `sale_order_id` = '" & sale_order_id & "'"
                        tracking_number = ModelMain._execScalar(cmd)
                        If IsNothing(tracking_number) Or Len(tracking_number) <= 0 Then
                            tracking_number = "0"
                        End If
                    End If
                ElseIf ds.Tables(0).Rows(0).Item("customer_id") = 23 Then
                    CustomerNameLBL.Text = "LN"
                    reference_order_number = ds.Tables(0).Rows(0).Item("reference_order_number")
                    tracking_number = "0"
                    If ds.Tables(0).Rows(0).Item("tracking_number_exception") = 1 Then
                        cmd.CommandText = "select `tracking_number` from sale_order_warranty where `sale_order_id` = '" & sale_order_id & "'"
                        tracking_number = ModelMain._execScalar(cmd)
                        If IsNothing(tracking_number) Or Len(tracking_number) <= 0 Then
                            tracking_number = "0"
                        End If
                    End If
                Else
                    CustomerNameLBL.Text = ds.Tables(0).Rows(0).Item("customer_name")
                    ' A null reference number is stored as "0". An empty or missing header
                    ' tracking number also becomes "0".
                    If IsDBNull(ds.Tables(0).Rows(0).Item("reference_order_number")) Then
                        reference_order_number = "0"
                    Else
                        reference_order_number = ds.Tables(0).Rows(0).Item("reference_order_number")
                    End If
                    cmd.CommandText = "SELECT tracking_number FROM sale_order_header WHERE sale_order_id = '" & sale_order_id & "'"
                    tracking_number = ModelMain._execScalar(cmd)
                    If IsNothing(tracking_number) Or Len(tracking_number) <= 0 Then
                        tracking_number = "0"
                    End If
                End If
                ' TrackingNumberLBL is how the expected number reaches TrackingNumberTXT_KeyPress,
                ' which compares scanned labels against it.
                TrackingNumberLBL.Text = tracking_number
                ' This test always passes because registros is already above zero. The Else branch
                ' would send the form back to order entry.
                If ds.Tables(0).Rows.Count <> 0 Then
                    For Each itm As DataRow In ds.Tables(0).Rows
                        ' Values are converted to strings for the grid. The save loop reads the
                        ' cells named "sale_order_detail_id" and "product_id", so these positions
                        ' must match the grid's column order.
                        Dim list() As String = {itm.Item("product_id"), itm.Item("seller_sku"), itm.Item("product_name"), itm.Item("quantity"), itm.Item("sale_order_detail_id"), itm.Item("product_cost_tax_exc")}
                        ' Rows are appended without clearing the grid first. Loading locks the
                        ' order box, so the grid is emptied only by a completed save or by
                        ' _clearAlerts before the next order can be scanned.
                        Dim nRow As Integer = DataGridView1.Rows.Add(list)
                        tot_items += 1
                    Next
                    GroupBox2.Text = "Total Items: " & tot_items
                    ' Writes back the id with its leading zero removed, because the save loop
                    ' later takes the order id from this box.
                    txtbox_sale_order_1.Text = sale_order_id
                    ' Swaps which box accepts input: the order box is locked and the tracking box
                    ' opens, moving the operator to the label step.
                    txtbox_sale_order_1.ReadOnly = True
                    TrackingNumberTXT.ReadOnly = False
                    TrackingNumberTXT.Focus()
                Else
                    My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
                    ErrorLbl.Text = "Pedido no se encontro"
                    txtbox_sale_order_1.Text = ""
                    txtbox_sale_order_1.Focus()
                    txtbox_sale_order_1.ReadOnly = False
                    TrackingNumberTXT.ReadOnly = True
                End If
            Else
                ' An order with no detail rows is reported as invalid and the box is cleared,
                ' while the tracking box stays locked.
                My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
                ErrorLbl.Text = "Pedido Invalido"
                txtbox_sale_order_1.Text = ""
                txtbox_sale_order_1.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Classifies a scanned label, normalizes its tracking number, rejects duplicates and
    ''' mismatches, then stores every grid line under the final number. Each rejection is a thrown
    ''' exception, so the Catch block is the single failure path: it sounds the alarm, paints the
    ''' box red and keeps the order loaded so another label can be scanned.
    ''' </summary>
    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try
            If e.KeyChar = Convert.ToChar(13) Then
                Dim total_num_count As Integer
                Dim sale_order_id, estafeta_tracking_number, name, sale_order_detail_id, product_id As String
                Dim product_quantity As ArrayList = New ArrayList()
                Dim productsList As ArrayList = New ArrayList()
                Dim cmd As New MySqlConnector.MySqlCommand
                Dim tracking_number As String = TrackingNumberTXT.Text
                ' A scan containing any of these words, in any case, is discarded without alarm
                ' and the box is cleared, so scanned label text rather than a tracking code never
                ' reaches the save.
                If tracking_number.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 Or tracking_number.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 Or tracking_number.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or tracking_number.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or tracking_number.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 Or tracking_number.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    TrackingNumberTXT.Text = String.Empty
                    Exit Sub
                End If
                ' "0" here means no expected number. In that case the branches below skip the
                ' equality test and accept any number that is not already stored.
                Dim arl_tracking_number As String = TrackingNumberLBL.Text
                Dim userid As String = MDIParent1.UserID_lbl.Text
                Dim carrierName As String
                ' Branches are tried in order, and the 34-or-more test runs first. A long scan
                ' that contains "orden" therefore uses the trailing-digits rule here and never
                ' reaches the later "orden" branch. Any other long scan keeps twelve characters
                ' from index 22; a 40-character scan keeps positions 22 to 33 and drops the last
                ' six.
                If Len(tracking_number) >= 34 Then
                    If tracking_number.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                        carrierName = "iENVIOS"
                        Dim sp As String = IgnoraTextoiEnvios(tracking_number)
                        tracking_number = sp
                    Else
                        carrierName = "Fedex"
                        tracking_number = tracking_number.Substring(22, 12)
                    End If
                    ' A parameterized count of shipment rows already holding this number. Any
                    ' match throws "Guia Duplicada", which the Catch block shows in ErrorLbl.
                    cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                    cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                    total_num_count = ModelMain._execScalar(cmd)
                    If total_num_count > 0 Then
                        Throw New System.Exception("Guia Duplicada")
                    ElseIf arl_tracking_number <> "0" Then
                        If tracking_number = arl_tracking_number Then
                            TrackingNumberTXT.BackColor = Color.Green
                            ErrorLbl.Text = ""
                        Else
                            Throw New System.Exception("Guia Incorrecta")
                        End If
                    End If
                ElseIf Len(tracking_number) = 10 Then
                    If tracking_number.StartsWith("Mi", StringComparison.CurrentCultureIgnoreCase) Then
                        carrierName = "99Min"
                    Else
                        carrierName = "DHL"
                    End If
                    cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                    cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                    total_num_count = ModelMain._execScalar(cmd)
                    If total_num_count > 0 Then
                        Throw New System.Exception("Guia Duplicada")
                    ElseIf arl_tracking_number <> "0" Then
                        If tracking_number = arl_tracking_number Then
                            TrackingNumberTXT.BackColor = Color.Green
                            ErrorLbl.Text = ""
                        Else
                            Throw New System.Exception("Guia Invalida")
                        End If
                    End If
                ElseIf Len(tracking_number) = 22 Then
                    carrierName = "ESTAFETA"
                    cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                    cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                    total_num_count = ModelMain._execScalar(cmd)
                    If total_num_count > "0" Then
                        Throw New System.Exception("Guia Duplicada")
                    ElseIf arl_tracking_number <> "0" Then
                    End If
                ElseIf Len(tracking_number) = 9 Then
                    carrierName = "99Min"
                    cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                    cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                    total_num_count = ModelMain._execScalar(cmd)
                    If total_num_count > "0" Then
                        Throw New System.Exception("Guia Duplicada")
                    ElseIf arl_tracking_number <> "0" Then
                    End If
                ElseIf Len(tracking_number) = 11 Then
                    Dim availableNumberType As New Integer
                    ' The first character alone picks the carrier name. "12345678901" takes the
                    ' first name, while "A1234567890" takes the second; both keep all 11
                    ' characters.
                    If Int32.TryParse(tracking_number.Substring(0, 1), availableNumberType) Then
                        carrierName = "MELI"
                        cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                        total_num_count = ModelMain._execScalar(cmd)
                        If total_num_count > "0" Then
                            Throw New System.Exception("Guia Duplicada")
                        ElseIf arl_tracking_number <> "0" Then
                        End If
                    Else
                        carrierName = "WALMART"
                        cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                        total_num_count = ModelMain._execScalar(cmd)
                        If total_num_count > "0" Then
                            Throw New System.Exception("Guia Duplicada")
                        ElseIf arl_tracking_number <> "0" Then
                        End If
                    End If
                ElseIf tracking_number.Length = 14 Or tracking_number.Length = 20 Then
                    carrierName = "PAQUETEXPRESS"
                    If tracking_number.Length > 14 Then
                        tracking_number = tracking_number.Substring(0, 14)
                    End If
                    cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                    cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                    total_num_count = ModelMain._execScalar(cmd)
                    If total_num_count > 0 Then
                        Throw New System.Exception("Guia Duplicada")
                    ElseIf arl_tracking_number <> "0" Then
                        If tracking_number = arl_tracking_number Then
                            TrackingNumberTXT.BackColor = Color.Green
                            ErrorLbl.Text = ""
                        Else
                            Throw New System.Exception("Guia Invalida")
                        End If
                    End If
                ElseIf tracking_number.Length = 30 Then
                    carrierName = "REDPACK"
                    ' A 30-character scan keeps eight characters starting at index 1, which drops
                    ' the first character and the last 21.
                    tracking_number = tracking_number.Substring(1, 8)
                    cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                    cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                    total_num_count = ModelMain._execScalar(cmd)
                    If total_num_count > 0 Then
                        Throw New System.Exception("Guia Duplicada")
                    ElseIf arl_tracking_number <> "0" Then
                        If tracking_number = arl_tracking_number Then
                            TrackingNumberTXT.BackColor = Color.Green
                            ErrorLbl.Text = ""
                        Else
                            Throw New System.Exception("Guia Invalida")
                        End If
                    End If
                ElseIf tracking_number.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    carrierName = "iENVIOS"
                    Dim stringProcessed As String = IgnoraTextoiEnvios(tracking_number)
                    tracking_number = stringProcessed
                    cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number"
                    cmd.Parameters.AddWithValue("@tracking_number", stringProcessed)
                    total_num_count = ModelMain._execScalar(cmd)
                    If total_num_count > "0" Then
                        Throw New System.Exception("Guia Duplicada")
                    ElseIf arl_tracking_number <> "0" Then
                    End If
                Else
                    tracking_number = TrackingNumberTXT.Text
                    carrierName = "Otro"
                    TrackingNumberTXT.BackColor = Color.Green
                    ErrorLbl.Text = ""
                End If
                ' For each grid line, the status update comes first, then the shipment insert.
                ' Both use the order id in the locked order box, which holds the stripped id
                ' written back on load. "28" is the same warehouse id that the counter and cut
                ' queries filter on.
                For j = 0 To DataGridView1.Rows.Count - 1
                    ' If a call throws partway through, the Catch block does not undo the lines
                    ' already processed, and the order stays loaded.
                    ModelSales._updSaleOrderStatus(txtbox_sale_order_1.Text, DataGridView1.Rows(j).Cells("sale_order_detail_id").Value, 2)
                    ModelWarehouse._InsertOrderShipped(txtbox_sale_order_1.Text, DataGridView1.Rows(j).Cells("sale_order_detail_id").Value, DataGridView1.Rows(j).Cells("product_id").Value, tracking_number, carrierName, "28")
                Next
                ' Returns the form to order entry by clearing both boxes and the grid, swapping
                ' which box is locked and resetting the colour, then refreshes the counters to
                ' include this shipment.
                txtbox_sale_order_1.Text = ""
                TrackingNumberTXT.Text = ""
                txtbox_sale_order_1.Focus()
                TrackingNumberTXT.ReadOnly = True
                txtbox_sale_order_1.ReadOnly = False
                DataGridView1.Rows.Clear()
                TrackingNumberTXT.BackColor = Color.White
                _getTotalShippedOrders()
            End If
        Catch ex As Exception
            ' Every rejection and every database error ends here: the order and grid stay as they
            ' were, the box turns red and keeps focus, and the exception text becomes the visible
            ' error.
            My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
            TrackingNumberTXT.BackColor = Color.Red
            TrackingNumberTXT.Focus()
            ErrorLbl.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Lets the operator abandon a loaded order without writing anything.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _clearAlerts()
    End Sub

    ''' <summary>
    ''' Counts distinct tracking numbers created since the start of the database server's current
    ''' day for warehouse 28. The total counts every row, while each carrier count includes only
    ''' rows whose batch is NULL or '0'. Each carrier counter therefore drops to zero after that
    ''' carrier's cut, while the total keeps growing. Rows stored with the "orden" carrier name have
    ''' no counter of their own, so they appear only in the total.
    ''' </summary>
    Private Sub _getTotalShippedOrders()
        Dim total_count As Integer
        Dim cmd As New MySqlConnector.MySqlCommand
        ' DISTINCT matters because each detail line of an order is stored as its own row under the
        ' same tracking number. A three-line order packed under one label counts once.
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() and warehouse_id = 28;"
        total_count = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            TotalCountTXT.Text = 0
        Else
            TotalCountTXT.Text = total_count
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'Fedex' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        Dim total_count_fedex As Integer = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            TotalFedexTxt.Text = 0
        Else
            TotalFedexTxt.Text = total_count_fedex
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'DHL' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        Dim total_count_dhl As Integer = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            TotalDHLTxt.Text = 0
        Else
            TotalDHLTxt.Text = total_count_dhl
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'ESTAFETA' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        Dim total_count_estafeta As Integer = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            TotalEstafetaTxt.Text = 0
        Else
            TotalEstafetaTxt.Text = total_count_estafeta
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'MELI' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        Dim total_count_meli As Integer = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            TotalMeliTxt.Text = 0
        Else
            TotalMeliTxt.Text = total_count_meli
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'Otro' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        Dim total_count_otros As Integer = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            TotalOtroTxt.Text = 0
        Else
            TotalOtroTxt.Text = total_count_otros
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'WALMART' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        Dim total_count_walmart As Integer = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            txtWalMart.Text = 0
        Else
            txtWalMart.Text = total_count_walmart
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = '99Min' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ' total_count_walmart is reused for the next three carriers. Each query result is shown
        ' before the variable is overwritten, so the values do not mix.
        total_count_walmart = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            txt99Minutos.Text = 0
        Else
            txt99Minutos.Text = total_count_walmart
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'PAQUETEXPRESS' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        total_count_walmart = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            txtPaquetExpress.Text = 0
        Else
            txtPaquetExpress.Text = total_count_walmart
        End If
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE date_created>= CURDATE() AND carrier_name = 'REDPACK' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        total_count_walmart = ModelMain._execScalar(cmd)
        If IsDBNull(total_count) Then
            txtRedPack.Text = 0
        Else
            txtRedPack.Text = total_count_walmart
        End If
        ' The grid is cleared before refilling, so each refresh replaces the list instead of
        ' appending to it.
        DataGridView2.Rows.Clear()
        ' Takes the five newest rows of the day. There is one row per detail line, so a single
        ' multi-line order can fill several of the five entries.
        cmd.CommandText = "SELECT * FROM m_order_shipping WHERE date_created>=CURDATE() and warehouse_id = 28 ORDER BY date_created DESC LIMIT 5"
        Dim count_ds As DataSet = ModelMain._GetDataSet(cmd, "count_order_ds")
        If count_ds.Tables(0).Rows.Count <> 0 Then
            For Each itm As DataRow In count_ds.Tables(0).Rows
                Dim list() As String = {itm.Item("sale_order_id"), itm.Item("tracking_number"), itm.Item("carrier_name")}
                Dim nRow As Integer = DataGridView2.Rows.Add(list)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Drops a loaded order without saving: it clears the grid and labels, unlocks the order box,
    ''' locks the tracking box and refreshes the counters.
    ''' </summary>
    Private Sub _clearAlerts()
        txtbox_sale_order_1.Text = ""
        txtbox_sale_order_1.ReadOnly = False
        txtbox_sale_order_1.Focus()
        ErrorLbl.Text = ""
        TrackingNumberTXT.Text = ""
        TrackingNumberTXT.BackColor = Color.White
        TrackingNumberTXT.ReadOnly = True
        DataGridView1.Rows.Clear()
        CustomerNameLBL.Text = ""
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Returns True only when the text is one or more digits with nothing else, so an empty string
    ''' or text with spaces or a sign fails.
    ''' </summary>
    Private Function _validate_num(num As String) As Boolean
        Dim r As Regex = New Regex("^\d+$")
        Dim m As Match = r.Match(num)
        Return m.Success
    End Function

    ''' <summary>
    ''' Carrier cut for rows stored by the 34-or-more branch without "orden". After the Yes
    ''' confirmation it builds a batch id, stamps every unbatched row of today for this carrier and
    ''' warehouse, reads those rows back with their SKUs, prints them and refreshes the counters.
    ''' The cut buttons below follow the same steps and differ only in the carrier name and the
    ''' print title.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        ' 6 is the value of DialogResult.Yes; any other answer leaves the data untouched.
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        ' Randomize seeds Rnd from the system timer, and Int(100000 * Rnd() + 1) yields a whole
        ' number from 1 to 100000.
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        ' The batch id is the random number followed directly by the eight-digit yyyyMMdd date.
        ' For example, 4821 on a given day becomes "4821" plus that date. AddDays(0) leaves the
        ' current time unchanged.
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        ' Only rows still NULL or '0' are stamped, so a second cut on the same day prints only the
        ' shipments scanned since the previous cut.
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'Fedex' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        ' Rows are read back by the batch value just written. The inner join adds seller_sku and
        ' omits any shipment row whose detail id is not found in the view.
        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("FEDEX", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Same cut, for rows stored by the 10-character branch whose scan does not start with "Mi".
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'DHL' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("DHL", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Same cut, for rows saved under "Otro" by the fallback branch, which stores unrecognized
    ''' scans as typed.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'Otro' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("OTRO", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Same cut, for rows stored by the 22-character branch.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'ESTAFETA' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("ESTAFETA", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Same cut, for rows stored by the 11-character branch whose first character is a digit.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'MELI' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("MELI", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Same cut, for rows stored by the 11-character branch whose first character is not a digit.
    ''' </summary>
    Private Sub cmdWalMart_Click(sender As Object, e As EventArgs) Handles cmdWalMart.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'WALMART' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("WALMART", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Same cut, for rows stored by the 9-character branch and by 10-character scans starting with
    ''' "Mi", since both use the same carrier name.
    ''' </summary>
    Private Sub cmd99Minutos_Click(sender As Object, e As EventArgs) Handles cmd99Minutos.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = '99Min' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("99Min", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Walks backward to the last character that is not a digit and returns everything after it,
    ''' which is the trailing run of digits. For example, "Orden: 12345" yields "12345", and text
    ''' ending in a non-digit yields an empty string. If no non-digit is found, indexInicial stays 0
    ''' and only the first character is dropped. The Byte index holds positions up to 255.
    ''' </summary>
    Private Function IgnoraTextoiEnvios(codigo As String) As String
        Dim indexInicial As Byte
        Dim cadena As String
        'iENVIOS
        For i = codigo.Length - 1 To 0 Step -1
            If Not IsNumeric(codigo(i)) Then
                indexInicial = i
                Exit For
            End If
        Next
        cadena = codigo.Substring(indexInicial + 1)
        Return cadena
    End Function

    ''' <summary>
    ''' Same cut, for rows stored by the 14- and 20-character branch; this confirmation box also
    ''' shows a question icon.
    ''' </summary>
    Private Sub cmdPaquetExpress_Click(sender As Object, e As EventArgs) Handles cmdPaquetExpress.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'PAQUETEXPRESS' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("PAQUETEXPRESS", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Same cut, for rows stored by the 30-character branch, whose stored number is the eight
    ''' characters taken from index 1.
    ''' </summary>
    Private Sub cmdRedPack_Click(sender As Object, e As EventArgs) Handles cmdRedPack.Click
        Dim res As Integer
        res = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If res <> 6 Then
            Exit Sub
        End If
        Randomize()
        Dim NumeroAleatorio As Integer = Int((100000 * Rnd()) + 1)
        Dim cmd, cmd1 As New MySqlConnector.MySqlCommand
        Dim batch As String = NumeroAleatorio & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))
        cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE date_created >= CURDATE() AND carrier_name = 'REDPACK' AND (batch IS NULL OR batch = '0') and warehouse_id = 28;"
        ModelMain._InsertUpdateData(cmd)

        cmd1.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
        Dim batch_ds As DataSet = ModelMain._GetDataSet(cmd1, "batch_ds")
        ModelWarehouse._printTrackingNumberList("REDPACK", batch, batch_ds)
        _getTotalShippedOrders()
    End Sub
End Class
