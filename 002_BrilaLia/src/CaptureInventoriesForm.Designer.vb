<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaptureInventoriesForm
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CaptureInventoriesForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblIdCaptura = New Telerik.WinControls.UI.RadLabel()
        Me.CapturaInventario = New System.Windows.Forms.TabControl()
        Me.TabAppointment = New System.Windows.Forms.TabPage()
        Me.OpcionCorrecion = New System.Windows.Forms.RadioButton()
        Me.OpcionNuevo = New System.Windows.Forms.RadioButton()
        Me.txtConteo = New Telerik.WinControls.UI.RadTextBox()
        Me.txtFolio = New Telerik.WinControls.UI.RadTextBox()
        Me.lblespere = New Telerik.WinControls.UI.RadLabel()
        Me.lblNumeroConteo = New Telerik.WinControls.UI.RadLabel()
        Me.btnIniciar = New Telerik.WinControls.UI.RadButton()
        Me.lblPasillo = New Telerik.WinControls.UI.RadLabel()
        Me.lblZona = New Telerik.WinControls.UI.RadLabel()
        Me.cbAlmacenes = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblalmacen = New Telerik.WinControls.UI.RadLabel()
        Me.cbInventarios = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblseleccioninventario = New Telerik.WinControls.UI.RadLabel()
        Me.cbZonas = New Telerik.WinControls.UI.RadDropDownList()
        Me.cbPasillos = New Telerik.WinControls.UI.RadDropDownList()
        Me.txtComentarios = New Telerik.WinControls.UI.RadTextBox()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.lblFolio = New Telerik.WinControls.UI.RadLabel()
        Me.cbEquipos = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblEquipos = New Telerik.WinControls.UI.RadLabel()
        Me.GrupoCaptura = New System.Windows.Forms.GroupBox()
        Me.lblTotalPiezas = New Telerik.WinControls.UI.RadLabel()
        Me.lblTotalRegistros = New Telerik.WinControls.UI.RadLabel()
        Me.lblProductos = New Telerik.WinControls.UI.RadLabel()
        Me.dgvCaptura = New System.Windows.Forms.DataGridView()
        Me.inventories_location_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.location = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancelar = New Telerik.WinControls.UI.RadButton()
        Me.btnGuardar = New Telerik.WinControls.UI.RadButton()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.txtUbicacion = New Telerik.WinControls.UI.RadTextBox()
        Me.lblUbicacion = New Telerik.WinControls.UI.RadLabel()
        Me.txtTotal = New Telerik.WinControls.UI.RadTextBox()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.lblIdCaptura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CapturaInventario.SuspendLayout()
        Me.TabAppointment.SuspendLayout()
        CType(Me.txtConteo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFolio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblespere, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNumeroConteo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnIniciar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPasillo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblZona, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblalmacen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbInventarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblseleccioninventario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPasillos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComentarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFolio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEquipos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEquipos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrupoCaptura.SuspendLayout()
        CType(Me.lblTotalPiezas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalRegistros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCaptura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancelar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGuardar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUbicacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUbicacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblIdCaptura)
        Me.GroupBox1.Controls.Add(Me.CapturaInventario)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Size = New System.Drawing.Size(1050, 449)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'lblIdCaptura
        '
        Me.lblIdCaptura.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblIdCaptura.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblIdCaptura.Location = New System.Drawing.Point(944, 17)
        Me.lblIdCaptura.Name = "lblIdCaptura"
        Me.lblIdCaptura.Size = New System.Drawing.Size(75, 18)
        Me.lblIdCaptura.TabIndex = 47
        Me.lblIdCaptura.Text = "Id Captura: 0"
        '
        'CapturaInventario
        '
        Me.CapturaInventario.Controls.Add(Me.TabAppointment)
        Me.CapturaInventario.Location = New System.Drawing.Point(1, 16)
        Me.CapturaInventario.Name = "CapturaInventario"
        Me.CapturaInventario.SelectedIndex = 0
        Me.CapturaInventario.Size = New System.Drawing.Size(1037, 422)
        Me.CapturaInventario.TabIndex = 0
        '
        'TabAppointment
        '
        Me.TabAppointment.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabAppointment.Controls.Add(Me.OpcionCorrecion)
        Me.TabAppointment.Controls.Add(Me.OpcionNuevo)
        Me.TabAppointment.Controls.Add(Me.txtConteo)
        Me.TabAppointment.Controls.Add(Me.txtFolio)
        Me.TabAppointment.Controls.Add(Me.lblespere)
        Me.TabAppointment.Controls.Add(Me.lblNumeroConteo)
        Me.TabAppointment.Controls.Add(Me.btnIniciar)
        Me.TabAppointment.Controls.Add(Me.lblPasillo)
        Me.TabAppointment.Controls.Add(Me.lblZona)
        Me.TabAppointment.Controls.Add(Me.cbAlmacenes)
        Me.TabAppointment.Controls.Add(Me.lblalmacen)
        Me.TabAppointment.Controls.Add(Me.cbInventarios)
        Me.TabAppointment.Controls.Add(Me.lblseleccioninventario)
        Me.TabAppointment.Controls.Add(Me.cbZonas)
        Me.TabAppointment.Controls.Add(Me.cbPasillos)
        Me.TabAppointment.Controls.Add(Me.txtComentarios)
        Me.TabAppointment.Controls.Add(Me.Label21)
        Me.TabAppointment.Controls.Add(Me.lblFolio)
        Me.TabAppointment.Controls.Add(Me.cbEquipos)
        Me.TabAppointment.Controls.Add(Me.lblEquipos)
        Me.TabAppointment.Controls.Add(Me.GrupoCaptura)
        Me.TabAppointment.Location = New System.Drawing.Point(4, 22)
        Me.TabAppointment.Name = "TabAppointment"
        Me.TabAppointment.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAppointment.Size = New System.Drawing.Size(1029, 396)
        Me.TabAppointment.TabIndex = 2
        Me.TabAppointment.Text = "Captura de inventario"
        '
        'OpcionCorrecion
        '
        Me.OpcionCorrecion.AutoSize = True
        Me.OpcionCorrecion.Location = New System.Drawing.Point(130, 7)
        Me.OpcionCorrecion.Name = "OpcionCorrecion"
        Me.OpcionCorrecion.Size = New System.Drawing.Size(135, 21)
        Me.OpcionCorrecion.TabIndex = 60
        Me.OpcionCorrecion.Text = "Agregar Correción"
        Me.OpcionCorrecion.UseVisualStyleBackColor = True
        '
        'OpcionNuevo
        '
        Me.OpcionNuevo.AutoSize = True
        Me.OpcionNuevo.Checked = True
        Me.OpcionNuevo.Location = New System.Drawing.Point(13, 6)
        Me.OpcionNuevo.Name = "OpcionNuevo"
        Me.OpcionNuevo.Size = New System.Drawing.Size(64, 21)
        Me.OpcionNuevo.TabIndex = 59
        Me.OpcionNuevo.TabStop = True
        Me.OpcionNuevo.Text = "Nuevo"
        Me.OpcionNuevo.UseVisualStyleBackColor = True
        '
        'txtConteo
        '
        Me.txtConteo.Location = New System.Drawing.Point(130, 201)
        Me.txtConteo.MaxLength = 5
        Me.txtConteo.Name = "txtConteo"
        Me.txtConteo.Size = New System.Drawing.Size(176, 24)
        Me.txtConteo.TabIndex = 7
        Me.txtConteo.ThemeName = "Fluent"
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(130, 174)
        Me.txtFolio.MaxLength = 5
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(176, 24)
        Me.txtFolio.TabIndex = 6
        Me.txtFolio.ThemeName = "Fluent"
        '
        'lblespere
        '
        Me.lblespere.AutoSize = False
        Me.lblespere.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblespere.ForeColor = System.Drawing.Color.Red
        Me.lblespere.Location = New System.Drawing.Point(322, 7)
        Me.lblespere.Name = "lblespere"
        Me.lblespere.Size = New System.Drawing.Size(692, 18)
        Me.lblespere.TabIndex = 49
        Me.lblespere.Text = "ESPERA !!! ... ESTAMOS CARGANDO LAS UBICACIONES Y LOS PRODUCTOS"
        Me.lblespere.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblespere.ThemeName = "Fluent"
        Me.lblespere.Visible = False
        '
        'lblNumeroConteo
        '
        Me.lblNumeroConteo.Location = New System.Drawing.Point(58, 201)
        Me.lblNumeroConteo.Name = "lblNumeroConteo"
        Me.lblNumeroConteo.Size = New System.Drawing.Size(66, 18)
        Me.lblNumeroConteo.TabIndex = 58
        Me.lblNumeroConteo.Text = "No. Conteo:"
        Me.lblNumeroConteo.TextWrap = False
        Me.lblNumeroConteo.ThemeName = "Fluent"
        '
        'btnIniciar
        '
        Me.btnIniciar.Location = New System.Drawing.Point(232, 351)
        Me.btnIniciar.Name = "btnIniciar"
        Me.btnIniciar.Size = New System.Drawing.Size(75, 23)
        Me.btnIniciar.TabIndex = 9
        Me.btnIniciar.Text = "&Iniciar"
        Me.btnIniciar.ThemeName = "Fluent"
        '
        'lblPasillo
        '
        Me.lblPasillo.Location = New System.Drawing.Point(16, 118)
        Me.lblPasillo.Name = "lblPasillo"
        Me.lblPasillo.Size = New System.Drawing.Size(108, 18)
        Me.lblPasillo.TabIndex = 55
        Me.lblPasillo.Text = "Seleccione el Pasillo:"
        Me.lblPasillo.ThemeName = "Fluent"
        '
        'lblZona
        '
        Me.lblZona.Location = New System.Drawing.Point(23, 90)
        Me.lblZona.Name = "lblZona"
        Me.lblZona.Size = New System.Drawing.Size(101, 18)
        Me.lblZona.TabIndex = 34
        Me.lblZona.Text = "Seleccione la Zona:"
        Me.lblZona.ThemeName = "Fluent"
        '
        'cbAlmacenes
        '
        Me.cbAlmacenes.DropDownAnimationEnabled = True
        Me.cbAlmacenes.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbAlmacenes.Enabled = False
        RadListDataItem1.Text = "Contado"
        RadListDataItem2.Text = "Credito 30"
        RadListDataItem3.Text = "Credito 60"
        Me.cbAlmacenes.Items.Add(RadListDataItem1)
        Me.cbAlmacenes.Items.Add(RadListDataItem2)
        Me.cbAlmacenes.Items.Add(RadListDataItem3)
        Me.cbAlmacenes.Location = New System.Drawing.Point(130, 32)
        Me.cbAlmacenes.Name = "cbAlmacenes"
        Me.cbAlmacenes.Size = New System.Drawing.Size(176, 24)
        Me.cbAlmacenes.TabIndex = 1
        Me.cbAlmacenes.ThemeName = "Fluent"
        '
        'lblalmacen
        '
        Me.lblalmacen.Location = New System.Drawing.Point(6, 33)
        Me.lblalmacen.Name = "lblalmacen"
        Me.lblalmacen.Size = New System.Drawing.Size(118, 18)
        Me.lblalmacen.TabIndex = 48
        Me.lblalmacen.Text = "Seleccione el almacen:"
        Me.lblalmacen.ThemeName = "Fluent"
        '
        'cbInventarios
        '
        Me.cbInventarios.DropDownAnimationEnabled = True
        Me.cbInventarios.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbInventarios.Enabled = False
        Me.cbInventarios.Location = New System.Drawing.Point(130, 60)
        Me.cbInventarios.Name = "cbInventarios"
        Me.cbInventarios.Size = New System.Drawing.Size(176, 24)
        Me.cbInventarios.TabIndex = 2
        Me.cbInventarios.ThemeName = "Fluent"
        '
        'lblseleccioninventario
        '
        Me.lblseleccioninventario.Location = New System.Drawing.Point(-2, 62)
        Me.lblseleccioninventario.Name = "lblseleccioninventario"
        Me.lblseleccioninventario.Size = New System.Drawing.Size(126, 18)
        Me.lblseleccioninventario.TabIndex = 46
        Me.lblseleccioninventario.Text = "Seleccione el inventario:"
        Me.lblseleccioninventario.ThemeName = "Fluent"
        '
        'cbZonas
        '
        Me.cbZonas.DropDownAnimationEnabled = True
        Me.cbZonas.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbZonas.Enabled = False
        Me.cbZonas.Location = New System.Drawing.Point(130, 88)
        Me.cbZonas.Name = "cbZonas"
        Me.cbZonas.Size = New System.Drawing.Size(176, 24)
        Me.cbZonas.TabIndex = 3
        Me.cbZonas.ThemeName = "Fluent"
        '
        'cbPasillos
        '
        Me.cbPasillos.DropDownAnimationEnabled = True
        Me.cbPasillos.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbPasillos.Location = New System.Drawing.Point(130, 116)
        Me.cbPasillos.Name = "cbPasillos"
        Me.cbPasillos.Size = New System.Drawing.Size(176, 24)
        Me.cbPasillos.TabIndex = 4
        Me.cbPasillos.ThemeName = "Fluent"
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(130, 228)
        Me.txtComentarios.Multiline = True
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.RootElement.StretchVertically = True
        Me.txtComentarios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComentarios.Size = New System.Drawing.Size(176, 105)
        Me.txtComentarios.TabIndex = 8
        Me.txtComentarios.ThemeName = "Fluent"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(52, 233)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 18)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "Comentarios:"
        Me.Label21.ThemeName = "Fluent"
        '
        'lblFolio
        '
        Me.lblFolio.Location = New System.Drawing.Point(92, 174)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(33, 18)
        Me.lblFolio.TabIndex = 41
        Me.lblFolio.Text = "Folio:"
        Me.lblFolio.ThemeName = "Fluent"
        '
        'cbEquipos
        '
        Me.cbEquipos.DropDownAnimationEnabled = True
        Me.cbEquipos.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbEquipos.Location = New System.Drawing.Point(130, 144)
        Me.cbEquipos.Name = "cbEquipos"
        Me.cbEquipos.Size = New System.Drawing.Size(176, 24)
        Me.cbEquipos.TabIndex = 5
        Me.cbEquipos.ThemeName = "Fluent"
        '
        'lblEquipos
        '
        Me.lblEquipos.Location = New System.Drawing.Point(13, 144)
        Me.lblEquipos.Name = "lblEquipos"
        Me.lblEquipos.Size = New System.Drawing.Size(111, 18)
        Me.lblEquipos.TabIndex = 33
        Me.lblEquipos.Text = "Seleccione el Equipo:"
        Me.lblEquipos.ThemeName = "Fluent"
        '
        'GrupoCaptura
        '
        Me.GrupoCaptura.Controls.Add(Me.lblTotalPiezas)
        Me.GrupoCaptura.Controls.Add(Me.lblTotalRegistros)
        Me.GrupoCaptura.Controls.Add(Me.lblProductos)
        Me.GrupoCaptura.Controls.Add(Me.dgvCaptura)
        Me.GrupoCaptura.Controls.Add(Me.btnCancelar)
        Me.GrupoCaptura.Controls.Add(Me.btnGuardar)
        Me.GrupoCaptura.Controls.Add(Me.TxtSearchSellerSku)
        Me.GrupoCaptura.Controls.Add(Me.txtUbicacion)
        Me.GrupoCaptura.Controls.Add(Me.lblUbicacion)
        Me.GrupoCaptura.Controls.Add(Me.txtTotal)
        Me.GrupoCaptura.Controls.Add(Me.Label14)
        Me.GrupoCaptura.Controls.Add(Me.DataGridView1)
        Me.GrupoCaptura.Location = New System.Drawing.Point(322, 29)
        Me.GrupoCaptura.Margin = New System.Windows.Forms.Padding(1)
        Me.GrupoCaptura.Name = "GrupoCaptura"
        Me.GrupoCaptura.Padding = New System.Windows.Forms.Padding(1)
        Me.GrupoCaptura.Size = New System.Drawing.Size(694, 358)
        Me.GrupoCaptura.TabIndex = 56
        Me.GrupoCaptura.TabStop = False
        Me.GrupoCaptura.Text = "Captura"
        '
        'lblTotalPiezas
        '
        Me.lblTotalPiezas.Location = New System.Drawing.Point(179, 324)
        Me.lblTotalPiezas.Name = "lblTotalPiezas"
        Me.lblTotalPiezas.Size = New System.Drawing.Size(80, 18)
        Me.lblTotalPiezas.TabIndex = 69
        Me.lblTotalPiezas.Text = "Total Piezas : 0"
        Me.lblTotalPiezas.ThemeName = "Fluent"
        '
        'lblTotalRegistros
        '
        Me.lblTotalRegistros.Location = New System.Drawing.Point(13, 324)
        Me.lblTotalRegistros.Name = "lblTotalRegistros"
        Me.lblTotalRegistros.Size = New System.Drawing.Size(95, 18)
        Me.lblTotalRegistros.TabIndex = 68
        Me.lblTotalRegistros.Text = "Total Registros : 0"
        Me.lblTotalRegistros.ThemeName = "Fluent"
        '
        'lblProductos
        '
        Me.lblProductos.Location = New System.Drawing.Point(303, 19)
        Me.lblProductos.Name = "lblProductos"
        Me.lblProductos.Size = New System.Drawing.Size(110, 18)
        Me.lblProductos.TabIndex = 67
        Me.lblProductos.Text = "SellerSKU / Producto"
        Me.lblProductos.ThemeName = "Fluent"
        '
        'dgvCaptura
        '
        Me.dgvCaptura.AllowUserToAddRows = False
        Me.dgvCaptura.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvCaptura.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllHeaders
        Me.dgvCaptura.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCaptura.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.inventories_location_id, Me.location, Me.product_id, Me.seller_sku, Me.product_name, Me.Total})
        Me.dgvCaptura.Location = New System.Drawing.Point(13, 72)
        Me.dgvCaptura.Name = "dgvCaptura"
        Me.dgvCaptura.Size = New System.Drawing.Size(677, 234)
        Me.dgvCaptura.TabIndex = 13
        '
        'inventories_location_id
        '
        Me.inventories_location_id.HeaderText = "inventories_location_id"
        Me.inventories_location_id.Name = "inventories_location_id"
        Me.inventories_location_id.ReadOnly = True
        Me.inventories_location_id.Visible = False
        Me.inventories_location_id.Width = 163
        '
        'location
        '
        Me.location.HeaderText = "Ubicacion"
        Me.location.Name = "location"
        Me.location.ReadOnly = True
        Me.location.Width = 90
        '
        'product_id
        '
        Me.product_id.HeaderText = "product_id"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        Me.product_id.Visible = False
        Me.product_id.Width = 95
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSKU"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        Me.seller_sku.Width = 89
        '
        'product_name
        '
        Me.product_name.HeaderText = "Producto"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        Me.product_name.Width = 86
        '
        'Total
        '
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Width = 61
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(510, 324)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 15
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.ThemeName = "Fluent"
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(607, 324)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 14
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.ThemeName = "Fluent"
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(144, 42)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(490, 24)
        Me.TxtSearchSellerSku.TabIndex = 11
        Me.TxtSearchSellerSku.ThemeName = "Fluent"
        '
        'txtUbicacion
        '
        Me.txtUbicacion.AcceptsTab = True
        Me.txtUbicacion.Location = New System.Drawing.Point(13, 42)
        Me.txtUbicacion.Name = "txtUbicacion"
        Me.txtUbicacion.Size = New System.Drawing.Size(125, 24)
        Me.txtUbicacion.TabIndex = 10
        Me.txtUbicacion.ThemeName = "Fluent"
        '
        'lblUbicacion
        '
        Me.lblUbicacion.Location = New System.Drawing.Point(13, 21)
        Me.lblUbicacion.Name = "lblUbicacion"
        Me.lblUbicacion.Size = New System.Drawing.Size(55, 18)
        Me.lblUbicacion.TabIndex = 58
        Me.lblUbicacion.Text = "Ubicacion"
        Me.lblUbicacion.ThemeName = "Fluent"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(640, 42)
        Me.txtTotal.MaxLength = 5
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(43, 24)
        Me.txtTotal.TabIndex = 12
        Me.txtTotal.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(644, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 18)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "Total:"
        Me.Label14.ThemeName = "Fluent"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14})
        Me.DataGridView1.Location = New System.Drawing.Point(1, 487)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(419, 131)
        Me.DataGridView1.TabIndex = 14
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "warehouse_id"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Inventory_id"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "zoneid"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Pasillo"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "teamid"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "CostoU.(s/IVA)"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "CostoU.(c/IVA)"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Descuento"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Total(c/IVA)"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Referencia"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Estatus"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "LineaID"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "CantRec"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "purchase_order_line_status_id"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'GroupBox3
        '
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Size = New System.Drawing.Size(1050, 471)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "0 Items"
        '
        'CaptureInventoriesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1050, 471)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CaptureInventoriesForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Captura de inventario"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.lblIdCaptura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CapturaInventario.ResumeLayout(False)
        Me.TabAppointment.ResumeLayout(False)
        Me.TabAppointment.PerformLayout()
        CType(Me.txtConteo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFolio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblespere, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNumeroConteo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnIniciar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPasillo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblZona, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblalmacen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbInventarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblseleccioninventario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPasillos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComentarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFolio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEquipos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEquipos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrupoCaptura.ResumeLayout(False)
        Me.GrupoCaptura.PerformLayout()
        CType(Me.lblTotalPiezas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalRegistros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProductos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCaptura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancelar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGuardar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUbicacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUbicacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CapturaInventario As System.Windows.Forms.TabControl
    Friend WithEvents TabAppointment As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbInventarios As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblseleccioninventario As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cbZonas As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents cbPasillos As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents txtComentarios As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label21 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblFolio As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cbEquipos As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblEquipos As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbAlmacenes As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblalmacen As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblIdCaptura As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblZona As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPasillo As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnIniciar As Telerik.WinControls.UI.RadButton
    Friend WithEvents GrupoCaptura As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelar As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnGuardar As Telerik.WinControls.UI.RadButton
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtUbicacion As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblUbicacion As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtTotal As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvCaptura As System.Windows.Forms.DataGridView
    Friend WithEvents lblNumeroConteo As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblProductos As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblespere As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtConteo As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtFolio As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblTotalPiezas As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblTotalRegistros As Telerik.WinControls.UI.RadLabel
    Friend WithEvents inventories_location_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents location As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OpcionNuevo As System.Windows.Forms.RadioButton
    Friend WithEvents OpcionCorrecion As System.Windows.Forms.RadioButton
End Class
