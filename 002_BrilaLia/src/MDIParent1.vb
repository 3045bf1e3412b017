' Sets up the main window as an MDI container with a Telerik theme and Mexican Spanish culture,
' then forces a login before anything else can be used. Each menu handler opens one child window
' inside this container. Most handlers use the VB default instance of a form, so repeated clicks
' bring up the same window. Product creation instead builds a fresh form each time. Several menu
' items share a destination, so different menus can open the same window.
Imports System.Threading
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Enumerations

Partial Public Class MDIParent1
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub MDIParent1_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Creating the theme object registers it with Telerik, so the theme name on the next line
        ' can resolve to it for every form in the application.
        Dim OfficeTheme As New Office2010BlueTheme()
        Telerik.WinControls.ThemeResolutionService.ApplicationThemeName = "Office2010Blue"

        ' Both cultures are set on the UI thread, which every child form runs on. Dates, numbers
        ' and currency then format as es-MX in all windows opened afterwards.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("es-MX")

        ' WinForms only accepts a form as MdiParent when that form is an MDI container, so this
        ' must be set before any handler below assigns MdiParent = Me.
        Me.IsMdiContainer = True
        Me.Text = "Merchant U. COLOMBIA - Version: " & Application.ProductVersion

        MDIVersion_lbl.Text = "Versión: " & Application.ProductVersion

        Dim NLogin As New Loginfrm
        ' The label text is converted to a number for the comparison. A value of zero or less
        ' counts as no logged-in user, so the login dialog opens modally and blocks until it
        ' closes.
        If UserID_lbl.Text <= 0 Then
            NLogin.ShowDialog()
            ' After the dialog closes, the main window stays open only if the label now holds a
            ' positive ID. Otherwise the application's main window closes.
            If UserID_lbl.Text <= 0 Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub VentasNuevaMenuItem_Click(sender As Object, e As EventArgs) Handles VentasNuevaMenuItem.Click
        ' The ID box of the shared default sale-order form is reset to 0 before it is shown. The
        ' integer is converted to the text "0".
        SaleOrderFormfrm.TxtSaleOrderId.Text = 0
        SaleOrderFormfrm.Show()
        ' The form is shown first and then moved into this container. The same order is used by
        ' most handlers below.
        SaleOrderFormfrm.MdiParent = Me
    End Sub

    Private Sub ListaDeVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprasListadoVentasMenuItem.Click
        PurchaseSaleOrderList.Show()
        PurchaseSaleOrderList.MdiParent = Me
    End Sub

    Private Sub VentasInventarioenuItem_Click(sender As Object, e As EventArgs) Handles VentasInventarioenuItem.Click
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub

    Private Sub MercadolibreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MercadolibreToolStripMenuItem.Click
        CatPublicacionesML.Show()
        CatPublicacionesML.MdiParent = Me
    End Sub

    Private Sub NuevoProductoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoProductoToolStripMenuItem.Click

        ' A new instance is created here instead of the shared default one, so each click opens an
        ' independent product window. MdiParent is assigned before Show, so the window opens
        ' inside the container from the start.
        Dim newProducto As New ProductFormfrm
        newProducto.TXTProductID.Text = "0"
        newProducto.EsNuevo = True
        newProducto.MdiParent = Me
        newProducto.Show()

    End Sub

    Private Sub PedidosPendientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PedidosPendientesToolStripMenuItem.Click
        CatPendingOrders.Show()
        CatPendingOrders.MdiParent = Me
    End Sub

    Private Sub ProveedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProveedoresToolStripMenuItem.Click
        SupplierListfrm.Show()
        SupplierListfrm.MdiParent = Me
    End Sub

    Private Sub AlmacenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenesToolStripMenuItem.Click
        WarehouseListfrm.Show()
        WarehouseListfrm.MdiParent = Me
    End Sub

    Private Sub UbicacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UbicacionesToolStripMenuItem.Click
        LocationListfrm.Show()
        LocationListfrm.MdiParent = Me
    End Sub

    Private Sub ListaOrdenesDeVentaToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SaleOrderListfrm.Show()
        SaleOrderListfrm.MdiParent = Me
    End Sub


    ''' <summary>
    ''' This second warehouse menu item opens the same default-instance window as the handler above.
    ''' Clicking either item brings up a single shared window.
    ''' </summary>
    Private Sub AlmacenesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AlmacenesToolStripMenuItem1.Click
        WarehouseListfrm.Show()
        WarehouseListfrm.MdiParent = Me
    End Sub

    Private Sub UbicacionesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UbicacionesToolStripMenuItem1.Click
        LocationListfrm.Show()
        LocationListfrm.MdiParent = Me
    End Sub

    Private Sub ListaDeOrdenesDeCompraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprasListadoComprasMenuItem.Click
        PurchaseOrderList.Show()
        PurchaseOrderList.MdiParent = Me
    End Sub

    Private Sub OrdenesDeCompraPOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprasNuevaMenuItem.Click
        ' Like the sale form, the shared purchase-order form has its ID box reset to 0 before it
        ' is displayed.
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = 0
        PurchaseOrderForm.Show()
        PurchaseOrderForm.MdiParent = Me
    End Sub

    Private Sub ListadoComprasToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub WarehouseInventarioMenuItem_Click(sender As Object, e As EventArgs)
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub

    Private Sub InventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InventarioToolStripMenuItem.Click
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub

    Private Sub BitacoraDeVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraDeVentasToolStripMenuItem.Click
        BitacoraVentas.Show()
        BitacoraVentas.MdiParent = Me
    End Sub

    Private Sub BitacoraComprasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraComprasToolStripMenuItem.Click
        BitacoraCompras.Show()
        BitacoraCompras.MdiParent = Me
    End Sub

    Private Sub TrazabilidadInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrazabilidadInventarioToolStripMenuItem.Click
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub

    Private Sub TrazabilidadToolStripMenuItem_Click(sender As Object, e As EventArgs)
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub

    Private Sub PurchaseReturnsMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseReturnsMenuItem.Click
        ReturnList.Show()
        ReturnList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Two inventory menu items, this one and the handlers above, all open the one shared
    ''' WarehouseInventoryList instance.
    ''' </summary>
    Private Sub AjustesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenInventarioInventarioMenuItem.Click
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' This handler opens the same stock-movements window as the trazabilidad handlers above.
    ''' </summary>
    Private Sub ValoracionDeInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenInventarioTrazabilidadMenuItem.Click
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub


    Private Sub AccountingNotasDePagoMenu_Click(sender As Object, e As EventArgs)
        AccountingPayNotesList.Show()
        AccountingPayNotesList.MdiParent = Me
    End Sub

    Private Sub TransferenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferenciasToolStripMenuItem.Click

        WarehouseTransferList.Show()
        WarehouseTransferList.MdiParent = Me

    End Sub

    Private Sub BinTransferToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BinTransferToolStripMenuItem.Click
        WarehouseBinTransfer.Show()
        WarehouseBinTransfer.MdiParent = Me

    End Sub

    Private Sub VersionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersionToolStripMenuItem.Click
        MerchantVersion.Show()
        MerchantVersion.MdiParent = Me
    End Sub

    ''' <summary>
    ''' The inventory-by-location report opens as its own shared child window, separate from the
    ''' general inventory list.
    ''' </summary>
    Private Sub ReporteXUbicacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteXUbicacionToolStripMenuItem.Click
        WarehouseInventoryListByLocation.Show()
        WarehouseInventoryListByLocation.MdiParent = Me

    End Sub

    Private Sub CuentasXPagarToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

End Class
