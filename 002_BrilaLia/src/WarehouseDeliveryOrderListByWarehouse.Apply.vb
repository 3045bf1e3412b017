Imports MerchantBLLWPF
Imports MerchantBLLWPF.Interfaces
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.ModelosAmazon
Imports MerchantBLLWPF.Clases
Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports System.Threading
Imports ExcelDataReader
Imports Newtonsoft.Json.Linq
Imports RestSharp
Imports ClosedXML.Excel
Imports Newtonsoft.Json


Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits RadForm


    ''' <summary>
    ''' Runs the action chosen in ActionMerchantCB on every row whose chk cell is ticked. The
    ''' picking-list confirmation is asked before any action, including the ones that do not print.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim response = Telerik.WinControls.RadMessageBox.Show("¿Al imprimir estos pedidos generará un picking list, desea continuar?", "Aviso", System.Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)

        ' Only No cancels; any other answer goes on.
        If response = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' orderNumber and itemId are shared by all the action branches. The print loop's Catch
        ' message reads orderNumber, so it names the order most recently read from a row.
        Dim orderNumber As Integer
        Dim itemId As Integer
        ' The selected value is converted to String. A value that matches none of the branches
        ' below, including Nothing, makes the handler end silently after the prompt.
        Dim typeTransaction As String = ActionMerchantCB.SelectedValue
        ' Both print modes share the per-row printing loop. Only ImprimirGuia builds a picking
        ' list first.
        If typeTransaction = "ImprimirGuia" Or typeTransaction = "ReImprimeGuia" Then

            ' These locals last for the whole print run. Each ticked row reassigns the ones it
            ' reads before using them, so no carrier, tracking number, SKU or kit table from the
            ' previous order reaches the next order's label.
            Dim varCarrier As String
            Dim varTrackingNumber As String
            Dim trackingNumber As String
            Dim varRecipientName As String

            Dim varSKU As String
            Dim varItemName As String
            Dim varSupplierName As String = ""

            ' varLabelCounter is the total of ticked rows, counted before any label is printed.
            ' varLabelCounter2 is the running position used for the progress text.
            Dim varLabelCounter As Integer = 0
            Dim varLabelCounter2 As Integer = 0

            ' In the print loop, i, k and q take the row's sale_order_detail_id, product_id and
            ' quantity, and s indexes the kit item rows.
            Dim i As Integer
            Dim k As Integer
            Dim q As Integer
            Dim is_kit As Integer

            Dim s As Integer

            Dim itemsData As DataSet
            Dim RFC As String
            Dim varCustomerId As Integer
            ' Kept as text, so the status tests further down compare it with the string "6".
            Dim orderStatusId As String

            ' Only the print actions clear the log grid. The other actions neither clear nor write
            ' to it.
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()

            ' Stores the chosen warehouse in the form-level warehouse_id before the picking list
            ' is built.
            warehouse_id = WarehouseIdCB.SelectedValue.ToString

            ' This whole loop runs before any label is printed, so every picking-list entry for
            ' the run exists before the first label goes out.
            If typeTransaction = "ImprimirGuia" Then

                ' The picking list id is a random whole number from 1 to 100000, with no padding,
                ' followed by today's date as yyMMdd. For example, 4821 gives "4821" plus six date
                ' digits, so ids are 7 to 12 characters long. Every ticked order in this run is
                ' added under the same id.
                Randomize()
                Dim varRandom As Integer = CInt(Int((100000 * Rnd()) + 1))
                ' AddDays(0) leaves the date unchanged, so the suffix is today's date.
                Dim pickingList As String = varRandom & String.Format("{0:yyMMdd}", DateTime.Now.AddDays(0))


                ' No Try wraps this loop. An exception while adding to the picking list ends the
                ' handler before any label is printed or any status is changed.
                For Each DataGridViewRow As DataGridViewRow In DataGridView1.Rows
                    ' CBool turns an unset (Nothing) chk cell into False.
                    If CBool(DataGridViewRow.Cells("chk").Value) Then
                        ' Counted for every ticked row, whether or not the order is added to the
                        ' list, so the progress total matches the rows the print loop visits.
                        varLabelCounter += 1

                        orderNumber = DataGridViewRow.Cells("sale_order_id").Value
                        varItemName = DataGridViewRow.Cells("product_name").Value
                        varSupplierName = DataGridViewRow.Cells("supplier_name").Value
                        ' A missing carrier is passed to _addPickingList as an empty string.
                        If IsDBNull(DataGridViewRow.Cells("carrier_name").Value) Then
                            varCarrier = ""
                        Else
                            varCarrier = DataGridViewRow.Cells("carrier_name").Value
                        End If

                        ' Picking lists are only built when the logged-in user's warehouse_id is
                        ' 1. For other users, the ticked rows are only counted.
                        If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 1 Then
                            ' An order that _CanAddPickingList rejects is logged as an error here.
                            ' The print loop below does not consult this result, so its label is
                            ' still printed.
                            If ModelWarehouse._CanAddPickingList(orderNumber) = True Then
                                ' Every accepted order goes under the same pickingList id, the
                                ' warehouse chosen in WarehouseIdCB and its own carrier.
                                ModelWarehouse._addPickingList(orderNumber, pickingList, warehouse_id, varCarrier)
                            Else
                                ' Log rows are order number, OK or ERROR, and a message, in that
                                ' order.
                                Dim log() As String = {orderNumber, "ERROR", "Pedido en otro Picking List"}
                                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                            End If
                        Else

                        End If
                    Else

                    End If
                Next

                ' Like the add loop above, the picking list is only printed when the logged-in
                ' user's warehouse_id is 1. The carrier passed is the one from the last ticked row
                ' read in that loop.
                If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 1 Then
                    ' When _CanPrintPickingList returns False, the list is not printed and nothing
                    ' is logged. The labels below are still printed.
                    If ModelWarehouse._CanPrintPickingList(pickingList) = True Then
                        ModelWarehouse._printPickingList(pickingList, varCarrier)
                    End If
                End If
            Else
                ' Reprinting builds no picking list. This loop only counts ticked rows for the
                ' progress bar.
                For Each DataGridViewRow As DataGridViewRow In DataGridView1.Rows
                    ' Same count as in the ImprimirGuia loop, so both modes give the progress bar
                    ' the same total.
                    If CBool(DataGridViewRow.Cells("chk").Value) Then
                        varLabelCounter += 1
                    End If
                Next
            End If

            ' Each ticked row runs inside its own Try. An exception shows a message box for that
            ' order, and the loop goes on with the next row.
            For Each DataGridViewRow As DataGridViewRow In DataGridView1.Rows

                Try
                    ' Maximum is the number of ticked rows counted above. Value1 counts ticked
                    ' rows reached so far, for example "3 de 10".
                    pgbImpresionGuias.Maximum = varLabelCounter
                    ' Unticked rows still enter the Try and set Maximum, but do nothing else.
                    If CBool(DataGridViewRow.Cells("chk").Value) Then
                        Me.pgbImpresionGuias.Visible = True
                        varLabelCounter2 = varLabelCounter2 + 1


                        ' These display settings are set again on every ticked row. Only Value1
                        ' and Text change from one row to the next.
                        pgbImpresionGuias.ShowProgressIndicators = True
                        pgbImpresionGuias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
                        pgbImpresionGuias.SeparatorWidth = 0

                        ' Value1 is set directly from the running count below, not advanced by a
                        ' step, so Step and StepWidth do not drive the bar.
                        pgbImpresionGuias.StepWidth = 1
                        pgbImpresionGuias.Step = 1
                        pgbImpresionGuias.Value1 = varLabelCounter2

                        pgbImpresionGuias.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
                        ' On the third ticked row of ten, for example, this reads "Imprimiendo
                        ' guia : 3 de 10".
                        pgbImpresionGuias.Text = "Imprimiendo guia : " + varLabelCounter2.ToString + " de " + varLabelCounter.ToString
                        ' Everything runs on the UI thread, so the bar is repainted explicitly to
                        ' show progress between rows.
                        pgbImpresionGuias.Refresh()
                        pgbImpresionGuias.Show()

                        ' The cell values are converted by late binding. A DBNull in any of these
                        ' cells throws, and the row's Catch shows the error and moves on to the
                        ' next row.
                        orderNumber = DataGridViewRow.Cells("sale_order_id").Value
                        i = DataGridViewRow.Cells("sale_order_detail_id").Value
                        orderStatusId = DataGridViewRow.Cells("sale_order_status_id").Value
                        k = DataGridViewRow.Cells("product_id").Value
                        ' q multiplies each kit item's quantity in the kit branches below.
                        q = DataGridViewRow.Cells("quantity").Value

                        ' A row with no carrier gets an empty name, which matches none of the
                        ' carrier branches and so takes the default print settings.
                        If IsDBNull(DataGridViewRow.Cells("carrier_name").Value) Then
                            varCarrier = ""
                        Else
                            varCarrier = DataGridViewRow.Cells("carrier_name").Value
                        End If
                        ' "19" and both spellings of 99Min become the single name "99Min" before
                        ' any carrier comparison below.
                        If varCarrier = "19" Or varCarrier = "99MIN" Or varCarrier = "99Min" Then
                            varCarrier = "99Min"
                        End If

                        varCustomerId = DataGridViewRow.Cells("customer_id").Value

                        ' Any value that cannot be read as a string leaves the shipment id as "0",
                        ' the same as an empty cell.
                        Try
                            If IsDBNull(DataGridViewRow.Cells("shipping_id_number").Value) Then
                                ' The integer 0 becomes the string "0" in this String variable.
                                varTrackingNumber = 0
                            Else
                                varTrackingNumber = DataGridViewRow.Cells("shipping_id_number").Value
                            End If

                        Catch ex As Exception
                            varTrackingNumber = 0
                        End Try


                        ' The reference_order_number goes into varRecipientName, and that is what
                        ' the converters receive as their last argument.
                        varRecipientName = DataGridViewRow.Cells("reference_order_number").Value
                        varSKU = DataGridViewRow.Cells("seller_sku").Value
                        varItemName = DataGridViewRow.Cells("product_name").Value
                        varSupplierName = DataGridViewRow.Cells("supplier_name").Value
                        ' "0" stands for no tracking number; later tests look for "MEL" in it or
                        ' compare it with "0".
                        If IsDBNull(DataGridViewRow.Cells("tracking_number").Value) Then
                            trackingNumber = 0
                        Else
                            trackingNumber = DataGridViewRow.Cells("tracking_number").Value
                        End If


                        If IsDBNull(DataGridViewRow.Cells("shipping_recipient").Value) Then
                            RFC = "NA"
                        Else
                            RFC = DataGridViewRow.Cells("shipping_recipient").Value
                        End If


                        ' Converted to Integer. Only the value 1 is treated as a kit.
                        is_kit = DataGridViewRow.Cells("is_kit").Value

                        ' itemsData is only loaded for kits. Every branch that reads it is guarded
                        ' by is_kit = 1, apart from the print paths for customers 111 and 113,
                        ' which read it under the same condition.
                        If is_kit = 1 Then
                            ' Kit items are looked up by the row's product_id. The loops below
                            ' read seller_sku and the per-kit quantity from table 0, and the
                            ' direct MEL path also reads P_kit_product_id.
                            itemsData = ModelWarehouse._getKitItems(k)
                        Else
                            itemsData = Nothing
                        End If

                        ' "0" is the no-label value throughout. Each step that can fail returns or
                        ' keeps "0", and the next step checks for it before going on.
                        Dim labelData As String = "0"
                        Dim varLabel As String = "0"
                        Dim varTag As String = "0"
                        Dim varRecipient As String = "NA"

                        ' The customer id selects the label source. 27, 86 and 87 go through
                        ' mdlMercadoLibre, and every other id goes through ContMultiguia.
                        Select Case varCustomerId
                            ' These customers have four label sources: a direct Mercado Libre
                            ' download, a stored label, a merged multi-label PDF, and a download
                            ' fallback. Which one is used depends on the tracking number and the
                            ' multi-label count.
                            Case 27, 86, 87
                                ' Personal-delivery and to-be-agreed carriers have no printable
                                ' label, so the row is logged as an error and nothing is printed.
                                If varCarrier = "to_be_agreed" Or varCarrier = "Entrega Personal" Then
                                    Dim log() As String = {orderNumber, "ERROR", "No se puede imprimir guia de entrega personal"}
                                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                Else

                                    ' The printing path treats a count of 1 or more as multi-label
                                    ' and merges. The download path further down only merges when
                                    ' the count is above 1.
                                    Dim mlIsMultiGuia As Integer = ModelWarehouse._isMultiguia(orderNumber, 1)
                                    ' A new mdlMercadoLibre is created and logged in for each such
                                    ' row that passes the carrier check above. The same instance
                                    ' also does the carrier PDF rewrites in the print section
                                    ' further down.
                                    Dim mdlML As New mdlMercadoLibre
                                    ' Login runs before any mdlML label call in this branch.
                                    mdlML.Login()
                                    ' InStr returns the 1-based position, or 0 when absent. Labels
                                    ' are only downloaded directly when the tracking number
                                    ' contains "MEL" and the order is not multi-label. Both other
                                    ' paths try the stored or merged label first.
                                    If InStr(1, trackingNumber, "MEL") > 0 Then
                                        ' A count of 0 means one label, downloaded directly. Any
                                        ' other count takes the stored-or-merged route in the Else
                                        ' below.
                                        If mlIsMultiGuia = 0 Then
                                            ' clsPDF does the final conversion on this direct
                                            ' path. The other paths use
                                            ' ModelWarehouse._base64converter instead.
                                            Dim pdf2 As New clsPDF

                                            If is_kit = 1 Then
                                                Dim varDataKit As String = ""
                                                Dim varDataSKUKit As String = ""
                                                Dim varDataQtyKit As String = ""

                                                ' Count - 1 is -1 for an empty kit table, so the
                                                ' loop body does not run.
                                                Dim rows As Integer = itemsData.Tables(0).Rows.Count - 1
                                                For s = 0 To rows
                                                    ' For example, seller_sku "A1" with P_quantity 2 and
                                                    ' q 3 adds "A1:6/" to varDataKit and "6/" to
                                                    ' varDataQtyKit. varDataSKUKit takes
                                                    ' P_kit_product_id in place of the SKU.
                                                    varDataKit += itemsData.Tables(0).Rows(s).Item("seller_sku") & ":" & itemsData.Tables(0).Rows(s).Item("P_quantity") * q & "/"
                                                    varDataSKUKit += itemsData.Tables(0).Rows(s).Item("P_kit_product_id") & ":" & itemsData.Tables(0).Rows(s).Item("P_quantity") * q & "/"
                                                    varDataQtyKit += itemsData.Tables(0).Rows(s).Item("P_quantity") * q & "/"
                                                Next

                                                varTag = "0"
                                                ' The stored label is fetched first. If there is
                                                ' no stored label ("0"), one is downloaded through
                                                ' mdlML instead and then adjusted by carrier.
                                                labelData = ModelWarehouse._getTrackingNumberBase64(orderNumber, "1", False)

                                                If labelData = "0" Then
                                                    labelData = mdlML.GetLabelPDF(varTrackingNumber, orderNumber)
                                                    ' Carriers not named here get the MEL adjustment.
                                                    ' The names must match exactly, including the two
                                                    ' spaces in "DHL  a sucursal".
                                                    Select Case varCarrier
                                                        Case "Paquetexpress normal a domicilio"
                                                            labelData = mdlML.ManipulatePdfMEL(labelData, orderNumber)
                                                        Case "Estafeta Estándar Domicilio"
                                                            labelData = mdlML.ManipulatePdfEstafeta(labelData, orderNumber)
                                                        Case "DHL", "FedEx a sucursal", "Express", "FedEx Express Saver", "DHL  a sucursal"
                                                            labelData = mdlML.ManipulatePdfDHL(labelData, orderNumber)
                                                        Case Else
                                                            labelData = mdlML.ManipulatePdfMEL(labelData, orderNumber)
                                                    End Select
                                                End If


                                                ' The converter gets the row's SKU, quantity,
                                                ' carrier, customer and reference number. Its result
                                                ' replaces labelData and is what the print check
                                                ' further down tests.
                                                labelData = pdf2.Base64Converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)

                                            Else

                                                varTag = "0"
                                                ' A non-kit row skips the stored label and always
                                                ' downloads afresh, then gets the same carrier
                                                ' rewrite as the kit path above.
                                                labelData = mdlML.GetLabelPDF(varTrackingNumber, orderNumber)
                                                Select Case varCarrier
                                                    Case "Paquetexpress normal a domicilio"
                                                        labelData = mdlML.ManipulatePdfMEL(labelData, orderNumber)
                                                    Case "Estafeta Estándar Domicilio"
                                                        labelData = mdlML.ManipulatePdfEstafeta(labelData, orderNumber)
                                                    Case "DHL", "FedEx a sucursal", "Express", "FedEx Express Saver", "DHL  a sucursal"
                                                        labelData = mdlML.ManipulatePdfDHL(labelData, orderNumber)
                                                    Case Else
                                                        labelData = mdlML.ManipulatePdfMEL(labelData, orderNumber)
                                                End Select


                                                ' Same clsPDF conversion as on the kit path.
                                                labelData = pdf2.Base64Converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)

                                            End If

                                        Else

                                            varTag = "0"

                                            If mlIsMultiGuia >= 1 Then
                                                ' A failed merge is logged, but processing does not
                                                ' stop there. The "0" result falls into the
                                                ' single-label download below, so a row can log both
                                                ' this error and a later one.
                                                labelData = ModelWarehouse._mergeTrackingLabelBase4(orderNumber, mlIsMultiGuia, 1, varCarrier)

                                                If labelData = "0" Then
                                                    Dim log() As String = {orderNumber, "ERROR", "No se pudo unir multiguia, revise que las guias esten correctas"}
                                                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                                End If

                                            Else
                                                labelData = ModelWarehouse._getTrackingNumberBase64(orderNumber, "1", False)
                                            End If


                                            ' Fallback used when neither the merged label nor the
                                            ' stored label is available.
                                            If labelData = "0" Then
                                                labelData = ModelWarehouse._downloadB64_MLLabel_BETA(orderNumber, varTrackingNumber, k, varSKU, q, varCarrier)
                                            End If

                                            ' When every source returns "0", this error is logged,
                                            ' and the print check below logs a second error for
                                            ' the same order.
                                            If labelData = "0" Then
                                                Dim log() As String = {orderNumber, "ERROR", "No se ha creado guia o no se puede descargar de api"}
                                                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                            Else

                                                If is_kit = 1 Then
                                                    Dim varDataKit As String = ""
                                                    Dim varDataSKUKit As String = ""

                                                    Dim rows As Integer = itemsData.Tables(0).Rows.Count - 1
                                                    For s = 0 To rows
                                                        ' Kit items are joined with "+". For example,
                                                        ' seller_sku "A1" with p_quantity 2 and q 3 adds
                                                        ' "A1+" to the SKU list and "6+" to the quantity
                                                        ' list.
                                                        varDataKit += itemsData.Tables(0).Rows(s).Item("seller_sku") & "+"
                                                        varDataSKUKit += itemsData.Tables(0).Rows(s).Item("p_quantity") * q & "+"
                                                    Next

                                                    ' For kits, the converter gets the "+"-joined SKU
                                                    ' and quantity lists where a single SKU and quantity
                                                    ' would go.
                                                    labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varDataKit, varDataSKUKit, varCarrier, varCustomerId, varRecipientName)
                                                Else

                                                    labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)

                                                End If
                                            End If

                                        End If

                                    Else

                                        varTag = "0"

                                        ' A tracking number without "MEL" takes the same
                                        ' merged-or-stored route and the same download fallback,
                                        ' whatever the multi-label count.
                                        If mlIsMultiGuia >= 1 Then
                                            labelData = ModelWarehouse._mergeTrackingLabelBase4(orderNumber, mlIsMultiGuia, 1, varCarrier)

                                            If labelData = "0" Then
                                                Dim log() As String = {orderNumber, "ERROR", "No se pudo unir multiguia, revise que las guias esten correctas"}
                                                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                            End If

                                        Else
                                            labelData = ModelWarehouse._getTrackingNumberBase64(orderNumber, "1", False)
                                        End If


                                        If labelData = "0" Then
                                            ' Like the converters, the fallback download also gets
                                            ' the product, SKU, quantity and carrier.
                                            labelData = ModelWarehouse._downloadB64_MLLabel_BETA(orderNumber, varTrackingNumber, k, varSKU, q, varCarrier)
                                        End If


                                        If labelData = "0" Then
                                            Dim log() As String = {orderNumber, "ERROR", "No se ha creado guia o no se puede descargar de api"}
                                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                        Else
                                            If is_kit = 1 Then
                                                Dim varDataKit As String = ""
                                                Dim varDataSKUKit As String = ""

                                                Dim rows As Integer = itemsData.Tables(0).Rows.Count - 1
                                                For s = 0 To rows
                                                    varDataKit += itemsData.Tables(0).Rows(s).Item("seller_sku") & "+"
                                                Next

                                                ' This kit variant passes only the joined SKUs,
                                                ' together with the row quantity q.
                                                labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varDataKit, q, varCarrier, varCustomerId, varRecipientName)
                                            Else

                                                labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)

                                            End If
                                        End If
                                    End If
                                    ' VB's And evaluates both sides. Comparing Nothing with "0"
                                    ' treats Nothing as an empty string, so this test does not
                                    ' throw when labelData is Nothing; it only falls through to
                                    ' the next branches.
                                    If labelData <> "0" And Not IsNothing(labelData) Then
                                        ' One command is reused for the configuration lookups.
                                        ' Each new CommandText replaces the previous query before
                                        ' _execScalar runs it.
                                        Dim sql As New MySqlCommand
                                        ' LASER is the default. Only the branches that read
                                        ' LABEL_PRINT_ML_FEDEX or LABEL_PRINT_ML_MelDistribucion,
                                        ' or that set ZEBRA, change it.
                                        Dim varPrintFormat As String = "LASER"
                                        Dim varPrintRange As String
                                        Dim fedeximage As Boolean
                                        Dim labelQty As Integer

                                        ' Branches are tested in order and the first match wins.
                                        ' Exact FedEx/DHL names are tested before the substring
                                        ' tests, so a name matching both follows this branch.
                                        If varCarrier = "FedEx a sucursal" Or varCarrier = "Express" Or varCarrier = "DHL" Or varCarrier = "FedEx Express Saver" Or varCarrier = "DHL  a sucursal" Then
                                            ' For the exact FedEx and DHL names, the format comes
                                            ' from LABEL_PRINT_ML_FEDEX. The range stays x-x and
                                            ' the PDF is not rewritten.
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_FEDEX';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            ' x-x is the print range used whenever
                                            ' PRINT_RANGE_MELI is not read.
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "COORDINADORA") > 0 Then
                                            ' Coordinadora, Mensajeros Urbanos, Deprisa and
                                            ' Servientrega each get a carrier-specific rewrite of
                                            ' the PDF before printing and always print on the
                                            ' Zebra path.
                                            labelData = mdlML.ManipulateCoordinadoraPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "MENSAJEROS URBANOS") > 0 Then
                                            ' Mensajeros Urbanos labels go through the Envía
                                            ' Estándar rewrite.
                                            labelData = mdlML.ManipulateEnviaEstandarPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "DEPRISA") > 0 Then
                                            labelData = mdlML.ManipulateDeprisaPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "SERVIENTREGA") > 0 Then
                                            labelData = mdlML.ManipulateServiEntregaPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf varCarrier = "Paquetexpress normal a domicilio" Then
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                            varPrintRange = ModelMain._execScalar(sql)
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            labelData = mdlML.ManipulatePdfPaqueteExpress(labelData, orderNumber)
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf varCarrier = "MEL Distribution" Or varCarrier = "Agencias Mercado Libre" Or varCarrier = "Envía Estándar" Or varCarrier = "Estándar a domicilio" Then
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                            varPrintRange = ModelMain._execScalar(sql)
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            fedeximage = False
                                            labelQty = 1

                                        Else
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1
                                        End If

                                        ' Any format other than exactly "ZEBRA" prints on the
                                        ' laser path, including any other value read from
                                        ' m_configuration. The horizontal Zebra layout needs the
                                        ' carrier to equal "PAQUETEXPRESS" ignoring case, so
                                        ' "Paquetexpress normal a domicilio" prints with the
                                        ' normal Zebra call.
                                        If varPrintFormat = "ZEBRA" Then
                                            If varCarrier.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(orderNumber, labelQty, varPrintRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(orderNumber, labelQty, varPrintRange)
                                            End If
                                        Else
                                            ' fedeximage is False in every branch above.
                                            ModelWarehouse._printLabel_Laser(orderNumber, labelQty, varPrintRange, fedeximage)
                                        End If


                                        ' An order at status 6 is moved to 7. Any other status
                                        ' gets a tracking entry for 7 instead, so reprinting an
                                        ' order that has moved past 6 does not change its status.
                                        If orderStatusId = "6" Then
                                            ' The status change and the tracking entry both use i,
                                            ' this row's detail id.
                                            ModelSales._updSaleOrderStatus(orderNumber, i, 7)
                                        Else
                                            ModelSales._addSaleTracking(orderNumber, i, 7) ' Impresa
                                        End If

                                        ' The OK entry is written once the print call returns
                                        ' without an exception.
                                        Dim log() As String = {orderNumber, "OK", "Guia impresa correctamente"}
                                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                    ElseIf varTag <> "0" And Not IsNothing(varTag) Then

                                        RAWPOSPrinter.SendStringToPrinter(ModelUser.ds_userinfo.Tables(0).Rows(0).Item("printer1"), varTag)
                                        If orderStatusId = "6" Then
                                            ModelSales._updSaleOrderStatus(orderNumber, i, 7)
                                        Else
                                            ModelSales._addSaleTracking(orderNumber, i, 7) ' Impresa
                                        End If
                                        Dim log() As String = {orderNumber, "OK", "Guia impresa correctamente"}
                                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                    Else
                                        ' Reached when labelData is "0" or Nothing. The order is
                                        ' logged, and its status is left unchanged.
                                        Dim log() As String = {orderNumber, "ERROR", "No se puede imprimir guia"}
                                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                    End If
                                End If

                            ' Customer 111 gets its label only from ContMultiguia, using the
                            ' multi-label count. It has no direct Mercado Libre download and no
                            ' download fallback.
                            Case 111

                                Dim mlIsMultiGuia As Integer = ModelWarehouse._isMultiguia(orderNumber, 1)
                                ' ContMultiguia gets the multi-label count, the order and the
                                ' carrier. A result of "0" or Nothing means there is no label.
                                labelData = ContMultiguia(mlIsMultiGuia, orderNumber, varCarrier)

                                ' The no-label error is logged here. The check below repeats the
                                ' same condition, so nothing else runs for this row.
                                If labelData = "0" Or IsNothing(labelData) Then
                                    Dim log() As String = {orderNumber, "ERROR", "No se creado guia para este pedido, no se puede imprimir"}
                                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                End If

                                If labelData <> "0" And Not IsNothing(labelData) Then
                                    If is_kit = 1 Then
                                        ' Only the first kit item is sent. Its quantity is
                                        ' multiplied by the row quantity; for example, p_quantity
                                        ' 2 and q 3 give 6. A kit with no item rows raises an
                                        ' error here, which the outer Try reports in a message
                                        ' box.
                                        labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, itemsData.Tables(0).Rows(0).Item("seller_sku"), itemsData.Tables(0).Rows(0).Item("p_quantity") * q, varCarrier, varCustomerId, varRecipientName)
                                    Else
                                        labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)
                                    End If


                                    Dim sql As New MySqlCommand
                                    Dim mlDist As New mdlMercadoLibre
                                    Dim mlElektra As New mdlElektra

                                    ' The converter's result is checked again. If it returned "0"
                                    ' or Nothing, the row is neither printed nor logged.
                                    If labelData <> "0" And Not IsNothing(labelData) Then
                                        Dim varPrintFormat As String = "LASER"
                                        Dim varPrintRange As String
                                        Dim fedeximage As Boolean
                                        Dim labelQty As Integer

                                        ' Same exact FedEx/DHL test as in the Mercado Libre
                                        ' branch, reading LABEL_PRINT_ML_FEDEX for the format.
                                        If varCarrier = "FedEx a sucursal" Or varCarrier = "Express" Or varCarrier = "DHL" Or varCarrier = "FedEx Express Saver" Or varCarrier = "DHL  a sucursal" Then
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_FEDEX';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "COORDINADORA") > 0 Then
                                            labelData = mlDist.ManipulateCoordinadoraPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "ENVIA") > 0 Then

                                            varPrintFormat = "LASER"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "FALABELLA") > 0 Or InStr(1, UCase(varCarrier), "LINIO") > 0 Or InStr(1, UCase(varCarrier), "FLOTA LINIO") > 0 Then
                                            labelData = mlDist.ManipulateFalabellaPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "MENSAJEROS URBANOS") > 0 Then
                                            labelData = mlDist.ManipulateEnviaEstandarPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "DEPRISA") > 0 Then
                                            labelData = mlDist.ManipulateDeprisaPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "SERVIENTREGA") > 0 Then

                                            varPrintFormat = "LASER"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf varCarrier = "Paquetexpress normal a domicilio" Then
                                            ' As in the Mercado Libre branch, Paquetexpress reads
                                            ' PRINT_RANGE_MELI and LABEL_PRINT_ML_MelDistribucion
                                            ' and rewrites the PDF.
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                            varPrintRange = ModelMain._execScalar(sql)
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            labelData = mlDist.ManipulatePdfPaqueteExpress(labelData, orderNumber)
                                            fedeximage = False
                                            labelQty = 1


                                        ElseIf varCarrier = "MEL Distribution" Or varCarrier = "Agencias Mercado Libre" Or varCarrier = "Envía Estándar" Or varCarrier = "Estándar a domicilio" Then

                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                            varPrintRange = ModelMain._execScalar(sql)
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            fedeximage = False
                                            labelQty = 1

                                        Else

                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        End If

                                        If varPrintFormat = "ZEBRA" Then
                                            If varCarrier.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(orderNumber, labelQty, varPrintRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(orderNumber, labelQty, varPrintRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(orderNumber, labelQty, varPrintRange, fedeximage)
                                        End If

                                        If orderStatusId = "6" Then
                                            ModelSales._updSaleOrderStatus(orderNumber, i, 7)
                                        Else
                                            ModelSales._addSaleTracking(orderNumber, i, 7) ' Impresa
                                        End If


                                        Dim log() As String = {orderNumber, "OK", "Guia impresa correctamente"}
                                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                    End If

                                End If


                            ' Customer 113 follows customer 111 step for step, except that its
                            ' carrier list has no ENVIA or Falabella/Linio tests, and Servientrega
                            ' is rewritten and printed on Zebra.
                            Case 113
                                Dim mlIsMultiGuia As Integer = ModelWarehouse._isMultiguia(orderNumber, 1)
                                labelData = ContMultiguia(mlIsMultiGuia, orderNumber, varCarrier)

                                If labelData = "0" Or IsNothing(labelData) Then
                                    Dim log() As String = {orderNumber, "ERROR", "No se creado guia para este pedido, no se puede imprimir"}
                                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                End If

                                If labelData <> "0" And Not IsNothing(labelData) Then
                                    If is_kit = 1 Then
                                        ' As for customer 111, a kit sends only its first item,
                                        ' with that item's quantity multiplied by q.
                                        labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, itemsData.Tables(0).Rows(0).Item("seller_sku"), itemsData.Tables(0).Rows(0).Item("p_quantity") * q, varCarrier, varCustomerId, varRecipientName)
                                    Else
                                        labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)
                                    End If


                                    Dim sql As New MySqlCommand
                                    Dim mlDist As New mdlMercadoLibre
                                    Dim mlElektra As New mdlElektra


                                    ' As for customer 111, a "0" or Nothing from the converter
                                    ' ends the row with no print and no log entry.
                                    If labelData <> "0" And Not IsNothing(labelData) Then
                                        Dim varPrintFormat As String = "LASER"
                                        Dim varPrintRange As String
                                        Dim fedeximage As Boolean
                                        Dim labelQty As Integer

                                        If varCarrier = "FedEx a sucursal" Or varCarrier = "Express" Or varCarrier = "DHL" Or varCarrier = "FedEx Express Saver" Or varCarrier = "DHL  a sucursal" Then
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_FEDEX';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "COORDINADORA") > 0 Then
                                            labelData = mlDist.ManipulateCoordinadoraPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "MENSAJEROS URBANOS") > 0 Then
                                            labelData = mlDist.ManipulateEnviaEstandarPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "DEPRISA") > 0 Then
                                            labelData = mlDist.ManipulateDeprisaPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf InStr(1, UCase(varCarrier), "SERVIENTREGA") > 0 Then
                                            labelData = mlDist.ManipulateServiEntregaPdf(labelData, orderNumber)
                                            varPrintFormat = "ZEBRA"
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1

                                        ElseIf varCarrier = "Paquetexpress normal a domicilio" Then
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                            varPrintRange = ModelMain._execScalar(sql)
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            labelData = mlDist.ManipulatePdfPaqueteExpress(labelData, orderNumber)
                                            fedeximage = False
                                            labelQty = 1


                                        ElseIf varCarrier = "MEL Distribution" Or varCarrier = "Agencias Mercado Libre" Or varCarrier = "Envía Estándar" Or varCarrier = "Estándar a domicilio" Then

                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                            varPrintRange = ModelMain._execScalar(sql)
                                            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                            varPrintFormat = ModelMain._execScalar(sql)
                                            fedeximage = False
                                            labelQty = 1

                                        Else
                                            varPrintRange = "x-x"
                                            fedeximage = False
                                            labelQty = 1
                                        End If

                                        If varPrintFormat = "ZEBRA" Then
                                            If varCarrier.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(orderNumber, labelQty, varPrintRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(orderNumber, labelQty, varPrintRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(orderNumber, labelQty, varPrintRange, fedeximage)
                                        End If

                                        If orderStatusId = "6" Then
                                            ModelSales._updSaleOrderStatus(orderNumber, i, 7)
                                        Else
                                            ModelSales._addSaleTracking(orderNumber, i, 7) ' Impresa
                                        End If


                                        Dim log() As String = {orderNumber, "OK", "Guia impresa correctamente"}
                                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                    End If

                                End If


                            ' Every other customer gets its label from ContMultiguia and prints
                            ' without any m_configuration lookup, so the format here is only ever
                            ' LASER or ZEBRA.
                            Case Else

                                Dim mlIsMultiGuia As Integer = ModelWarehouse._isMultiguia(orderNumber, 1)
                                labelData = ContMultiguia(mlIsMultiGuia, orderNumber, varCarrier)

                                Dim mlDist As New mdlMercadoLibre

                                If labelData = "0" Or IsNothing(labelData) Then
                                    ' Nothing is normalised to "0" so later checks only need to
                                    ' test one value.
                                    labelData = "0"
                                    Dim log() As String = {orderNumber, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                Else

                                    ' Kits pass "+"-joined lists to the converter. For example,
                                    ' items "A1" with p_quantity 2 and "B2" with p_quantity 1,
                                    ' with q 3, give "A1+B2+" and "6+3+".
                                    If is_kit = 1 Then
                                        Dim varDataKit As String = ""
                                        Dim varDataSKUKit As String = ""
                                        Dim rows As Integer = itemsData.Tables(0).Rows.Count - 1
                                        For s = 0 To rows
                                            varDataKit += itemsData.Tables(0).Rows(s).Item("seller_sku") & "+"
                                            varDataSKUKit += itemsData.Tables(0).Rows(s).Item("p_quantity") * q & "+"
                                        Next
                                        labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varDataKit, varDataSKUKit, varCarrier, varCustomerId, varRecipientName)
                                    Else

                                        ' Only a non-kit row whose carrier is exactly "TCC" has
                                        ' its labels split here. Any carrier containing "TCC" is
                                        ' adjusted again further down, so an exact "TCC" label
                                        ' goes through both steps.
                                        If varCarrier = "TCC" Then
                                            labelData = mlDist.ManipulateTCCPdfSplitLabels(labelData, orderNumber, 3, 5, False)
                                        End If

                                        ' A non-kit row passes its single SKU and quantity, after
                                        ' any TCC split above.
                                        labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)

                                    End If

                                    Dim sql As New MySqlCommand
                                    Dim varPrintFormat As String = "LASER"
                                    Dim varPrintRange As String
                                    Dim fedeximage As Boolean
                                    Dim labelQty As Integer


                                    ' These tests run in this order and the first match wins.
                                    ' Servientrega prints on laser with no rewrite, as for
                                    ' customer 111.
                                    If InStr(1, UCase(varCarrier), "SERVIENTREGA") > 0 Then
                                        varPrintFormat = "LASER"
                                        varPrintRange = "x-x"
                                        fedeximage = False
                                        labelQty = 1

                                    ElseIf InStr(1, UCase(varCarrier), "DEPRISA") > 0 Then
                                        ' Deprisa is rewritten and printed on Zebra, as for the
                                        ' other customers.
                                        labelData = mlDist.ManipulateDeprisaPdf(labelData, orderNumber)
                                        varPrintFormat = "ZEBRA"
                                        varPrintRange = "x-x"
                                        fedeximage = False
                                        labelQty = 1

                                    ElseIf InStr(1, UCase(varCarrier), "TCC") > 0 Then
                                        labelData = mlDist.ManipulateTCCPdf(labelData, orderNumber)
                                        varPrintFormat = "ZEBRA"
                                        varPrintRange = "x-x"
                                        fedeximage = False
                                        labelQty = 1

                                    ElseIf InStr(1, UCase(varCarrier), "COORDINADORA") > 0 Then
                                        ' Coordinadora is tested last here, so a name containing
                                        ' both "TCC" and "COORDINADORA" gets the TCC rewrite.
                                        labelData = mlDist.ManipulateCoordinadoraPdf(labelData, orderNumber)
                                        varPrintFormat = "ZEBRA"
                                        varPrintRange = "x-x"
                                        fedeximage = False
                                        labelQty = 1

                                    Else

                                        ' Any other carrier, including an empty name, prints on
                                        ' laser with range x-x.
                                        varPrintRange = "x-x"
                                        fedeximage = False
                                        labelQty = 1

                                    End If

                                    If varPrintFormat = "ZEBRA" Then
                                        If varCarrier.ToUpper = "PAQUETEXPRESS" Then
                                            ModelWarehouse._printLabel_Zebra_Horizontal(orderNumber, labelQty, varPrintRange)
                                        Else
                                            ModelWarehouse._printLabel_Zebra(orderNumber, labelQty, varPrintRange)
                                        End If
                                    Else
                                        ModelWarehouse._printLabel_Laser(orderNumber, labelQty, varPrintRange, fedeximage)
                                    End If


                                    If orderStatusId = "6" Then
                                        ModelSales._updSaleOrderStatus(orderNumber, i, 7)
                                    Else
                                        ModelSales._addSaleTracking(orderNumber, i, 7) ' Impresa
                                    End If


                                    Dim log() As String = {orderNumber, "OK", "Guia impresa correctamente"}
                                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log)
                                End If
                        End Select

                    End If

                Catch ex As Exception

                    ' The message names orderNumber as it was last assigned. After the box is
                    ' closed, the loop goes on with the next row.
                    Telerik.WinControls.RadMessageBox.Show("error en el pedido: " + orderNumber.ToString + " descripcion: " + ex.Message, "Aviso", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                End Try

            Next
            ' ShowInTaskbar is a shared RadMessageBox setting, so it also applies to message boxes
            ' shown later by other screens.
            Telerik.WinControls.RadMessageBox.ShowInTaskbar = True
            ' The finish message appears even when some rows failed. The log window lists the
            ' outcome for each order.
            Telerik.WinControls.RadMessageBox.Show("El proceso termino correctamente.", "Aviso", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
            Me.pgbImpresionGuias.Visible = False

            ' The log window is shown after every print run, even when no entry was added.
            WarehouseDeliveryOrderListLog.Show()
            ' Runs the search again so the list reflects the statuses written above.
            _SearchWarehouseDeliveryOrderList()

        ElseIf typeTransaction = "DescargarGuia" Then

            ' The download branch declares its own locals. It calls no print method and no status
            ' update of its own.
            Dim varCarrier As String
            Dim varTrackingNumber As String
            Dim trackingNumber As String
            Dim varRecipientName As String
            Dim itemSKU As String

            Dim k As Integer
            Dim q As Integer


            ' No Try wraps this loop. An exception, such as a label that is not base64, ends the
            ' handler, and files already written stay in the folder.
            For intCount = 0 To DataGridView1.Rows.Count - 1
                If CBool(DataGridView1.Rows(intCount).Cells("chk").Value) Then

                    orderNumber = DataGridView1.Rows(intCount).Cells("sale_order_id").Value
                    itemSKU = DataGridView1.Rows(intCount).Cells("seller_sku").Value
                    itemId = DataGridView1.Rows(intCount).Cells("sale_order_detail_id").Value

                    k = DataGridView1.Rows(intCount).Cells("product_id").Value
                    q = DataGridView1.Rows(intCount).Cells("quantity").Value

                    ' An empty shipment id becomes the string "0".
                    If IsDBNull(DataGridView1.Rows(intCount).Cells("shipping_id_number").Value) Then
                        varTrackingNumber = 0
                    Else
                        varTrackingNumber = DataGridView1.Rows(intCount).Cells("shipping_id_number").Value
                    End If
                    ' In this branch trackingNumber holds reference_order_number, not the
                    ' tracking_number column used when printing.
                    trackingNumber = DataGridView1.Rows(intCount).Cells("reference_order_number").Value

                    ' A missing recipient becomes "SinNombre" here, while the print branch uses
                    ' "NA".
                    If IsDBNull(DataGridView1.Rows(intCount).Cells("shipping_recipient").Value) Then
                        varRecipientName = "SinNombre"
                    Else
                        varRecipientName = DataGridView1.Rows(intCount).Cells("shipping_recipient").Value
                    End If

                    If IsDBNull(DataGridView1.Rows(intCount).Cells("carrier_name").Value) Then
                        varCarrier = ""
                    Else
                        varCarrier = DataGridView1.Rows(intCount).Cells("carrier_name").Value
                    End If

                    ' Only the merge path and the Case Else path write a PDF in this handler. The
                    ' other branches leave the download to ModelWarehouse methods.
                    Select Case DataGridView1.Rows(intCount).Cells("customer_id").Value
                        Case 27, 86, 87

                            Dim mlIsMultiGuia As Integer = ModelWarehouse._isMultiguia(orderNumber, 1)

                            ' A merge failure stops the whole run with Exit Sub. Orders already
                            ' saved stay on disk, and the final message and folder opening are
                            ' skipped.
                            If mlIsMultiGuia > 1 Then
                                Dim labelData As String
                                labelData = ModelWarehouse._mergeTrackingLabelBase4(orderNumber, mlIsMultiGuia, 1, varCarrier)

                                If labelData = "0" Then
                                    MsgBox("No se pudo unir la multiguia, revise que todas las guias esten correctas, el proceso termina aqui", MsgBoxStyle.Information, "Error")
                                    Exit Sub
                                End If

                                ' FromBase64String throws FormatException on text that is not
                                ' base64.
                                Dim pdfBytes As Byte() = Convert.FromBase64String(labelData)

                                Dim labelDirectory As String
                                Dim FileName As String

                                labelDirectory = "C:\MerchantExportCOL\guias"
                                ' The file is named after the order number, and FileMode.Create
                                ' overwrites it. Several ticked rows of the same order leave only
                                ' the last label.
                                FileName = orderNumber & ".pdf"

                                If Not System.IO.Directory.Exists(labelDirectory) Then
                                    System.IO.Directory.CreateDirectory(labelDirectory)
                                End If

                                ' Save PDF to file
                                Dim stream As New FileStream(labelDirectory & "\" & FileName, FileMode.Create)
                                ' The whole decoded label is written, and Close flushes it to
                                ' disk.
                                stream.Write(pdfBytes, 0, pdfBytes.Length)
                                stream.Close()
                            Else
                                ' When _download_MLLabel returns True, the row is done. Otherwise
                                ' the stored label is fetched and passed through _base64converter
                                ' with this row's data.
                                If ModelWarehouse._download_MLLabel(orderNumber, itemId, DataGridView1.Rows(intCount).Cells("shipping_id_number").Value, varRecipientName, DataGridView1.Rows(intCount).Cells("customer_id").Value) = True Then
                                Else
                                    Dim labelData As String
                                    labelData = ModelWarehouse._getTrackingNumberBase64(orderNumber, "1", False)
                                    ' The last argument is the reference order number from this
                                    ' row.
                                    labelData = ModelWarehouse._base64converter(labelData, orderNumber, k, itemSKU, q, varCarrier, DataGridView1.Rows(intCount).Cells("customer_id").Value, trackingNumber)
                                End If
                            End If

                        Case 23
                            ' Customer 23 labels come from _download_LNLabel, given the recipient
                            ' name, the shipment id and the reference order number.
                            If ModelWarehouse._download_LNLabel(orderNumber, itemId, varRecipientName, varTrackingNumber, trackingNumber) = True Then
                            End If

                        Case 81
                            Dim labelData As String
                            ' Customer 81 uses _downloadB64_WMLabel_BETA with the reference order
                            ' number, product, SKU and quantity.
                            labelData = ModelWarehouse._downloadB64_WMLabel_BETA(orderNumber, trackingNumber, k, DataGridView1.Rows(intCount).Cells("seller_sku").Value, q)

                            'CS
                        Case 80, 103
                            Dim labelData As String
                            ' Customers 80 and 103 share _downloadB64_CSLabel, which also gets the
                            ' carrier and the customer id.
                            labelData = ModelWarehouse._downloadB64_CSLabel(orderNumber, trackingNumber, k, itemSKU, q, varCarrier, DataGridView1.Rows(intCount).Cells("customer_id").Value)

                        Case Else
                            Dim mlIsMultiGuia As Integer = ModelWarehouse._isMultiguia(orderNumber, 1)
                            Dim labelData As String
                            ' Same merge-or-stored choice as for customers 27, 86 and 87, with the
                            ' same run-ending stop on a failed merge.
                            If mlIsMultiGuia > 1 Then
                                labelData = ModelWarehouse._mergeTrackingLabelBase4(orderNumber, mlIsMultiGuia, 1, varCarrier)


                                If labelData = "0" Then
                                    MsgBox("No se pudo unir la multiguia, revise que todas las guias esten correctas, el proceso termina aqui", MsgBoxStyle.Information, "Error")
                                    Exit Sub
                                End If
                            Else
                                ' A count of 1 or less uses the stored label.
                                labelData = ModelWarehouse._getTrackingNumberBase64(orderNumber, "1", False)
                            End If

                            If labelData = "0" Or IsNothing(labelData) Then
                                ' A missing label only shows a message; the remaining ticked rows
                                ' are still processed.
                                MsgBox("El pedido: " & orderNumber & " no tiene guia  o ya fue archivada, favor de crear una antes de asignarlo." & vbNewLine & "El proceso continuará con el resto de los pedidos seleccionados", MsgBoxStyle.Information, "Aviso")
                            Else

                                ' The decoded PDF is saved under the order number, replacing any
                                ' earlier file of that name.
                                Dim pdfBytes As Byte() = Convert.FromBase64String(labelData)

                                Dim labelDirectory As String
                                Dim FileName As String

                                labelDirectory = "C:\MerchantExportCOL\guias"
                                FileName = orderNumber & ".pdf"


                                If Not System.IO.Directory.Exists(labelDirectory) Then
                                    System.IO.Directory.CreateDirectory(labelDirectory)
                                End If

                                ' Save PDF to file
                                Dim stream As New FileStream(labelDirectory & "\" & FileName, FileMode.Create)
                                stream.Write(pdfBytes, 0, pdfBytes.Length)
                                stream.Close()
                            End If

                    End Select
                    ' Each ticked row adds a 5-second pause on the UI thread; 12 rows wait at
                    ' least 60 seconds.
                    Thread.Sleep(5000)

                End If
            Next

            ' The message appears even when some rows had no label.
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
            ' Opens the label folder in the shell once all rows are done.
            Process.Start("C:\MerchantExportCOL\guias")

        ElseIf typeTransaction = "-------" Then
            ' "-------" is the placeholder entry in the action list.
            MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
        ElseIf typeTransaction = "EstatusPaqueteria" Then
            Dim RecipientNumber As String
            Dim TrackingNumber As String
            Dim carrier As String

            ' One command is reused for every row. Parameters are cleared before each use so
            ' values from the previous order are not sent again.
            Dim cmm As New MySqlCommand

            Dim carrierAlert As String = "NA"
            Dim varCustomerId As Integer


            ' This loop has no Try either. A reply that cannot be parsed ends the handler, and
            ' orders updated before it keep their new status.
            For intCount = 0 To DataGridView1.Rows.Count - 1
                If CBool(DataGridView1.Rows(intCount).Cells("chk").Value) Then

                    orderNumber = DataGridView1.Rows(intCount).Cells("sale_order_id").Value

                    RecipientNumber = DataGridView1.Rows(intCount).Cells("reference_order_number").Value
                    varCustomerId = DataGridView1.Rows(intCount).Cells("customer_id").Value

                    ' With no tracking number, "0" is sent to the carrier service.
                    If IsDBNull(DataGridView1.Rows(intCount).Cells("tracking_number").Value) Then
                        TrackingNumber = "0"
                    Else
                        TrackingNumber = DataGridView1.Rows(intCount).Cells("tracking_number").Value
                    End If

                    If IsDBNull(DataGridView1.Rows(intCount).Cells("carrier_name").Value) Then
                        ' With no carrier, "0" matches neither FedEx nor Estafeta, so the row goes
                        ' to the SrEnvios branch.
                        carrier = "0"
                    Else
                        carrier = DataGridView1.Rows(intCount).Cells("carrier_name").Value
                    End If


                    ' Three capitalisations of FedEx are tested separately.
                    If InStr(1, carrier, "Fedex") > 0 Or InStr(1, carrier, "FedEx") > 0 Or InStr(1, carrier, "FEDEX") > 0 Then
                        ' The tracking number, or "0", is sent to the FedEx status service, and
                        ' the reply is read as JSON.
                        Dim FedexShippingData As String = ModelFedex._getFedexShippingStatus(TrackingNumber)
                        ' JObject.Parse throws on a reply that is not JSON. No Try wraps this
                        ' branch, so such a reply ends the handler.
                        Dim jsontext = JObject.Parse(FedexShippingData)
                        ' Only "0" in the error field counts as success. Otherwise the stored
                        ' status is left unchanged.
                        If CStr(jsontext.SelectToken("error")) = "0" Then
                            carrierAlert = CStr(jsontext.SelectToken("msg"))
                            cmm.Parameters.Clear()
                            ' Parameters carry the status text and the order id, so neither is
                            ' joined into the SQL string.
                            cmm.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @carrierStatus WHERE sale_order_id = @saleOrderId"
                            ' A missing msg token is written as an empty string.
                            cmm.Parameters.AddWithValue("@carrierStatus", If(carrierAlert, ""))
                            cmm.Parameters.AddWithValue("@saleOrderId", orderNumber)
                            ModelMain._InsertUpdateData(cmm)
                        End If
                    ElseIf InStr(1, carrier, "Estafeta") > 0 Then


                        ' Estafeta is asked with both the order id and the tracking number. A "0"
                        ' reply and an XML reply are handled below.
                        Dim wresult As String = ModelEstafeta._getEstafetaTracking(orderNumber, TrackingNumber)
                        ' When the service returns "0", the status is set to the literal 'NA'.
                        If wresult = "0" Then
                            cmm.Parameters.Clear()
                            cmm.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = 'NA' WHERE sale_order_id = " & orderNumber
                            ModelMain._InsertUpdateData(cmm)

                        Else
                            Dim statusXml As XmlDocument = New XmlDocument
                            ' With no resolver, the parser fetches no external resources
                            ' referenced by the returned XML.
                            statusXml.XmlResolver = Nothing
                            ' LoadXml throws on a reply that is not well-formed XML. Nothing
                            ' catches it here, so that ends the handler.
                            statusXml.LoadXml(wresult)

                            Try
                                ' XmlNodeList.Item returns Nothing when there is no statusSPA
                                ' element. The InnerXml call then throws, and the order is saved
                                ' as "Sin informacion".
                                carrierAlert = statusXml.GetElementsByTagName("statusSPA").Item(0).InnerXml
                            Catch ex As Exception
                                carrierAlert = "Sin informacion"
                            End Try

                            cmm.Parameters.Clear()
                            cmm.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @carrierStatus WHERE sale_order_id = @saleOrderId"
                            cmm.Parameters.AddWithValue("@carrierStatus", If(carrierAlert, ""))
                            cmm.Parameters.AddWithValue("@saleOrderId", orderNumber)
                            ' The statusSPA text, or "Sin informacion", becomes the order's
                            ' carrier status.
                            ModelMain._InsertUpdateData(cmm)
                        End If

                    Else
                        ' Every carrier that is neither FedEx nor Estafeta is looked up by name in
                        ' SrEnvios.
                        Dim SrEnviosShippingData As String = ModelSrEnvios._getSrEnviosShippingEstatus(carrier, TrackingNumber)
                        ' A reply that is not JSON throws here, as in the FedEx branch, and ends
                        ' the handler.
                        Dim jsontext = JObject.Parse(SrEnviosShippingData)
                        ' Any error value other than "1", including a missing token, counts as
                        ' success.
                        If CStr(jsontext.SelectToken("error")) <> "1" Then
                            ' Only the first entry's status is read. A missing status is written
                            ' as an empty string.
                            carrierAlert = CStr(jsontext.SelectToken("data[0].status"))
                            cmm.Parameters.Clear()
                            cmm.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @carrierStatus WHERE sale_order_id = @saleOrderId"
                            cmm.Parameters.AddWithValue("@carrierStatus", If(carrierAlert, ""))
                            cmm.Parameters.AddWithValue("@saleOrderId", orderNumber)
                            ModelMain._InsertUpdateData(cmm)
                        End If
                    End If

                End If
            Next
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
            ' The list is searched again so the new carrier statuses show.
            _SearchWarehouseDeliveryOrderList()

        ElseIf typeTransaction = "Entregado" Then
            ' Entregado only sets status 12 on each ticked line. No label, stock or carrier call
            ' is made.
            For intCount = 0 To DataGridView1.Rows.Count - 1
                If CBool(DataGridView1.Rows(intCount).Cells("chk").Value) Then
                    orderNumber = DataGridView1.Rows(intCount).Cells("sale_order_id").Value

                    itemId = DataGridView1.Rows(intCount).Cells("sale_order_detail_id").Value

                    ' Status 12 is set once per ticked detail row, so every ticked line of an
                    ' order is updated separately.
                    ModelSales._updSaleOrderStatus(orderNumber, itemId, 12) 'Entregado
                End If
            Next
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
            _SearchWarehouseDeliveryOrderList()

        ElseIf typeTransaction = "Embarcado" Then
            For intCount = 0 To DataGridView1.Rows.Count - 1
                If CBool(DataGridView1.Rows(intCount).Cells("chk").Value) Then
                    orderNumber = DataGridView1.Rows(intCount).Cells("sale_order_id").Value

                    itemId = DataGridView1.Rows(intCount).Cells("sale_order_detail_id").Value

                    ' Status 11 is set once per ticked detail row, in the same way.
                    ModelSales._updSaleOrderStatus(orderNumber, itemId, 11) 'Embarcado
                End If
            Next
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
            _SearchWarehouseDeliveryOrderList()

        End If


    End Sub
End Class
