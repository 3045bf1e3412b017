Imports MerchantBLLWPF.Formas
Imports MerchantBLLWinForm
Imports PdfPrintingNet

Partial Public Class MDIParent1
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Forms named by their class use the Visual Basic default instance. Clicking the same menu
    ''' again shows the one existing form instead of opening a second copy.
    ''' </summary>
    Private Sub KardexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KardexToolStripMenuItem.Click
        ' Show comes before MdiParent, so the default instance is shown and then placed inside
        ' this window; once a default instance has been closed, naming it again creates a new
        ' form.
        WarehouseKardex.Show()
        WarehouseKardex.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Wired to CSSaleOrderListMenuItem despite the handler's name.
    ''' </summary>
    Private Sub VentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CSSaleOrderListMenuItem.Click
        ' Being a default instance, a second click returns to the same window with whatever it
        ' last held.
        BitacoraVentasCS.Show()
        BitacoraVentasCS.MdiParent = Me

    End Sub

    Private Sub ListadoDevolucionesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ReturnList.Show()
        ReturnList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Opened as a child through its default instance.
    ''' </summary>
    Private Sub BusquedaToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ReturnSearchbyTrackingNumber.Show()
        ReturnSearchbyTrackingNumber.MdiParent = Me
    End Sub

    ''' <summary>
    ''' ReportesToolStripMenuItem opens WarehouseBitacora, while ReportesToolStripMenuItem1 further
    ''' down opens InventoryReportConciliation_vb.
    ''' </summary>
    Private Sub ReportesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportesToolStripMenuItem.Click
        WarehouseBitacora.Show()
        WarehouseBitacora.MdiParent = Me
    End Sub

    ''' <summary>
    ''' This shares the ReturnList default instance with the handler above, so both entries reach
    ''' the same window.
    ''' </summary>
    Private Sub ReclamosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReturnListMenuItem.Click
        ReturnList.Show()
        ReturnList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' EnviosToolStripMenuItem and CotizaEnviosToolStripMenuItem both show this same ShippmentQuote
    ''' instance.
    ''' </summary>
    Private Sub EnviosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviosToolStripMenuItem.Click
        ShippmentQuote.Show()
        ShippmentQuote.MdiParent = Me
    End Sub

    ''' <summary>
    ''' The body is empty, so calling it does nothing.
    ''' </summary>
    Private Sub RecepcionPaquetesToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Same default-instance pattern: one BitacoraVentasBalance window however often it is clicked.
    ''' </summary>
    Private Sub BitacoraVentasBalanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraVentasBalanceToolStripMenuItem.Click
        BitacoraVentasBalance.Show()
        BitacoraVentasBalance.MdiParent = Me
    End Sub

    Private Sub CotizaEnviosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CotizaEnviosToolStripMenuItem.Click
        ' Same two lines as EnviosToolStripMenuItem_Click, so either entry focuses the one quote
        ' window.
        ShippmentQuote.Show()
        ShippmentQuote.MdiParent = Me
    End Sub

    Private Sub FacturasProveedorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturasProveedorToolStripMenuItem.Click
        ' AccountingInvoiceList, like the other accounting screens below, is reused through its
        ' default instance.
        AccountingInvoiceList.Show()
        AccountingInvoiceList.MdiParent = Me
    End Sub

    Private Sub AnticiposToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnticiposToolStripMenuItem.Click
        AccountingAdvanceSupplierList.Show()
        AccountingAdvanceSupplierList.MdiParent = Me

    End Sub

    ''' <summary>
    ''' Shown modally rather than as a child window, so the main window stays blocked until this
    ''' dialog closes.
    ''' </summary>
    Private Sub NotaDeCreditoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDeCreditoToolStripMenuItem.Click
        ' ShowDialog sets no MdiParent, as a modal form cannot be an MDI child.
        AccountingCreditNote.ShowDialog()
    End Sub

    Private Sub NotaDePagoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDePagoToolStripMenuItem.Click
        AccountingPaynoteList.Show()
        AccountingPaynoteList.MdiParent = Me
    End Sub

    Private Sub ListadoDeComprasDropToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoDeComprasDropToolStripMenuItem.Click
        AccountingPurchaseOrderList.Show()
        AccountingPurchaseOrderList.MdiParent = Me
    End Sub

    Private Sub BitacoraCTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraCTToolStripMenuItem.Click
        ' BitacoraCTI opens as a single reused child window.
        BitacoraCTI.Show()
        BitacoraCTI.MdiParent = Me
    End Sub

    Private Sub EmbarqueNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmbarqueNuevoToolStripMenuItem.Click
        ' WarehouseEmbarque and WarehouseEmbarqueList below are two separate default instances,
        ' each opened by its own menu item.
        WarehouseEmbarque.Show()
        WarehouseEmbarque.MdiParent = Me
    End Sub

    Private Sub ListadoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ListadoToolStripMenuItem1.Click
        WarehouseEmbarqueList.Show()
        WarehouseEmbarqueList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Wired to SalidasSalidasMenuItem, whatever the handler's name says.
    ''' </summary>
    Private Sub SalidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalidasSalidasMenuItem.Click
        WarehouseDeliveryOrderList.Show()
        WarehouseDeliveryOrderList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Wired to SalidasSalidasXAlmacenToolStripMenuItem; it opens
    ''' WarehouseDeliveryOrderListByWarehouse, a different form from the one above.
    ''' </summary>
    Private Sub SalidasXAlmacenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalidasSalidasXAlmacenToolStripMenuItem.Click
        WarehouseDeliveryOrderListByWarehouse.Show()
        WarehouseDeliveryOrderListByWarehouse.MdiParent = Me
    End Sub

    Private Sub RecepcionOCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecepcionOCToolStripMenuItem.Click
        WarehousePurchaseOrderList.Show()
        WarehousePurchaseOrderList.MdiParent = Me
    End Sub

    Private Sub EmpaqueSevillaToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' WarehouseEmpaque is a separate form from WarehouseEmpaqueBeta, which the next handler
        ' opens.
        WarehouseEmpaque.Show()
        WarehouseEmpaque.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Wired to EmpaqueBetaMenuItem1.
    ''' </summary>
    Private Sub EmpaqueBetaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EmpaqueBetaMenuItem1.Click
        WarehouseEmpaqueBeta.Show()
        WarehouseEmpaqueBeta.MdiParent = Me
    End Sub

    Private Sub RecibirToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' WarehousePackageReception and the WarehousePackageReceptionList below are distinct
        ' default instances.
        WarehousePackageReception.Show()
        WarehousePackageReception.MdiParent = Me
    End Sub

    Private Sub ListadoToolStripMenuItem2_Click(sender As Object, e As EventArgs)
        WarehousePackageReceptionList.Show()
        WarehousePackageReceptionList.MdiParent = Me
    End Sub

    Private Sub PickingListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PickingListToolStripMenuItem.Click
        ' WarehousePickingList reuses its default instance like the other warehouse screens.
        WarehousePickingList.Show()
        WarehousePickingList.MdiParent = Me
    End Sub

    Private Sub mnuNuevoReembolso_Click(sender As Object, e As EventArgs) Handles mnuNuevoReembolso.Click
        Dim r As New Reembolsos1
        ' Show and MdiParent act on the Reembolsos1 default instance, so repeated clicks reach one
        ' window.
        Reembolsos1.Show()
        Reembolsos1.MdiParent = Me
    End Sub

    ''' <summary>
    ''' A new Listado is created on every click, so several refund lists can be open at once. It is
    ''' maximized before Show so it opens filling the main window.
    ''' </summary>
    Private Sub mnuListadoReembolsos_Click(sender As Object, e As EventArgs) Handles mnuListadoReembolsos.Click
        Dim r As New Listado()
        r.WindowState = FormWindowState.Maximized
        r.Show()
        r.MdiParent = Me
    End Sub

    ''' <summary>
    ''' These returns forms are created fresh on each click, unlike the default-instance screens.
    ''' They are parented before Show and receive the user ID from the status bar label.
    ''' </summary>
    Private Sub mnuListadoDevolucionesBeta_Click(sender As Object, e As EventArgs) Handles mnuListadoDevolucionesBeta.Click
        Dim Lista As New MerchantBLLWinForm.ListadoDevoluciones
        Lista.MdiParent = Me
        Lista.StartPosition = FormStartPosition.CenterParent
        ' User_ID receives the label text unchanged, the user id Loginfrm wrote there at login.
        Lista.User_ID = UserID_lbl.Text
        Lista.Show()
    End Sub

    Private Sub mnuRecepcionDevolucionesBeta_Click(sender As Object, e As EventArgs) Handles mnuRecepcionDevolucionesBeta.Click
        Dim Lista As New MerchantBLLWinForm.RecepcionDevoluciones
        Lista.MdiParent = Me
        Lista.StartPosition = FormStartPosition.CenterParent
        ' Same setup as the returns list: a new form per click, parented first, given the
        ' logged-in user id.
        Lista.User_ID = UserID_lbl.Text
        Lista.Show()
    End Sub

    Private Sub mnuNuevoRecepcionDevolucionesBeta_Click(sender As Object, e As EventArgs) Handles mnuNuevoRecepcionDevolucionesBeta.Click
        Dim Lista As New MerchantBLLWinForm.RecepcionPaquete
        Lista.MdiParent = Me
        Lista.StartPosition = FormStartPosition.CenterParent
        ' RecepcionPaquete gets the same parent, position and user id as the two returns forms
        ' above.
        Lista.User_ID = UserID_lbl.Text
        Lista.Show()
    End Sub


    ''' <summary>
    ''' Created fresh like the returns forms, but it is given no User_ID.
    ''' </summary>
    Private Sub ConciliaciónFacturaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConciliaciónFacturaciónToolStripMenuItem.Click
        Dim Lista As New MerchantBLLWinForm.ConciliacionFacturacion
        Lista.MdiParent = Me
        Lista.StartPosition = FormStartPosition.CenterParent
        Lista.Show()
    End Sub

    Private Sub BitacoraCierreVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraCierreVentasToolStripMenuItem.Click
        ' The Bitacora screens from here on each reuse their own default instance.
        BitacoraCierreVentas.Show()
        BitacoraCierreVentas.MdiParent = Me
    End Sub

    Private Sub BitacoraFacturaciónListoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraFacturaciónListoToolStripMenuItem.Click
        BitacoraFacturacionListo.Show()
        BitacoraFacturacionListo.MdiParent = Me
    End Sub

    Private Sub BitacoraFinanzasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraFinanzasToolStripMenuItem.Click
        BitacoraFinanzas.Show()
        BitacoraFinanzas.MdiParent = Me
    End Sub

    Private Sub LogDetalleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogDetalleToolStripMenuItem.Click
        ' TrackingLog holds the per-guide detail; LogResumen opens Log, the summary by carrier and
        ' status.
        TrackingLog.Show()
        TrackingLog.MdiParent = Me
    End Sub

    Private Sub LogResumenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogResumenToolStripMenuItem.Click
        Log.Show()
        Log.MdiParent = Me
    End Sub

    ''' <summary>
    ''' The body is empty, so the Captura Inventario entry does nothing; the capture is opened from
    ''' NuevoToolStripMenuItem instead.
    ''' </summary>
    Private Sub CapturaInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CapturaInventarioToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' This reuses the CaptureInventoriesForm default instance, so every click on New resets the
    ''' capture ID to 0 on whatever that instance was showing. The integer is converted to the text
    ''' "0".
    ''' </summary>
    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        CaptureInventoriesForm.MdiParent = Me
        CaptureInventoriesForm.lblIdCaptura.Text = 0
        CaptureInventoriesForm.StartPosition = FormStartPosition.CenterParent
        CaptureInventoriesForm.Show()
    End Sub

    Private Sub ListadoToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ListadoToolStripMenuItem3.Click
        InventoryList.Show()
        InventoryList.MdiParent = Me
        ' StartPosition is set after Show, so it only governs a later first showing of a new
        ' instance, not the window already on screen.
        InventoryList.StartPosition = FormStartPosition.CenterParent

    End Sub

    Private Sub ReportesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReportesToolStripMenuItem1.Click
        InventoryReportConciliation_vb.Show()
        InventoryReportConciliation_vb.MdiParent = Me
    End Sub

    Private Sub ImpresiónUbicacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpresiónUbicacionesToolStripMenuItem.Click
        InventoryPrintLocation.Show()
        InventoryPrintLocation.MdiParent = Me
    End Sub

    Private Sub AlmacenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenToolStripMenuItem.Click

    End Sub

    Private Sub ReportePorSKUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportePorSKUToolStripMenuItem.Click
        ' Opens the per-SKU count report built in InventoryReportSku._Search.
        InventoryReportSku.Show()
        InventoryReportSku.MdiParent = Me
    End Sub

    Private Sub BitacoraTrazabilidadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraTrazabilidadToolStripMenuItem.Click
        ' WarehouseStockMoves opens as a single reused child window.
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub

    Private Sub FoliosRedpackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FoliosRedpackToolStripMenuItem.Click
        ' RedPack is reused through its default instance.
        RedPack.Show()
        RedPack.MdiParent = Me
    End Sub

    Private Sub ValidadorToolStripMenuItem_Click(sender As Object, e As EventArgs)
        WarehouseOldOrders.Show()
        WarehouseOldOrders.MdiParent = Me
    End Sub

    Private Sub PorMarketplaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorMarketplaceToolStripMenuItem.Click
        ' BalanceMK, like the balance log above, is reused through its default instance.
        BalanceMK.Show()
        BalanceMK.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Each click opens its own SaleOrderBatch form instead of reusing one.
    ''' </summary>
    Private Sub CargaMasivaOVToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargaMasivaOVToolStripMenuItem.Click
        Dim Lista As New SaleOrderBatch
        Lista.MdiParent = Me
        Lista.Show()
    End Sub
End Class
