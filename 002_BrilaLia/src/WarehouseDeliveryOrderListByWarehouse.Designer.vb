Partial Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseDeliveryOrderListByWarehouse))
        GroupBox2 = New GroupBox()
        pgbImpresionGuias = New Telerik.WinControls.UI.RadProgressBar()
        DataGridView1 = New DataGridView()
        GroupBox1 = New GroupBox()
        GroupBox5 = New GroupBox()
        Button5 = New Telerik.WinControls.UI.RadButton()
        ActionMerchantCB = New Telerik.WinControls.UI.RadDropDownList()
        LinkUnselectAll = New LinkLabel()
        Button2 = New Telerik.WinControls.UI.RadButton()
        LinkSelectAll = New LinkLabel()
        GroupBox3 = New GroupBox()
        cbshippingtype = New Telerik.WinControls.UI.RadListControl()
        RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        WarehouseIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Label10 = New Telerik.WinControls.UI.RadLabel()
        chb_FilterByDate = New Telerik.WinControls.UI.RadCheckBox()
        DateTimePicker2 = New DateTimePicker()
        Label7 = New Telerik.WinControls.UI.RadLabel()
        DateTimePicker1 = New DateTimePicker()
        ChannelStatusLB = New Telerik.WinControls.UI.RadListControl()
        StatusIdLB = New Telerik.WinControls.UI.RadListControl()
        isCartCHK = New Telerik.WinControls.UI.RadRadioButton()
        isKitCHK = New Telerik.WinControls.UI.RadRadioButton()
        InventoryAllRB = New Telerik.WinControls.UI.RadRadioButton()
        Inventory0RB = New Telerik.WinControls.UI.RadRadioButton()
        Inventory1RB = New Telerik.WinControls.UI.RadRadioButton()
        Label6 = New Telerik.WinControls.UI.RadLabel()
        Label4 = New Telerik.WinControls.UI.RadLabel()
        LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Label1 = New Telerik.WinControls.UI.RadLabel()
        SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Button3 = New Telerik.WinControls.UI.RadButton()
        ToolTip1 = New ToolTip(components)
        Label3 = New Telerik.WinControls.UI.RadLabel()
        CustomerIdLB = New Telerik.WinControls.UI.RadListControl()
        RLC_carrier = New Telerik.WinControls.UI.RadListControl()
        LBL_carrier = New Telerik.WinControls.UI.RadLabel()
        GroupBox2.SuspendLayout()
        CType(pgbImpresionGuias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        GroupBox5.SuspendLayout()
        CType(Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ActionMerchantCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox3.SuspendLayout()
        CType(cbshippingtype, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(WarehouseIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chb_FilterByDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ChannelStatusLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(StatusIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(isCartCHK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(isKitCHK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(InventoryAllRB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Inventory0RB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Inventory1RB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(CustomerIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(RLC_carrier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LBL_carrier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(pgbImpresionGuias)
        GroupBox2.Controls.Add(DataGridView1)
        GroupBox2.Dock = DockStyle.Fill
        GroupBox2.Location = New Point(0, 136)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(1266, 286)
        GroupBox2.TabIndex = 15
        GroupBox2.TabStop = False
        ' 
        ' pgbImpresionGuias
        ' 
        pgbImpresionGuias.Cursor = Cursors.WaitCursor
        pgbImpresionGuias.Dock = DockStyle.Bottom
        pgbImpresionGuias.IntegralDash = True
        pgbImpresionGuias.Location = New Point(3, 267)
        pgbImpresionGuias.Name = "pgbImpresionGuias"
        pgbImpresionGuias.ShowProgressIndicators = True
        pgbImpresionGuias.Size = New Size(1260, 16)
        pgbImpresionGuias.Step = 1
        pgbImpresionGuias.StepWidth = 5
        pgbImpresionGuias.TabIndex = 1
        pgbImpresionGuias.Text = "0 %"
        pgbImpresionGuias.ThemeName = "Fluent"
        pgbImpresionGuias.Visible = False
        ' 
        ' DataGridView1
        ' 
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = True
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.Location = New Point(3, 20)
        DataGridView1.Name = "DataGridView1"
        DataGridView1.Size = New Size(1260, 263)
        DataGridView1.TabIndex = 0
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(GroupBox5)
        GroupBox1.Controls.Add(GroupBox3)
        GroupBox1.Dock = DockStyle.Top
        GroupBox1.FlatStyle = FlatStyle.Flat
        GroupBox1.Location = New Point(0, 0)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1266, 136)
        GroupBox1.TabIndex = 14
        GroupBox1.TabStop = False
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(Button5)
        GroupBox5.Controls.Add(ActionMerchantCB)
        GroupBox5.Controls.Add(LinkUnselectAll)
        GroupBox5.Controls.Add(Button2)
        GroupBox5.Controls.Add(LinkSelectAll)
        GroupBox5.Location = New Point(1022, 12)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New Size(231, 118)
        GroupBox5.TabIndex = 13
        GroupBox5.TabStop = False
        GroupBox5.Text = "Acciones Merchant"
        ' 
        ' Button5
        ' 
        Button5.Image = My.Resources.Resources.page_add
        Button5.Location = New Point(155, 86)
        Button5.Name = "Button5"
        Button5.Size = New Size(54, 23)
        Button5.TabIndex = 17
        Button5.ThemeName = "Fluent"
        ToolTip1.SetToolTip(Button5, "Exportar Listado")
        ' 
        ' ActionMerchantCB
        ' 
        ActionMerchantCB.DropDownAnimationEnabled = True
        ActionMerchantCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "Pendiente"
        RadListDataItem2.Text = "Surtido"
        RadListDataItem3.Text = "-------"
        RadListDataItem4.Text = "Dropshipping"
        RadListDataItem5.Text = "ReenvioDrop"
        RadListDataItem6.Text = "DropMikels-CrearOC"
        RadListDataItem7.Text = "DropMikels-Reenvio"
        RadListDataItem8.Text = "-------"
        RadListDataItem9.Text = "Garantia"
        RadListDataItem10.Text = "DescargarGuia"
        RadListDataItem11.Text = "-------"
        RadListDataItem12.Text = "CrearOC"
        RadListDataItem13.Text = "-------"
        RadListDataItem14.Text = "Cancelar"
        RadListDataItem15.Text = "Entregado"
        RadListDataItem16.Text = "Enviado"
        RadListDataItem17.Text = "ActualizaEstatusMkp"
        RadListDataItem18.Text = "-------"
        RadListDataItem19.Text = "Asignar ==> ALMEX"
        RadListDataItem20.Text = "Asignar ==> VALLEJO"
        RadListDataItem21.Text = "Asignar ==> SEVILLA"
        ActionMerchantCB.Items.Add(RadListDataItem1)
        ActionMerchantCB.Items.Add(RadListDataItem2)
        ActionMerchantCB.Items.Add(RadListDataItem3)
        ActionMerchantCB.Items.Add(RadListDataItem4)
        ActionMerchantCB.Items.Add(RadListDataItem5)
        ActionMerchantCB.Items.Add(RadListDataItem6)
        ActionMerchantCB.Items.Add(RadListDataItem7)
        ActionMerchantCB.Items.Add(RadListDataItem8)
        ActionMerchantCB.Items.Add(RadListDataItem9)
        ActionMerchantCB.Items.Add(RadListDataItem10)
        ActionMerchantCB.Items.Add(RadListDataItem11)
        ActionMerchantCB.Items.Add(RadListDataItem12)
        ActionMerchantCB.Items.Add(RadListDataItem13)
        ActionMerchantCB.Items.Add(RadListDataItem14)
        ActionMerchantCB.Items.Add(RadListDataItem15)
        ActionMerchantCB.Items.Add(RadListDataItem16)
        ActionMerchantCB.Items.Add(RadListDataItem17)
        ActionMerchantCB.Items.Add(RadListDataItem18)
        ActionMerchantCB.Items.Add(RadListDataItem19)
        ActionMerchantCB.Items.Add(RadListDataItem20)
        ActionMerchantCB.Items.Add(RadListDataItem21)
        ActionMerchantCB.Location = New Point(6, 22)
        ActionMerchantCB.Name = "ActionMerchantCB"
        ActionMerchantCB.Size = New Size(146, 24)
        ActionMerchantCB.TabIndex = 4
        ActionMerchantCB.ThemeName = "Fluent"
        ' 
        ' LinkUnselectAll
        ' 
        LinkUnselectAll.AutoSize = True
        LinkUnselectAll.Location = New Point(105, 52)
        LinkUnselectAll.Name = "LinkUnselectAll"
        LinkUnselectAll.Size = New Size(58, 17)
        LinkUnselectAll.TabIndex = 14
        LinkUnselectAll.TabStop = True
        LinkUnselectAll.Text = "Ninguno"
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(158, 22)
        Button2.Name = "Button2"
        Button2.Size = New Size(51, 23)
        Button2.TabIndex = 3
        Button2.Text = "Aplicar"
        Button2.ThemeName = "Fluent"
        ' 
        ' LinkSelectAll
        ' 
        LinkSelectAll.AutoSize = True
        LinkSelectAll.Location = New Point(6, 52)
        LinkSelectAll.Name = "LinkSelectAll"
        LinkSelectAll.Size = New Size(44, 17)
        LinkSelectAll.TabIndex = 13
        LinkSelectAll.TabStop = True
        LinkSelectAll.Text = "Todos"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(RLC_carrier)
        GroupBox3.Controls.Add(LBL_carrier)
        GroupBox3.Controls.Add(cbshippingtype)
        GroupBox3.Controls.Add(RadLabel1)
        GroupBox3.Controls.Add(WarehouseIdCB)
        GroupBox3.Controls.Add(Label10)
        GroupBox3.Controls.Add(chb_FilterByDate)
        GroupBox3.Controls.Add(DateTimePicker2)
        GroupBox3.Controls.Add(Label7)
        GroupBox3.Controls.Add(DateTimePicker1)
        GroupBox3.Controls.Add(ChannelStatusLB)
        GroupBox3.Controls.Add(StatusIdLB)
        GroupBox3.Controls.Add(CustomerIdLB)
        GroupBox3.Controls.Add(isCartCHK)
        GroupBox3.Controls.Add(isKitCHK)
        GroupBox3.Controls.Add(InventoryAllRB)
        GroupBox3.Controls.Add(Inventory0RB)
        GroupBox3.Controls.Add(Inventory1RB)
        GroupBox3.Controls.Add(Label6)
        GroupBox3.Controls.Add(Label4)
        GroupBox3.Controls.Add(LoadFlagLbl)
        GroupBox3.Controls.Add(Label1)
        GroupBox3.Controls.Add(SearchTxt)
        GroupBox3.Controls.Add(Button3)
        GroupBox3.Controls.Add(Label3)
        GroupBox3.Location = New Point(6, 12)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(1010, 118)
        GroupBox3.TabIndex = 11
        GroupBox3.TabStop = False
        GroupBox3.Text = "Busqueda"
        ' 
        ' cbshippingtype
        ' 
        cbshippingtype.Location = New Point(645, 31)
        cbshippingtype.Name = "cbshippingtype"
        cbshippingtype.SelectionMode = SelectionMode.MultiExtended
        cbshippingtype.Size = New Size(104, 69)
        cbshippingtype.TabIndex = 43
        ' 
        ' RadLabel1
        ' 
        RadLabel1.Location = New Point(645, 14)
        RadLabel1.Name = "RadLabel1"
        RadLabel1.Size = New Size(61, 18)
        RadLabel1.TabIndex = 42
        RadLabel1.Text = "Tipo Envio:"
        ' 
        ' WarehouseIdCB
        ' 
        WarehouseIdCB.DropDownAnimationEnabled = True
        WarehouseIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        WarehouseIdCB.Location = New Point(67, 54)
        WarehouseIdCB.Name = "WarehouseIdCB"
        WarehouseIdCB.Size = New Size(120, 24)
        WarehouseIdCB.TabIndex = 35
        WarehouseIdCB.ThemeName = "Fluent"
        ' 
        ' Label10
        ' 
        Label10.Location = New Point(10, 57)
        Label10.Name = "Label10"
        Label10.Size = New Size(52, 18)
        Label10.TabIndex = 34
        Label10.Text = "Almacen:"
        ' 
        ' chb_FilterByDate
        ' 
        chb_FilterByDate.Location = New Point(755, 20)
        chb_FilterByDate.Name = "chb_FilterByDate"
        chb_FilterByDate.Size = New Size(57, 18)
        chb_FilterByDate.TabIndex = 32
        chb_FilterByDate.Text = "Desde:"
        chb_FilterByDate.ThemeName = "Fluent"
        ' 
        ' DateTimePicker2
        ' 
        DateTimePicker2.Format = DateTimePickerFormat.[Short]
        DateTimePicker2.Location = New Point(816, 46)
        DateTimePicker2.Name = "DateTimePicker2"
        DateTimePicker2.Size = New Size(97, 20)
        DateTimePicker2.TabIndex = 31
        DateTimePicker2.Value = New Date(2018, 2, 12, 13, 58, 14, 0)
        ' 
        ' Label7
        ' 
        Label7.Location = New Point(772, 48)
        Label7.Name = "Label7"
        Label7.Size = New Size(37, 18)
        Label7.TabIndex = 30
        Label7.Text = "Hasta:"
        ' 
        ' DateTimePicker1
        ' 
        DateTimePicker1.Format = DateTimePickerFormat.[Short]
        DateTimePicker1.Location = New Point(816, 20)
        DateTimePicker1.Name = "DateTimePicker1"
        DateTimePicker1.Size = New Size(97, 20)
        DateTimePicker1.TabIndex = 28
        DateTimePicker1.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        ' 
        ' ChannelStatusLB
        ' 
        ChannelStatusLB.Location = New Point(533, 31)
        ChannelStatusLB.Name = "ChannelStatusLB"
        ChannelStatusLB.SelectionMode = SelectionMode.MultiExtended
        ChannelStatusLB.Size = New Size(104, 69)
        ChannelStatusLB.TabIndex = 27
        ' 
        ' StatusIdLB
        ' 
        StatusIdLB.Location = New Point(423, 31)
        StatusIdLB.Name = "StatusIdLB"
        StatusIdLB.SelectionMode = SelectionMode.MultiExtended
        StatusIdLB.Size = New Size(104, 69)
        StatusIdLB.TabIndex = 26
        ' 
        ' isCartCHK
        ' 
        isCartCHK.Location = New Point(919, 93)
        isCartCHK.Name = "isCartCHK"
        isCartCHK.Size = New Size(60, 18)
        isCartCHK.TabIndex = 23
        isCartCHK.Text = "Carritos"
        isCartCHK.ThemeName = "Fluent"
        isCartCHK.Visible = False
        ' 
        ' isKitCHK
        ' 
        isKitCHK.Location = New Point(919, 76)
        isKitCHK.Name = "isKitCHK"
        isKitCHK.Size = New Size(39, 18)
        isKitCHK.TabIndex = 22
        isKitCHK.Text = "Kits"
        isKitCHK.ThemeName = "Fluent"
        isKitCHK.Visible = False
        ' 
        ' InventoryAllRB
        ' 
        InventoryAllRB.CheckState = CheckState.Checked
        InventoryAllRB.Location = New Point(759, 76)
        InventoryAllRB.Name = "InventoryAllRB"
        InventoryAllRB.Size = New Size(52, 18)
        InventoryAllRB.TabIndex = 19
        InventoryAllRB.Text = "Todos"
        InventoryAllRB.ThemeName = "Fluent"
        InventoryAllRB.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        InventoryAllRB.Visible = False
        ' 
        ' Inventory0RB
        ' 
        Inventory0RB.Location = New Point(823, 93)
        Inventory0RB.Name = "Inventory0RB"
        Inventory0RB.Size = New Size(90, 18)
        Inventory0RB.TabIndex = 18
        Inventory0RB.Text = "Sin Inventario"
        Inventory0RB.ThemeName = "Fluent"
        Inventory0RB.Visible = False
        ' 
        ' Inventory1RB
        ' 
        Inventory1RB.Location = New Point(823, 76)
        Inventory1RB.Name = "Inventory1RB"
        Inventory1RB.Size = New Size(94, 18)
        Inventory1RB.TabIndex = 17
        Inventory1RB.Text = "Con Inventario"
        Inventory1RB.ThemeName = "Fluent"
        Inventory1RB.Visible = False
        ' 
        ' Label6
        ' 
        Label6.Location = New Point(530, 14)
        Label6.Name = "Label6"
        Label6.Size = New Size(70, 18)
        Label6.TabIndex = 15
        Label6.Text = "Estatus MKP:"
        ' 
        ' Label4
        ' 
        Label4.Location = New Point(420, 14)
        Label4.Name = "Label4"
        Label4.Size = New Size(79, 18)
        Label4.TabIndex = 11
        Label4.Text = "Estatus Merch:"
        ' 
        ' LoadFlagLbl
        ' 
        LoadFlagLbl.Location = New Point(35, 100)
        LoadFlagLbl.Name = "LoadFlagLbl"
        LoadFlagLbl.Size = New Size(12, 18)
        LoadFlagLbl.TabIndex = 10
        LoadFlagLbl.Text = "0"
        LoadFlagLbl.Visible = False
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(18, 31)
        Label1.Name = "Label1"
        Label1.Size = New Size(41, 18)
        Label1.TabIndex = 3
        Label1.Text = "Buscar:"
        Label1.ThemeName = "Fluent"
        ' 
        ' SearchTxt
        ' 
        SearchTxt.Location = New Point(67, 28)
        SearchTxt.Name = "SearchTxt"
        SearchTxt.Size = New Size(120, 24)
        SearchTxt.TabIndex = 4
        SearchTxt.ThemeName = "Fluent"
        ' 
        ' Button3
        ' 
        Button3.Image = My.Resources.Resources.if_Find_132785
        Button3.Location = New Point(919, 18)
        Button3.Name = "Button3"
        Button3.Size = New Size(69, 21)
        Button3.TabIndex = 6
        Button3.Text = "Buscar"
        Button3.TextAlignment = ContentAlignment.MiddleRight
        Button3.ThemeName = "Fluent"
        ' 
        ' Label3
        ' 
        Label3.Location = New Point(200, 13)
        Label3.Name = "Label3"
        Label3.Size = New Size(43, 18)
        Label3.TabIndex = 8
        Label3.Text = "Cliente:"
        ' 
        ' CustomerIdLB
        ' 
        CustomerIdLB.Location = New Point(203, 31)
        CustomerIdLB.Name = "CustomerIdLB"
        CustomerIdLB.SelectionMode = SelectionMode.MultiExtended
        CustomerIdLB.Size = New Size(104, 69)
        CustomerIdLB.TabIndex = 24
        ' 
        ' RLC_carrier
        ' 
        RLC_carrier.Location = New Point(313, 31)
        RLC_carrier.Name = "RLC_carrier"
        RLC_carrier.SelectionMode = SelectionMode.MultiExtended
        RLC_carrier.Size = New Size(104, 69)
        RLC_carrier.TabIndex = 45
        ' 
        ' LBL_carrier
        ' 
        LBL_carrier.Location = New Point(310, 13)
        LBL_carrier.Name = "LBL_carrier"
        LBL_carrier.Size = New Size(62, 18)
        LBL_carrier.TabIndex = 44
        LBL_carrier.Text = "Paqueteria:"
        ' 
        ' WarehouseDeliveryOrderListByWarehouse
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.FromArgb(CByte(252), CByte(209), CByte(22))
        ClientSize = New Size(1266, 422)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Name = "WarehouseDeliveryOrderListByWarehouse"
        RootElement.ApplyShapeToControl = True
        Text = "Salidas por Almacen"
        ThemeName = "Fluent"
        GroupBox2.ResumeLayout(False)
        CType(pgbImpresionGuias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        CType(Button5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ActionMerchantCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Button2, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        CType(cbshippingtype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(WarehouseIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chb_FilterByDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ChannelStatusLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(StatusIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(isCartCHK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(isKitCHK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(InventoryAllRB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Inventory0RB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Inventory1RB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(CustomerIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(RLC_carrier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LBL_carrier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

End Class
