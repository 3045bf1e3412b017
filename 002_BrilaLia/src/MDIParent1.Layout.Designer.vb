Partial Class MDIParent1
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParent1))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.VentasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasNuevaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasInventarioenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizaEnviosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatalogoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoProductoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatalogoListaPublicacionesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MercadolibreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedidosPendientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasNuevaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasListadoComprasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoDeComprasDropToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasListadoVentasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseReturnsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrazabilidadInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnticiposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraVentasBalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasProveedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDeCreditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConciliaciónFacturaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraFacturaciónListoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorMarketplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServicioAClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CSSaleOrderListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReturnListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReembolsos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNuevoReembolso = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListadoReembolsos = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseSalidasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidasSalidasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidasSalidasXAlmacenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PickingListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseIngresosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecepcionOCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseEmpaqueMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpaqueBetaMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseEmbarqueMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmbarqueNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListadoDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNuevoRecepcionDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecepcionDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.WarehouseTransferenciasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BinTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenInventarioInventarioMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenInventarioTrazabilidadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReporteXUbicacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KardexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CapturaInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportePorSKUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpresiónUbicacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogDetalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogResumenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoliosRedpackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfiguracionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UbicacionesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CronjobsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsignadorCTIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatalogosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpresasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeProductoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeSOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CanalesDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormasDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeEnvioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatusSOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposDeImpuestoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposPOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompañiasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatusPOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposDeImpuestoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UbicacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeUbicacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeMovimientoStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatusDeMovimientosStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuariosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacorasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraDeVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraComprasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraCTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraCierreVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraFinanzasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraTrazabilidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.MDIStatus_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UserEmail_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UserID_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MDIMessage_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.AlphaLevelLBL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Pais = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MDIVersion_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CargaMasivaOVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasMenuItem, Me.CatalogoToolStripMenuItem1, Me.ComprasMenuItem, Me.FacturacionToolStripMenuItem, Me.ServicioAClientesToolStripMenuItem, Me.AlmacenToolStripMenuItem, Me.AdminToolStripMenuItem, Me.BitacorasToolStripMenuItem, Me.VersionToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(967, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'VentasMenuItem
        '
        Me.VentasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasNuevaMenuItem, Me.VentasInventarioenuItem, Me.CotizaEnviosToolStripMenuItem, Me.CargaMasivaOVToolStripMenuItem})
        Me.VentasMenuItem.Name = "VentasMenuItem"
        Me.VentasMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.VentasMenuItem.Text = "Ventas"
        '
        'VentasNuevaMenuItem
        '
        Me.VentasNuevaMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.VentasNuevaMenuItem.Name = "VentasNuevaMenuItem"
        Me.VentasNuevaMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.VentasNuevaMenuItem.Text = "Nueva"
        '
        'VentasInventarioenuItem
        '
        Me.VentasInventarioenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.VentasInventarioenuItem.Name = "VentasInventarioenuItem"
        Me.VentasInventarioenuItem.Size = New System.Drawing.Size(180, 22)
        Me.VentasInventarioenuItem.Text = "Inventario"
        '
        'CotizaEnviosToolStripMenuItem
        '
        Me.CotizaEnviosToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.CotizaEnviosToolStripMenuItem.Enabled = False
        Me.CotizaEnviosToolStripMenuItem.Name = "CotizaEnviosToolStripMenuItem"
        Me.CotizaEnviosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CotizaEnviosToolStripMenuItem.Text = "Cotiza Envios"
        Me.CotizaEnviosToolStripMenuItem.Visible = False
        '
        'CatalogoToolStripMenuItem1
        '
        Me.CatalogoToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoProductoToolStripMenuItem, Me.CatalogoListaPublicacionesMenuItem, Me.PedidosPendientesToolStripMenuItem})
        Me.CatalogoToolStripMenuItem1.Enabled = False
        Me.CatalogoToolStripMenuItem1.Name = "CatalogoToolStripMenuItem1"
        Me.CatalogoToolStripMenuItem1.Size = New System.Drawing.Size(67, 20)
        Me.CatalogoToolStripMenuItem1.Text = "Catalogo"
        Me.CatalogoToolStripMenuItem1.Visible = False
        '
        'NuevoProductoToolStripMenuItem
        '
        Me.NuevoProductoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.NuevoProductoToolStripMenuItem.Enabled = False
        Me.NuevoProductoToolStripMenuItem.Name = "NuevoProductoToolStripMenuItem"
        Me.NuevoProductoToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.NuevoProductoToolStripMenuItem.Text = "Nuevo Producto"
        Me.NuevoProductoToolStripMenuItem.Visible = False
        '
        'CatalogoListaPublicacionesMenuItem
        '
        Me.CatalogoListaPublicacionesMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.CatalogoListaPublicacionesMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MercadolibreToolStripMenuItem})
        Me.CatalogoListaPublicacionesMenuItem.Enabled = False
        Me.CatalogoListaPublicacionesMenuItem.Name = "CatalogoListaPublicacionesMenuItem"
        Me.CatalogoListaPublicacionesMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.CatalogoListaPublicacionesMenuItem.Text = "Lista Publicaciones"
        Me.CatalogoListaPublicacionesMenuItem.Visible = False
        '
        'MercadolibreToolStripMenuItem
        '
        Me.MercadolibreToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.MercadolibreToolStripMenuItem.Name = "MercadolibreToolStripMenuItem"
        Me.MercadolibreToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.MercadolibreToolStripMenuItem.Text = "Mercadolibre"
        '
        'PedidosPendientesToolStripMenuItem
        '
        Me.PedidosPendientesToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.PedidosPendientesToolStripMenuItem.Enabled = False
        Me.PedidosPendientesToolStripMenuItem.Name = "PedidosPendientesToolStripMenuItem"
        Me.PedidosPendientesToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.PedidosPendientesToolStripMenuItem.Text = "Pedidos Pendientes"
        Me.PedidosPendientesToolStripMenuItem.Visible = False
        '
        'ComprasMenuItem
        '
        Me.ComprasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComprasNuevaMenuItem, Me.ComprasListadoComprasMenuItem, Me.ListadoDeComprasDropToolStripMenuItem, Me.ComprasListadoVentasMenuItem, Me.PurchaseReturnsMenuItem, Me.InventarioToolStripMenuItem, Me.TrazabilidadInventarioToolStripMenuItem})
        Me.ComprasMenuItem.Name = "ComprasMenuItem"
        Me.ComprasMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.ComprasMenuItem.Text = "Compras"
        '
        'ComprasNuevaMenuItem
        '
        Me.ComprasNuevaMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ComprasNuevaMenuItem.Name = "ComprasNuevaMenuItem"
        Me.ComprasNuevaMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ComprasNuevaMenuItem.Text = "Nueva"
        '
        'ComprasListadoComprasMenuItem
        '
        Me.ComprasListadoComprasMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ComprasListadoComprasMenuItem.Name = "ComprasListadoComprasMenuItem"
        Me.ComprasListadoComprasMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ComprasListadoComprasMenuItem.Text = "Listado de Compras"
        '
        'ListadoDeComprasDropToolStripMenuItem
        '
        Me.ListadoDeComprasDropToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ListadoDeComprasDropToolStripMenuItem.Name = "ListadoDeComprasDropToolStripMenuItem"
        Me.ListadoDeComprasDropToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ListadoDeComprasDropToolStripMenuItem.Text = "Listado de Compras Drop"
        '
        'ComprasListadoVentasMenuItem
        '
        Me.ComprasListadoVentasMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ComprasListadoVentasMenuItem.Name = "ComprasListadoVentasMenuItem"
        Me.ComprasListadoVentasMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ComprasListadoVentasMenuItem.Text = "Lista de Ventas"
        '
        'PurchaseReturnsMenuItem
        '
        Me.PurchaseReturnsMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.PurchaseReturnsMenuItem.Name = "PurchaseReturnsMenuItem"
        Me.PurchaseReturnsMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.PurchaseReturnsMenuItem.Text = "Devoluciones"
        '
        'InventarioToolStripMenuItem
        '
        Me.InventarioToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.InventarioToolStripMenuItem.Name = "InventarioToolStripMenuItem"
        Me.InventarioToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.InventarioToolStripMenuItem.Text = "Inventario"
        '
        'TrazabilidadInventarioToolStripMenuItem
        '
        Me.TrazabilidadInventarioToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TrazabilidadInventarioToolStripMenuItem.Name = "TrazabilidadInventarioToolStripMenuItem"
        Me.TrazabilidadInventarioToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.TrazabilidadInventarioToolStripMenuItem.Text = "Trazabilidad Stock"
        '
        'FacturacionToolStripMenuItem
        '
        Me.FacturacionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnticiposToolStripMenuItem, Me.BitacoraVentasBalanceToolStripMenuItem, Me.FacturasProveedorToolStripMenuItem, Me.NotaDeCreditoToolStripMenuItem, Me.NotaDePagoToolStripMenuItem, Me.ConciliaciónFacturaciónToolStripMenuItem, Me.BitacoraFacturaciónListoToolStripMenuItem, Me.BalancesToolStripMenuItem})
        Me.FacturacionToolStripMenuItem.Name = "FacturacionToolStripMenuItem"
        Me.FacturacionToolStripMenuItem.Size = New System.Drawing.Size(87, 20)
        Me.FacturacionToolStripMenuItem.Text = "Contabilidad"
        '
        'AnticiposToolStripMenuItem
        '
        Me.AnticiposToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.AnticiposToolStripMenuItem.Enabled = False
        Me.AnticiposToolStripMenuItem.Name = "AnticiposToolStripMenuItem"
        Me.AnticiposToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AnticiposToolStripMenuItem.Text = "Anticipos"
        Me.AnticiposToolStripMenuItem.Visible = False
        '
        'BitacoraVentasBalanceToolStripMenuItem
        '
        Me.BitacoraVentasBalanceToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraVentasBalanceToolStripMenuItem.Enabled = False
        Me.BitacoraVentasBalanceToolStripMenuItem.Name = "BitacoraVentasBalanceToolStripMenuItem"
        Me.BitacoraVentasBalanceToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.BitacoraVentasBalanceToolStripMenuItem.Text = "Bitacora Ventas Balance"
        Me.BitacoraVentasBalanceToolStripMenuItem.Visible = False
        '
        'FacturasProveedorToolStripMenuItem
        '
        Me.FacturasProveedorToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.FacturasProveedorToolStripMenuItem.Enabled = False
        Me.FacturasProveedorToolStripMenuItem.Name = "FacturasProveedorToolStripMenuItem"
        Me.FacturasProveedorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.FacturasProveedorToolStripMenuItem.Text = "Cuentas por Pagar"
        Me.FacturasProveedorToolStripMenuItem.Visible = False
        '
        'NotaDeCreditoToolStripMenuItem
        '
        Me.NotaDeCreditoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.NotaDeCreditoToolStripMenuItem.Enabled = False
        Me.NotaDeCreditoToolStripMenuItem.Name = "NotaDeCreditoToolStripMenuItem"
        Me.NotaDeCreditoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.NotaDeCreditoToolStripMenuItem.Text = "Nota de Credito"
        Me.NotaDeCreditoToolStripMenuItem.Visible = False
        '
        'NotaDePagoToolStripMenuItem
        '
        Me.NotaDePagoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.NotaDePagoToolStripMenuItem.Enabled = False
        Me.NotaDePagoToolStripMenuItem.Name = "NotaDePagoToolStripMenuItem"
        Me.NotaDePagoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.NotaDePagoToolStripMenuItem.Text = "Pagos"
        Me.NotaDePagoToolStripMenuItem.Visible = False
        '
        'ConciliaciónFacturaciónToolStripMenuItem
        '
        Me.ConciliaciónFacturaciónToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ConciliaciónFacturaciónToolStripMenuItem.Enabled = False
        Me.ConciliaciónFacturaciónToolStripMenuItem.Name = "ConciliaciónFacturaciónToolStripMenuItem"
        Me.ConciliaciónFacturaciónToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ConciliaciónFacturaciónToolStripMenuItem.Text = "Conciliación Facturación"
        Me.ConciliaciónFacturaciónToolStripMenuItem.Visible = False
        '
        'BitacoraFacturaciónListoToolStripMenuItem
        '
        Me.BitacoraFacturaciónListoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraFacturaciónListoToolStripMenuItem.Name = "BitacoraFacturaciónListoToolStripMenuItem"
        Me.BitacoraFacturaciónListoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.BitacoraFacturaciónListoToolStripMenuItem.Text = "Bitacora Facturación Listo"
        '
        'BalancesToolStripMenuItem
        '
        Me.BalancesToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BalancesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorMarketplaceToolStripMenuItem})
        Me.BalancesToolStripMenuItem.Name = "BalancesToolStripMenuItem"
        Me.BalancesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.BalancesToolStripMenuItem.Text = "Balances"
        '
        'PorMarketplaceToolStripMenuItem
        '
        Me.PorMarketplaceToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.PorMarketplaceToolStripMenuItem.Name = "PorMarketplaceToolStripMenuItem"
        Me.PorMarketplaceToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.PorMarketplaceToolStripMenuItem.Text = "Por Marketplace"
        '
        'ServicioAClientesToolStripMenuItem
        '
        Me.ServicioAClientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CSSaleOrderListMenuItem, Me.ReturnListMenuItem, Me.EnviosToolStripMenuItem, Me.mnuReembolsos})
        Me.ServicioAClientesToolStripMenuItem.Name = "ServicioAClientesToolStripMenuItem"
        Me.ServicioAClientesToolStripMenuItem.Size = New System.Drawing.Size(114, 20)
        Me.ServicioAClientesToolStripMenuItem.Text = "Servicio a Clientes"
        '
        'CSSaleOrderListMenuItem
        '
        Me.CSSaleOrderListMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.CSSaleOrderListMenuItem.Name = "CSSaleOrderListMenuItem"
        Me.CSSaleOrderListMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CSSaleOrderListMenuItem.Text = "Bitacora Ventas SC"
        '
        'ReturnListMenuItem
        '
        Me.ReturnListMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ReturnListMenuItem.Enabled = False
        Me.ReturnListMenuItem.Name = "ReturnListMenuItem"
        Me.ReturnListMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ReturnListMenuItem.Text = "Listado Devoluciones"
        Me.ReturnListMenuItem.Visible = False
        '
        'EnviosToolStripMenuItem
        '
        Me.EnviosToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.EnviosToolStripMenuItem.Enabled = False
        Me.EnviosToolStripMenuItem.Name = "EnviosToolStripMenuItem"
        Me.EnviosToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.EnviosToolStripMenuItem.Text = "Cotiza Envios"
        Me.EnviosToolStripMenuItem.Visible = False
        '
        'mnuReembolsos
        '
        Me.mnuReembolsos.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.mnuReembolsos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNuevoReembolso, Me.mnuListadoReembolsos})
        Me.mnuReembolsos.Name = "mnuReembolsos"
        Me.mnuReembolsos.Size = New System.Drawing.Size(186, 22)
        Me.mnuReembolsos.Text = "&Reembolsos"
        '
        'mnuNuevoReembolso
        '
        Me.mnuNuevoReembolso.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.mnuNuevoReembolso.Name = "mnuNuevoReembolso"
        Me.mnuNuevoReembolso.Size = New System.Drawing.Size(171, 22)
        Me.mnuNuevoReembolso.Text = "&Nuevo Reembolso"
        '
        'mnuListadoReembolsos
        '
        Me.mnuListadoReembolsos.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.mnuListadoReembolsos.Name = "mnuListadoReembolsos"
        Me.mnuListadoReembolsos.Size = New System.Drawing.Size(171, 22)
        Me.mnuListadoReembolsos.Text = "&Listado"
        '
        'AlmacenToolStripMenuItem
        '
        Me.AlmacenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WarehouseSalidasMenuItem, Me.WarehouseIngresosMenuItem, Me.WarehouseEmpaqueMenuItem, Me.WarehouseEmbarqueMenuItem, Me.mnuDevolucionesBeta, Me.ToolStripSeparator1, Me.WarehouseTransferenciasMenuItem, Me.ControlDeInventarioToolStripMenuItem, Me.ReportesToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripSeparator2, Me.ConfiguracionToolStripMenuItem, Me.CronjobsToolStripMenuItem})
        Me.AlmacenToolStripMenuItem.Name = "AlmacenToolStripMenuItem"
        Me.AlmacenToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.AlmacenToolStripMenuItem.Text = "Almacen"
        '
        'WarehouseSalidasMenuItem
        '
        Me.WarehouseSalidasMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.WarehouseSalidasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalidasSalidasMenuItem, Me.SalidasSalidasXAlmacenToolStripMenuItem, Me.PickingListToolStripMenuItem})
        Me.WarehouseSalidasMenuItem.Image = My.Resources.Resources.user_suit
        Me.WarehouseSalidasMenuItem.Name = "WarehouseSalidasMenuItem"
        Me.WarehouseSalidasMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.WarehouseSalidasMenuItem.Text = "Salidas"
        '
        'SalidasSalidasMenuItem
        '
        Me.SalidasSalidasMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.SalidasSalidasMenuItem.Name = "SalidasSalidasMenuItem"
        Me.SalidasSalidasMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.SalidasSalidasMenuItem.Text = "Salidas"
        '
        'SalidasSalidasXAlmacenToolStripMenuItem
        '
        Me.SalidasSalidasXAlmacenToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.SalidasSalidasXAlmacenToolStripMenuItem.Name = "SalidasSalidasXAlmacenToolStripMenuItem"
        Me.SalidasSalidasXAlmacenToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.SalidasSalidasXAlmacenToolStripMenuItem.Text = "Salidas x Almacen"
        '
        'PickingListToolStripMenuItem
        '
        Me.PickingListToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.PickingListToolStripMenuItem.Name = "PickingListToolStripMenuItem"
        Me.PickingListToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.PickingListToolStripMenuItem.Text = "Picking List"
        '
        'WarehouseIngresosMenuItem
        '
        Me.WarehouseIngresosMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.WarehouseIngresosMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecepcionOCToolStripMenuItem})
        Me.WarehouseIngresosMenuItem.Image = My.Resources.Resources.building_add
        Me.WarehouseIngresosMenuItem.Name = "WarehouseIngresosMenuItem"
        Me.WarehouseIngresosMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.WarehouseIngresosMenuItem.Text = "Ingresos"
        Me.WarehouseIngresosMenuItem.Visible = False
        '
        'RecepcionOCToolStripMenuItem
        '
        Me.RecepcionOCToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.RecepcionOCToolStripMenuItem.Name = "RecepcionOCToolStripMenuItem"
        Me.RecepcionOCToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.RecepcionOCToolStripMenuItem.Text = "Recepcion OC"
        '
        'WarehouseEmpaqueMenuItem
        '
        Me.WarehouseEmpaqueMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.WarehouseEmpaqueMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmpaqueBetaMenuItem1})
        Me.WarehouseEmpaqueMenuItem.Image = My.Resources.Resources.box
        Me.WarehouseEmpaqueMenuItem.Name = "WarehouseEmpaqueMenuItem"
        Me.WarehouseEmpaqueMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.WarehouseEmpaqueMenuItem.Text = "Empaque"
        '
        'EmpaqueBetaMenuItem1
        '
        Me.EmpaqueBetaMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.EmpaqueBetaMenuItem1.Name = "EmpaqueBetaMenuItem1"
        Me.EmpaqueBetaMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.EmpaqueBetaMenuItem1.Text = "Empaque"
        '
        'WarehouseEmbarqueMenuItem
        '
        Me.WarehouseEmbarqueMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.WarehouseEmbarqueMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmbarqueNuevoToolStripMenuItem, Me.ListadoToolStripMenuItem1})
        Me.WarehouseEmbarqueMenuItem.Image = My.Resources.Resources.lorry
        Me.WarehouseEmbarqueMenuItem.Name = "WarehouseEmbarqueMenuItem"
        Me.WarehouseEmbarqueMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.WarehouseEmbarqueMenuItem.Text = "Embarque"
        '
        'EmbarqueNuevoToolStripMenuItem
        '
        Me.EmbarqueNuevoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.EmbarqueNuevoToolStripMenuItem.Image = My.Resources.Resources.plus_16px
        Me.EmbarqueNuevoToolStripMenuItem.Name = "EmbarqueNuevoToolStripMenuItem"
        Me.EmbarqueNuevoToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.EmbarqueNuevoToolStripMenuItem.Text = "Nuevo"
        '
        'ListadoToolStripMenuItem1
        '
        Me.ListadoToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ListadoToolStripMenuItem1.Image = My.Resources.Resources.if_Find_132785
        Me.ListadoToolStripMenuItem1.Name = "ListadoToolStripMenuItem1"
        Me.ListadoToolStripMenuItem1.Size = New System.Drawing.Size(112, 22)
        Me.ListadoToolStripMenuItem1.Text = "Listado"
        '
        'mnuDevolucionesBeta
        '
        Me.mnuDevolucionesBeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.mnuDevolucionesBeta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuListadoDevolucionesBeta, Me.mnuNuevoRecepcionDevolucionesBeta, Me.mnuRecepcionDevolucionesBeta})
        Me.mnuDevolucionesBeta.Image = My.Resources.Resources.arrow_undo
        Me.mnuDevolucionesBeta.Name = "mnuDevolucionesBeta"
        Me.mnuDevolucionesBeta.Size = New System.Drawing.Size(186, 22)
        Me.mnuDevolucionesBeta.Text = "Devoluciones"
        Me.mnuDevolucionesBeta.Visible = False
        '
        'mnuListadoDevolucionesBeta
        '
        Me.mnuListadoDevolucionesBeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.mnuListadoDevolucionesBeta.Name = "mnuListadoDevolucionesBeta"
        Me.mnuListadoDevolucionesBeta.Size = New System.Drawing.Size(221, 22)
        Me.mnuListadoDevolucionesBeta.Text = "Listado Devoluciones"
        '
        'mnuNuevoRecepcionDevolucionesBeta
        '
        Me.mnuNuevoRecepcionDevolucionesBeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.mnuNuevoRecepcionDevolucionesBeta.Image = My.Resources.Resources.plus_16px
        Me.mnuNuevoRecepcionDevolucionesBeta.Name = "mnuNuevoRecepcionDevolucionesBeta"
        Me.mnuNuevoRecepcionDevolucionesBeta.Size = New System.Drawing.Size(221, 22)
        Me.mnuNuevoRecepcionDevolucionesBeta.Text = "Nuevo Recepcion Paquetes"
        '
        'mnuRecepcionDevolucionesBeta
        '
        Me.mnuRecepcionDevolucionesBeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.mnuRecepcionDevolucionesBeta.Image = My.Resources.Resources.if_Find_132785
        Me.mnuRecepcionDevolucionesBeta.Name = "mnuRecepcionDevolucionesBeta"
        Me.mnuRecepcionDevolucionesBeta.Size = New System.Drawing.Size(221, 22)
        Me.mnuRecepcionDevolucionesBeta.Text = "Listado Recepcion Paquetes"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(183, 6)
        '
        'WarehouseTransferenciasMenuItem
        '
        Me.WarehouseTransferenciasMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.WarehouseTransferenciasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferenciasToolStripMenuItem, Me.BinTransferToolStripMenuItem})
        Me.WarehouseTransferenciasMenuItem.Image = My.Resources.Resources.arrow_switch
        Me.WarehouseTransferenciasMenuItem.Name = "WarehouseTransferenciasMenuItem"
        Me.WarehouseTransferenciasMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.WarehouseTransferenciasMenuItem.Text = "Transferencias"
        '
        'TransferenciasToolStripMenuItem
        '
        Me.TransferenciasToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TransferenciasToolStripMenuItem.Name = "TransferenciasToolStripMenuItem"
        Me.TransferenciasToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.TransferenciasToolStripMenuItem.Text = "Transferencias"
        '
        'BinTransferToolStripMenuItem
        '
        Me.BinTransferToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BinTransferToolStripMenuItem.Enabled = False
        Me.BinTransferToolStripMenuItem.Name = "BinTransferToolStripMenuItem"
        Me.BinTransferToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.BinTransferToolStripMenuItem.Text = "Bin Transfer"
        Me.BinTransferToolStripMenuItem.Visible = False
        '
        'ControlDeInventarioToolStripMenuItem
        '
        Me.ControlDeInventarioToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ControlDeInventarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlmacenInventarioInventarioMenuItem, Me.AlmacenInventarioTrazabilidadMenuItem, Me.ReporteXUbicacionToolStripMenuItem, Me.KardexToolStripMenuItem, Me.CapturaInventarioToolStripMenuItem})
        Me.ControlDeInventarioToolStripMenuItem.Image = My.Resources.Resources.package
        Me.ControlDeInventarioToolStripMenuItem.Name = "ControlDeInventarioToolStripMenuItem"
        Me.ControlDeInventarioToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ControlDeInventarioToolStripMenuItem.Text = "Control de Inventario"
        '
        'AlmacenInventarioInventarioMenuItem
        '
        Me.AlmacenInventarioInventarioMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.AlmacenInventarioInventarioMenuItem.Name = "AlmacenInventarioInventarioMenuItem"
        Me.AlmacenInventarioInventarioMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.AlmacenInventarioInventarioMenuItem.Text = "Inventario"
        '
        'AlmacenInventarioTrazabilidadMenuItem
        '
        Me.AlmacenInventarioTrazabilidadMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.AlmacenInventarioTrazabilidadMenuItem.Name = "AlmacenInventarioTrazabilidadMenuItem"
        Me.AlmacenInventarioTrazabilidadMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.AlmacenInventarioTrazabilidadMenuItem.Text = "Trazabilidad"
        '
        'ReporteXUbicacionToolStripMenuItem
        '
        Me.ReporteXUbicacionToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ReporteXUbicacionToolStripMenuItem.Name = "ReporteXUbicacionToolStripMenuItem"
        Me.ReporteXUbicacionToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ReporteXUbicacionToolStripMenuItem.Text = "Reporte x Ubicacion"
        '
        'KardexToolStripMenuItem
        '
        Me.KardexToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.KardexToolStripMenuItem.Enabled = False
        Me.KardexToolStripMenuItem.Name = "KardexToolStripMenuItem"
        Me.KardexToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.KardexToolStripMenuItem.Text = "Kardex"
        Me.KardexToolStripMenuItem.Visible = False
        '
        'CapturaInventarioToolStripMenuItem
        '
        Me.CapturaInventarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripMenuItem, Me.ListadoToolStripMenuItem3, Me.ReportesToolStripMenuItem1, Me.ReportePorSKUToolStripMenuItem, Me.ImpresiónUbicacionesToolStripMenuItem})
        Me.CapturaInventarioToolStripMenuItem.Enabled = False
        Me.CapturaInventarioToolStripMenuItem.Name = "CapturaInventarioToolStripMenuItem"
        Me.CapturaInventarioToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.CapturaInventarioToolStripMenuItem.Text = "Captura Inventario"
        '
        'NuevoToolStripMenuItem
        '
        Me.NuevoToolStripMenuItem.Name = "NuevoToolStripMenuItem"
        Me.NuevoToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.NuevoToolStripMenuItem.Text = "Nuevo"
        '
        'ListadoToolStripMenuItem3
        '
        Me.ListadoToolStripMenuItem3.Name = "ListadoToolStripMenuItem3"
        Me.ListadoToolStripMenuItem3.Size = New System.Drawing.Size(194, 22)
        Me.ListadoToolStripMenuItem3.Text = "Listado"
        '
        'ReportesToolStripMenuItem1
        '
        Me.ReportesToolStripMenuItem1.Name = "ReportesToolStripMenuItem1"
        Me.ReportesToolStripMenuItem1.Size = New System.Drawing.Size(194, 22)
        Me.ReportesToolStripMenuItem1.Text = "Reportes Conciliacion"
        '
        'ReportePorSKUToolStripMenuItem
        '
        Me.ReportePorSKUToolStripMenuItem.Name = "ReportePorSKUToolStripMenuItem"
        Me.ReportePorSKUToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ReportePorSKUToolStripMenuItem.Text = "Reporte por SKU"
        '
        'ImpresiónUbicacionesToolStripMenuItem
        '
        Me.ImpresiónUbicacionesToolStripMenuItem.Name = "ImpresiónUbicacionesToolStripMenuItem"
        Me.ImpresiónUbicacionesToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ImpresiónUbicacionesToolStripMenuItem.Text = "Impresión Ubicaciones"
        '
        'ReportesToolStripMenuItem
        '
        Me.ReportesToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ReportesToolStripMenuItem.Enabled = False
        Me.ReportesToolStripMenuItem.Image = My.Resources.Resources.report
        Me.ReportesToolStripMenuItem.Name = "ReportesToolStripMenuItem"
        Me.ReportesToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ReportesToolStripMenuItem.Text = "Bitacora"
        Me.ReportesToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogDetalleToolStripMenuItem, Me.LogResumenToolStripMenuItem, Me.FoliosRedpackToolStripMenuItem})
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem1.Text = "Herramientas"
        Me.ToolStripMenuItem1.Visible = False
        '
        'LogDetalleToolStripMenuItem
        '
        Me.LogDetalleToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.LogDetalleToolStripMenuItem.Image = CType(resources.GetObject("LogDetalleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LogDetalleToolStripMenuItem.Name = "LogDetalleToolStripMenuItem"
        Me.LogDetalleToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.LogDetalleToolStripMenuItem.Text = "Log Detalle"
        '
        'LogResumenToolStripMenuItem
        '
        Me.LogResumenToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.LogResumenToolStripMenuItem.Image = CType(resources.GetObject("LogResumenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LogResumenToolStripMenuItem.Name = "LogResumenToolStripMenuItem"
        Me.LogResumenToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.LogResumenToolStripMenuItem.Text = "Log Resumen"
        '
        'FoliosRedpackToolStripMenuItem
        '
        Me.FoliosRedpackToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.FoliosRedpackToolStripMenuItem.Image = CType(resources.GetObject("FoliosRedpackToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FoliosRedpackToolStripMenuItem.Name = "FoliosRedpackToolStripMenuItem"
        Me.FoliosRedpackToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.FoliosRedpackToolStripMenuItem.Text = "Folios Redpack"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(183, 6)
        '
        'ConfiguracionToolStripMenuItem
        '
        Me.ConfiguracionToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ConfiguracionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlmacenesToolStripMenuItem1, Me.UbicacionesToolStripMenuItem1})
        Me.ConfiguracionToolStripMenuItem.Enabled = False
        Me.ConfiguracionToolStripMenuItem.Name = "ConfiguracionToolStripMenuItem"
        Me.ConfiguracionToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ConfiguracionToolStripMenuItem.Text = "Configuracion"
        Me.ConfiguracionToolStripMenuItem.Visible = False
        '
        'AlmacenesToolStripMenuItem1
        '
        Me.AlmacenesToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.AlmacenesToolStripMenuItem1.Name = "AlmacenesToolStripMenuItem1"
        Me.AlmacenesToolStripMenuItem1.Size = New System.Drawing.Size(138, 22)
        Me.AlmacenesToolStripMenuItem1.Text = "Almacenes"
        '
        'UbicacionesToolStripMenuItem1
        '
        Me.UbicacionesToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.UbicacionesToolStripMenuItem1.Name = "UbicacionesToolStripMenuItem1"
        Me.UbicacionesToolStripMenuItem1.Size = New System.Drawing.Size(138, 22)
        Me.UbicacionesToolStripMenuItem1.Text = "Ubicaciones"
        '
        'CronjobsToolStripMenuItem
        '
        Me.CronjobsToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.CronjobsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AsignadorCTIToolStripMenuItem})
        Me.CronjobsToolStripMenuItem.Enabled = False
        Me.CronjobsToolStripMenuItem.Name = "CronjobsToolStripMenuItem"
        Me.CronjobsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CronjobsToolStripMenuItem.Text = "Cronjobs"
        Me.CronjobsToolStripMenuItem.Visible = False
        '
        'AsignadorCTIToolStripMenuItem
        '
        Me.AsignadorCTIToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.AsignadorCTIToolStripMenuItem.Enabled = False
        Me.AsignadorCTIToolStripMenuItem.Name = "AsignadorCTIToolStripMenuItem"
        Me.AsignadorCTIToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.AsignadorCTIToolStripMenuItem.Text = "Asignador CTI"
        Me.AsignadorCTIToolStripMenuItem.Visible = False
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CatalogosToolStripMenuItem, Me.UsuariosToolStripMenuItem})
        Me.AdminToolStripMenuItem.Enabled = False
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.AdminToolStripMenuItem.Text = "Admin"
        Me.AdminToolStripMenuItem.Visible = False
        '
        'CatalogosToolStripMenuItem
        '
        Me.CatalogosToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.CatalogosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmpresasToolStripMenuItem, Me.VentasToolStripMenuItem1, Me.ComprasToolStripMenuItem1, Me.AlmacenToolStripMenuItem1})
        Me.CatalogosToolStripMenuItem.Name = "CatalogosToolStripMenuItem"
        Me.CatalogosToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.CatalogosToolStripMenuItem.Text = "Catalogos"
        '
        'EmpresasToolStripMenuItem
        '
        Me.EmpresasToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.EmpresasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProveedoresToolStripMenuItem, Me.TipoDeProductoToolStripMenuItem})
        Me.EmpresasToolStripMenuItem.Name = "EmpresasToolStripMenuItem"
        Me.EmpresasToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.EmpresasToolStripMenuItem.Text = "Productos"
        '
        'ProveedoresToolStripMenuItem
        '
        Me.ProveedoresToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ProveedoresToolStripMenuItem.Name = "ProveedoresToolStripMenuItem"
        Me.ProveedoresToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ProveedoresToolStripMenuItem.Text = "Proveedores"
        '
        'TipoDeProductoToolStripMenuItem
        '
        Me.TipoDeProductoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TipoDeProductoToolStripMenuItem.Name = "TipoDeProductoToolStripMenuItem"
        Me.TipoDeProductoToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.TipoDeProductoToolStripMenuItem.Text = "Tipo de Producto"
        '
        'VentasToolStripMenuItem1
        '
        Me.VentasToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.VentasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TipoDeSOToolStripMenuItem, Me.ClientesToolStripMenuItem, Me.CanalesDeVentaToolStripMenuItem, Me.FormasDePagoToolStripMenuItem, Me.TipoDeEnvioToolStripMenuItem, Me.EstatusSOToolStripMenuItem, Me.TiposDeImpuestoToolStripMenuItem})
        Me.VentasToolStripMenuItem1.Name = "VentasToolStripMenuItem1"
        Me.VentasToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.VentasToolStripMenuItem1.Text = "Ventas"
        '
        'TipoDeSOToolStripMenuItem
        '
        Me.TipoDeSOToolStripMenuItem.Name = "TipoDeSOToolStripMenuItem"
        Me.TipoDeSOToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TipoDeSOToolStripMenuItem.Text = "Tipos de SO"
        '
        'ClientesToolStripMenuItem
        '
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ClientesToolStripMenuItem.Text = "Clientes"
        '
        'CanalesDeVentaToolStripMenuItem
        '
        Me.CanalesDeVentaToolStripMenuItem.Name = "CanalesDeVentaToolStripMenuItem"
        Me.CanalesDeVentaToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.CanalesDeVentaToolStripMenuItem.Text = "Canales de Venta"
        '
        'FormasDePagoToolStripMenuItem
        '
        Me.FormasDePagoToolStripMenuItem.Name = "FormasDePagoToolStripMenuItem"
        Me.FormasDePagoToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.FormasDePagoToolStripMenuItem.Text = "Formas de Pago"
        '
        'TipoDeEnvioToolStripMenuItem
        '
        Me.TipoDeEnvioToolStripMenuItem.Name = "TipoDeEnvioToolStripMenuItem"
        Me.TipoDeEnvioToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TipoDeEnvioToolStripMenuItem.Text = "Tipo de Envio"
        '
        'EstatusSOToolStripMenuItem
        '
        Me.EstatusSOToolStripMenuItem.Name = "EstatusSOToolStripMenuItem"
        Me.EstatusSOToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.EstatusSOToolStripMenuItem.Text = "Estatus SO"
        '
        'TiposDeImpuestoToolStripMenuItem
        '
        Me.TiposDeImpuestoToolStripMenuItem.Name = "TiposDeImpuestoToolStripMenuItem"
        Me.TiposDeImpuestoToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TiposDeImpuestoToolStripMenuItem.Text = "Tipos de Impuesto"
        '
        'ComprasToolStripMenuItem1
        '
        Me.ComprasToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ComprasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TiposPOToolStripMenuItem, Me.ProveedoresToolStripMenuItem1, Me.CompañiasToolStripMenuItem, Me.EstatusPOToolStripMenuItem, Me.TiposDeImpuestoToolStripMenuItem1})
        Me.ComprasToolStripMenuItem1.Name = "ComprasToolStripMenuItem1"
        Me.ComprasToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.ComprasToolStripMenuItem1.Text = "Compras"
        '
        'TiposPOToolStripMenuItem
        '
        Me.TiposPOToolStripMenuItem.Name = "TiposPOToolStripMenuItem"
        Me.TiposPOToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TiposPOToolStripMenuItem.Text = "Tipos PO"
        '
        'ProveedoresToolStripMenuItem1
        '
        Me.ProveedoresToolStripMenuItem1.Name = "ProveedoresToolStripMenuItem1"
        Me.ProveedoresToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.ProveedoresToolStripMenuItem1.Text = "Proveedores"
        '
        'CompañiasToolStripMenuItem
        '
        Me.CompañiasToolStripMenuItem.Name = "CompañiasToolStripMenuItem"
        Me.CompañiasToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.CompañiasToolStripMenuItem.Text = "Compañias"
        '
        'EstatusPOToolStripMenuItem
        '
        Me.EstatusPOToolStripMenuItem.Name = "EstatusPOToolStripMenuItem"
        Me.EstatusPOToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.EstatusPOToolStripMenuItem.Text = "Estatus PO"
        '
        'TiposDeImpuestoToolStripMenuItem1
        '
        Me.TiposDeImpuestoToolStripMenuItem1.Name = "TiposDeImpuestoToolStripMenuItem1"
        Me.TiposDeImpuestoToolStripMenuItem1.Size = New System.Drawing.Size(172, 22)
        Me.TiposDeImpuestoToolStripMenuItem1.Text = "Tipos de Impuesto"
        '
        'AlmacenToolStripMenuItem1
        '
        Me.AlmacenToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.AlmacenToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlmacenesToolStripMenuItem, Me.UbicacionesToolStripMenuItem, Me.TipoDeUbicacionToolStripMenuItem, Me.TipoDeMovimientoStockToolStripMenuItem, Me.EstatusDeMovimientosStockToolStripMenuItem})
        Me.AlmacenToolStripMenuItem1.Name = "AlmacenToolStripMenuItem1"
        Me.AlmacenToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.AlmacenToolStripMenuItem1.Text = "Almacen"
        '
        'AlmacenesToolStripMenuItem
        '
        Me.AlmacenesToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.AlmacenesToolStripMenuItem.Name = "AlmacenesToolStripMenuItem"
        Me.AlmacenesToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.AlmacenesToolStripMenuItem.Text = "Almacenes"
        '
        'UbicacionesToolStripMenuItem
        '
        Me.UbicacionesToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.UbicacionesToolStripMenuItem.Name = "UbicacionesToolStripMenuItem"
        Me.UbicacionesToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.UbicacionesToolStripMenuItem.Text = "Ubicaciones"
        '
        'TipoDeUbicacionToolStripMenuItem
        '
        Me.TipoDeUbicacionToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TipoDeUbicacionToolStripMenuItem.Name = "TipoDeUbicacionToolStripMenuItem"
        Me.TipoDeUbicacionToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.TipoDeUbicacionToolStripMenuItem.Text = "Tipo de Ubicacion"
        '
        'TipoDeMovimientoStockToolStripMenuItem
        '
        Me.TipoDeMovimientoStockToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TipoDeMovimientoStockToolStripMenuItem.Name = "TipoDeMovimientoStockToolStripMenuItem"
        Me.TipoDeMovimientoStockToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.TipoDeMovimientoStockToolStripMenuItem.Text = "Tipo de Movimiento (Stock)"
        '
        'EstatusDeMovimientosStockToolStripMenuItem
        '
        Me.EstatusDeMovimientosStockToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.EstatusDeMovimientosStockToolStripMenuItem.Name = "EstatusDeMovimientosStockToolStripMenuItem"
        Me.EstatusDeMovimientosStockToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.EstatusDeMovimientosStockToolStripMenuItem.Text = "Estatus de Movimientos (Stock)"
        '
        'UsuariosToolStripMenuItem
        '
        Me.UsuariosToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.UsuariosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadoToolStripMenuItem})
        Me.UsuariosToolStripMenuItem.Name = "UsuariosToolStripMenuItem"
        Me.UsuariosToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.UsuariosToolStripMenuItem.Text = "Usuarios"
        '
        'ListadoToolStripMenuItem
        '
        Me.ListadoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ListadoToolStripMenuItem.Name = "ListadoToolStripMenuItem"
        Me.ListadoToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ListadoToolStripMenuItem.Text = "Listado"
        '
        'BitacorasToolStripMenuItem
        '
        Me.BitacorasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BitacoraDeVentasToolStripMenuItem, Me.BitacoraComprasToolStripMenuItem, Me.BitacoraCTToolStripMenuItem, Me.BitacoraCierreVentasToolStripMenuItem, Me.BitacoraFinanzasToolStripMenuItem, Me.BitacoraTrazabilidadToolStripMenuItem})
        Me.BitacorasToolStripMenuItem.Name = "BitacorasToolStripMenuItem"
        Me.BitacorasToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.BitacorasToolStripMenuItem.Text = "Bitacoras"
        '
        'BitacoraDeVentasToolStripMenuItem
        '
        Me.BitacoraDeVentasToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraDeVentasToolStripMenuItem.Name = "BitacoraDeVentasToolStripMenuItem"
        Me.BitacoraDeVentasToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BitacoraDeVentasToolStripMenuItem.Text = "Bitacora Ventas"
        '
        'BitacoraComprasToolStripMenuItem
        '
        Me.BitacoraComprasToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraComprasToolStripMenuItem.Name = "BitacoraComprasToolStripMenuItem"
        Me.BitacoraComprasToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BitacoraComprasToolStripMenuItem.Text = "Bitacora Compras"
        '
        'BitacoraCTToolStripMenuItem
        '
        Me.BitacoraCTToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraCTToolStripMenuItem.Enabled = False
        Me.BitacoraCTToolStripMenuItem.Name = "BitacoraCTToolStripMenuItem"
        Me.BitacoraCTToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BitacoraCTToolStripMenuItem.Text = "Bitacora CTI"
        Me.BitacoraCTToolStripMenuItem.Visible = False
        '
        'BitacoraCierreVentasToolStripMenuItem
        '
        Me.BitacoraCierreVentasToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraCierreVentasToolStripMenuItem.Name = "BitacoraCierreVentasToolStripMenuItem"
        Me.BitacoraCierreVentasToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BitacoraCierreVentasToolStripMenuItem.Text = "Bitacora Cierre Ventas"
        '
        'BitacoraFinanzasToolStripMenuItem
        '
        Me.BitacoraFinanzasToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraFinanzasToolStripMenuItem.Enabled = False
        Me.BitacoraFinanzasToolStripMenuItem.Name = "BitacoraFinanzasToolStripMenuItem"
        Me.BitacoraFinanzasToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BitacoraFinanzasToolStripMenuItem.Text = "Bitacora Finanzas"
        Me.BitacoraFinanzasToolStripMenuItem.Visible = False
        '
        'BitacoraTrazabilidadToolStripMenuItem
        '
        Me.BitacoraTrazabilidadToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.BitacoraTrazabilidadToolStripMenuItem.Name = "BitacoraTrazabilidadToolStripMenuItem"
        Me.BitacoraTrazabilidadToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BitacoraTrazabilidadToolStripMenuItem.Text = "Bitacora Trazabilidad"
        '
        'VersionToolStripMenuItem
        '
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        Me.VersionToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.VersionToolStripMenuItem.Text = "Version"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MDIStatus_lbl, Me.UserEmail_lbl, Me.UserID_lbl, Me.ToolStripStatusLabel1, Me.MDIMessage_lbl, Me.AlphaLevelLBL, Me.Pais, Me.MDIVersion_lbl})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 382)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(967, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'MDIStatus_lbl
        '
        Me.MDIStatus_lbl.Name = "MDIStatus_lbl"
        Me.MDIStatus_lbl.Size = New System.Drawing.Size(42, 17)
        Me.MDIStatus_lbl.Text = "Estado"
        '
        'UserEmail_lbl
        '
        Me.UserEmail_lbl.Name = "UserEmail_lbl"
        Me.UserEmail_lbl.Size = New System.Drawing.Size(10, 17)
        Me.UserEmail_lbl.Text = "."
        '
        'UserID_lbl
        '
        Me.UserID_lbl.Name = "UserID_lbl"
        Me.UserID_lbl.Size = New System.Drawing.Size(13, 17)
        Me.UserID_lbl.Text = "0"
        Me.UserID_lbl.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(16, 17)
        Me.ToolStripStatusLabel1.Text = "..."
        '
        'MDIMessage_lbl
        '
        Me.MDIMessage_lbl.Name = "MDIMessage_lbl"
        Me.MDIMessage_lbl.Size = New System.Drawing.Size(16, 17)
        Me.MDIMessage_lbl.Text = "..."
        '
        'AlphaLevelLBL
        '
        Me.AlphaLevelLBL.Name = "AlphaLevelLBL"
        Me.AlphaLevelLBL.Size = New System.Drawing.Size(13, 17)
        Me.AlphaLevelLBL.Text = "0"
        Me.AlphaLevelLBL.Visible = False
        '
        'Pais
        '
        Me.Pais.Image = My.Resources.Resources.icons8_colombia_48
        Me.Pais.Name = "Pais"
        Me.Pais.Size = New System.Drawing.Size(16, 17)
        '
        'MDIVersion_lbl
        '
        Me.MDIVersion_lbl.Name = "MDIVersion_lbl"
        Me.MDIVersion_lbl.Size = New System.Drawing.Size(0, 17)
        '
        'CargaMasivaOVToolStripMenuItem
        '
        Me.CargaMasivaOVToolStripMenuItem.BackColor = System.Drawing.Color.Gold
        Me.CargaMasivaOVToolStripMenuItem.Name = "CargaMasivaOVToolStripMenuItem"
        Me.CargaMasivaOVToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CargaMasivaOVToolStripMenuItem.Text = "Carga Masiva OV"
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(967, 404)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIParent1"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Merchant U."
        Me.ThemeName = "Fluent"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
