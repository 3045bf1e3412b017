<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductFormfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductFormfrm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New Telerik.WinControls.UI.RadButton()
        Me.TXTProductID = New Telerik.WinControls.UI.RadTextBox()
        Me.TXTProductName = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.RDMarca = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.CheckBox1 = New Telerik.WinControls.UI.RadCheckBox()
        Me.BoxQuantityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label28 = New Telerik.WinControls.UI.RadLabel()
        Me.Label27 = New Telerik.WinControls.UI.RadLabel()
        Me.Label23 = New Telerik.WinControls.UI.RadLabel()
        Me.Label24 = New Telerik.WinControls.UI.RadLabel()
        Me.Label25 = New Telerik.WinControls.UI.RadLabel()
        Me.Label26 = New Telerik.WinControls.UI.RadLabel()
        Me.BoxWidthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.BoxLengthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.BoxHeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.BoxWeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label22 = New Telerik.WinControls.UI.RadLabel()
        Me.Label16 = New Telerik.WinControls.UI.RadLabel()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.AvoidPackingCountChk = New Telerik.WinControls.UI.RadCheckBox()
        Me.cmdAgregarPrecio = New Telerik.WinControls.UI.RadButton()
        Me.PackageQuantityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.CategoryTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.WidthTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.LenghtTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.HeightTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.WeightTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.VWeightTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnUpdProductInfo = New Telerik.WinControls.UI.RadButton()
        Me.KitCHKB = New Telerik.WinControls.UI.RadCheckBox()
        Me.TXTCostTaxInc = New Telerik.WinControls.UI.RadTextBox()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.CBSupplierID = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label19 = New Telerik.WinControls.UI.RadLabel()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.TXTSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.TXTUpc = New Telerik.WinControls.UI.RadTextBox()
        Me.TXTBarCode = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.CHKBActive = New Telerik.WinControls.UI.RadCheckBox()
        Me.TXTPrice = New Telerik.WinControls.UI.RadTextBox()
        Me.CBProductTypeID = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ChkView1 = New Telerik.WinControls.UI.RadCheckBox()
        Me.BtnOnHandUpd = New Telerik.WinControls.UI.RadButton()
        Me.QtyAvailableTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.Label15 = New Telerik.WinControls.UI.RadLabel()
        Me.QtyIncomingTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TXTDateCreated = New Telerik.WinControls.UI.RadTextBox()
        Me.Label18 = New Telerik.WinControls.UI.RadLabel()
        Me.TXTCreatedBy = New Telerik.WinControls.UI.RadTextBox()
        Me.Label17 = New Telerik.WinControls.UI.RadLabel()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.kit_product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cost_tax_inc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.KitSupplierCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LblLoadComplete = New Telerik.WinControls.UI.RadLabel()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTProductID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTProductName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.RDMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BoxQuantityTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BoxWidthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BoxLengthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BoxHeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BoxWeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AvoidPackingCountChk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAgregarPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PackageQuantityTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CategoryTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WidthTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LenghtTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeightTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WeightTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VWeightTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnUpdProductInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KitCHKB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTCostTaxInc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBSupplierID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTSellerSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTUpc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHKBActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBProductTypeID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.ChkView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnOnHandUpd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QtyAvailableTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QtyIncomingTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.TXTDateCreated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTCreatedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KitSupplierCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.LblLoadComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.TXTProductID)
        Me.GroupBox1.Controls.Add(Me.TXTProductName)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(639, 57)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(551, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(36, 26)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Go"
        Me.Button4.ThemeName = "Fluent"
        '
        'TXTProductID
        '
        Me.TXTProductID.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTProductID.Location = New System.Drawing.Point(491, 19)
        Me.TXTProductID.Name = "TXTProductID"
        Me.TXTProductID.Size = New System.Drawing.Size(54, 24)
        Me.TXTProductID.TabIndex = 1
        Me.TXTProductID.Text = "0"
        '
        'TXTProductName
        '
        Me.TXTProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTProductName.Location = New System.Drawing.Point(12, 19)
        Me.TXTProductName.Name = "TXTProductName"
        Me.TXTProductName.Size = New System.Drawing.Size(473, 24)
        Me.TXTProductName.TabIndex = 0
        Me.TXTProductName.Text = "Escriba aqui el nombre del producto"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TabControl1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(639, 373)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 20)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(633, 350)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.RDMarca)
        Me.TabPage1.Controls.Add(Me.RadLabel1)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.BoxQuantityTxt)
        Me.TabPage1.Controls.Add(Me.Label28)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.BoxWidthTxt)
        Me.TabPage1.Controls.Add(Me.BoxLengthTxt)
        Me.TabPage1.Controls.Add(Me.BoxHeightTxt)
        Me.TabPage1.Controls.Add(Me.BoxWeightTxt)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.AvoidPackingCountChk)
        Me.TabPage1.Controls.Add(Me.cmdAgregarPrecio)
        Me.TabPage1.Controls.Add(Me.PackageQuantityTxt)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.CategoryTxt)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.WidthTXT)
        Me.TabPage1.Controls.Add(Me.LenghtTXT)
        Me.TabPage1.Controls.Add(Me.HeightTXT)
        Me.TabPage1.Controls.Add(Me.WeightTXT)
        Me.TabPage1.Controls.Add(Me.VWeightTXT)
        Me.TabPage1.Controls.Add(Me.BtnUpdProductInfo)
        Me.TabPage1.Controls.Add(Me.KitCHKB)
        Me.TabPage1.Controls.Add(Me.TXTCostTaxInc)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.CBSupplierID)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.TXTSellerSku)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.TXTUpc)
        Me.TabPage1.Controls.Add(Me.TXTBarCode)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.CHKBActive)
        Me.TabPage1.Controls.Add(Me.TXTPrice)
        Me.TabPage1.Controls.Add(Me.CBProductTypeID)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(625, 324)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Informacion"
        '
        'RDMarca
        '
        Me.RDMarca.DropDownAnimationEnabled = True
        Me.RDMarca.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.RDMarca.Location = New System.Drawing.Point(94, 232)
        Me.RDMarca.Name = "RDMarca"
        Me.RDMarca.Size = New System.Drawing.Size(121, 24)
        Me.RDMarca.TabIndex = 67
        Me.RDMarca.ThemeName = "Fluent"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(50, 234)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(39, 18)
        Me.RadLabel1.TabIndex = 66
        Me.RadLabel1.Text = "Marca:"
        Me.RadLabel1.ThemeName = "Fluent"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(482, 277)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(107, 18)
        Me.CheckBox1.TabIndex = 65
        Me.CheckBox1.Text = "ProductoAmorfo"
        Me.CheckBox1.ThemeName = "Fluent"
        '
        'BoxQuantityTxt
        '
        Me.BoxQuantityTxt.Location = New System.Drawing.Point(310, 144)
        Me.BoxQuantityTxt.Name = "BoxQuantityTxt"
        Me.BoxQuantityTxt.Size = New System.Drawing.Size(63, 24)
        Me.BoxQuantityTxt.TabIndex = 64
        Me.BoxQuantityTxt.ThemeName = "Fluent"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(237, 147)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(66, 18)
        Me.Label28.TabIndex = 63
        Me.Label28.Text = "PiezasxCaja:"
        Me.Label28.ThemeName = "Fluent"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(454, 178)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(50, 22)
        Me.Label27.TabIndex = 62
        Me.Label27.Text = "Flags"
        Me.Label27.ThemeName = "Fluent"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(267, 121)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 18)
        Me.Label23.TabIndex = 61
        Me.Label23.Text = "Ancho:"
        Me.Label23.ThemeName = "Fluent"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(267, 95)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(37, 18)
        Me.Label24.TabIndex = 60
        Me.Label24.Text = "Largo:"
        Me.Label24.ThemeName = "Fluent"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(276, 69)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(29, 18)
        Me.Label25.TabIndex = 59
        Me.Label25.Text = "Alto:"
        Me.Label25.ThemeName = "Fluent"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(270, 43)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 18)
        Me.Label26.TabIndex = 58
        Me.Label26.Text = "Peso:"
        Me.Label26.ThemeName = "Fluent"
        '
        'BoxWidthTxt
        '
        Me.BoxWidthTxt.Location = New System.Drawing.Point(310, 118)
        Me.BoxWidthTxt.Name = "BoxWidthTxt"
        Me.BoxWidthTxt.Size = New System.Drawing.Size(63, 24)
        Me.BoxWidthTxt.TabIndex = 10
        Me.BoxWidthTxt.ThemeName = "Fluent"
        '
        'BoxLengthTxt
        '
        Me.BoxLengthTxt.Location = New System.Drawing.Point(310, 92)
        Me.BoxLengthTxt.Name = "BoxLengthTxt"
        Me.BoxLengthTxt.Size = New System.Drawing.Size(63, 24)
        Me.BoxLengthTxt.TabIndex = 9
        Me.BoxLengthTxt.ThemeName = "Fluent"
        '
        'BoxHeightTxt
        '
        Me.BoxHeightTxt.Location = New System.Drawing.Point(310, 66)
        Me.BoxHeightTxt.Name = "BoxHeightTxt"
        Me.BoxHeightTxt.Size = New System.Drawing.Size(63, 24)
        Me.BoxHeightTxt.TabIndex = 8
        Me.BoxHeightTxt.ThemeName = "Fluent"
        '
        'BoxWeightTxt
        '
        Me.BoxWeightTxt.Location = New System.Drawing.Point(310, 40)
        Me.BoxWeightTxt.Name = "BoxWeightTxt"
        Me.BoxWeightTxt.Size = New System.Drawing.Size(63, 24)
        Me.BoxWeightTxt.TabIndex = 7
        Me.BoxWeightTxt.ThemeName = "Fluent"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(250, 13)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(147, 22)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "Dimensiones Caja"
        Me.Label22.ThemeName = "Fluent"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(454, 13)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(145, 22)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "Dimensiones Item"
        Me.Label16.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(13, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 22)
        Me.Label7.TabIndex = 51
        Me.Label7.Text = "Informacion"
        Me.Label7.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(250, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 22)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Pricing"
        Me.Label6.ThemeName = "Fluent"
        '
        'AvoidPackingCountChk
        '
        Me.AvoidPackingCountChk.Location = New System.Drawing.Point(482, 209)
        Me.AvoidPackingCountChk.Name = "AvoidPackingCountChk"
        Me.AvoidPackingCountChk.Size = New System.Drawing.Size(94, 18)
        Me.AvoidPackingCountChk.TabIndex = 19
        Me.AvoidPackingCountChk.Text = "Evitar Escaneo"
        Me.AvoidPackingCountChk.ThemeName = "Fluent"
        Me.ToolTip1.SetToolTip(Me.AvoidPackingCountChk, "Evita que la cantidad del producto (si es kit) sea escaneado en el modulo de empaq" & _
                "ue")
        '
        'cmdAgregarPrecio
        '
        Me.cmdAgregarPrecio.Image = My.Resources.Resources.plus_16px
        Me.cmdAgregarPrecio.Location = New System.Drawing.Point(410, 208)
        Me.cmdAgregarPrecio.Name = "cmdAgregarPrecio"
        Me.cmdAgregarPrecio.Size = New System.Drawing.Size(28, 23)
        Me.cmdAgregarPrecio.TabIndex = 13
        Me.cmdAgregarPrecio.ThemeName = "Fluent"
        '
        'PackageQuantityTxt
        '
        Me.PackageQuantityTxt.Location = New System.Drawing.Point(94, 203)
        Me.PackageQuantityTxt.Name = "PackageQuantityTxt"
        Me.PackageQuantityTxt.Size = New System.Drawing.Size(51, 24)
        Me.PackageQuantityTxt.TabIndex = 6
        Me.PackageQuantityTxt.ThemeName = "Fluent"
        Me.ToolTip1.SetToolTip(Me.PackageQuantityTxt, "Cantidad maxima para envio, si sobrepasa esta cantidad se requiere multiguia")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 206)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 18)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "CantxEmpaque:"
        Me.Label3.ThemeName = "Fluent"
        '
        'CategoryTxt
        '
        Me.CategoryTxt.Location = New System.Drawing.Point(94, 71)
        Me.CategoryTxt.Name = "CategoryTxt"
        Me.CategoryTxt.Size = New System.Drawing.Size(121, 24)
        Me.CategoryTxt.TabIndex = 1
        Me.CategoryTxt.ThemeName = "Fluent"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(474, 152)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 18)
        Me.Label13.TabIndex = 45
        Me.Label13.Text = "Ancho:"
        Me.Label13.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(474, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 18)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Largo:"
        Me.Label12.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(483, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 18)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "Alto:"
        Me.Label11.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(477, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 18)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "Peso:"
        Me.Label10.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(464, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 18)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Peso V.:"
        Me.Label9.ThemeName = "Fluent"
        '
        'WidthTXT
        '
        Me.WidthTXT.Location = New System.Drawing.Point(517, 149)
        Me.WidthTXT.Name = "WidthTXT"
        Me.WidthTXT.Size = New System.Drawing.Size(63, 24)
        Me.WidthTXT.TabIndex = 18
        Me.WidthTXT.ThemeName = "Fluent"
        '
        'LenghtTXT
        '
        Me.LenghtTXT.Location = New System.Drawing.Point(517, 123)
        Me.LenghtTXT.Name = "LenghtTXT"
        Me.LenghtTXT.Size = New System.Drawing.Size(63, 24)
        Me.LenghtTXT.TabIndex = 17
        Me.LenghtTXT.ThemeName = "Fluent"
        '
        'HeightTXT
        '
        Me.HeightTXT.Location = New System.Drawing.Point(517, 97)
        Me.HeightTXT.Name = "HeightTXT"
        Me.HeightTXT.Size = New System.Drawing.Size(63, 24)
        Me.HeightTXT.TabIndex = 16
        Me.HeightTXT.ThemeName = "Fluent"
        '
        'WeightTXT
        '
        Me.WeightTXT.Location = New System.Drawing.Point(517, 71)
        Me.WeightTXT.Name = "WeightTXT"
        Me.WeightTXT.Size = New System.Drawing.Size(63, 24)
        Me.WeightTXT.TabIndex = 15
        Me.WeightTXT.ThemeName = "Fluent"
        '
        'VWeightTXT
        '
        Me.VWeightTXT.Location = New System.Drawing.Point(517, 45)
        Me.VWeightTXT.Name = "VWeightTXT"
        Me.VWeightTXT.Size = New System.Drawing.Size(63, 24)
        Me.VWeightTXT.TabIndex = 14
        Me.VWeightTXT.ThemeName = "Fluent"
        '
        'BtnUpdProductInfo
        '
        Me.BtnUpdProductInfo.Location = New System.Drawing.Point(532, 299)
        Me.BtnUpdProductInfo.Name = "BtnUpdProductInfo"
        Me.BtnUpdProductInfo.Size = New System.Drawing.Size(75, 23)
        Me.BtnUpdProductInfo.TabIndex = 22
        Me.BtnUpdProductInfo.Text = "Guardar"
        Me.BtnUpdProductInfo.ThemeName = "Fluent"
        '
        'KitCHKB
        '
        Me.KitCHKB.Location = New System.Drawing.Point(482, 232)
        Me.KitCHKB.Name = "KitCHKB"
        Me.KitCHKB.Size = New System.Drawing.Size(50, 18)
        Me.KitCHKB.TabIndex = 21
        Me.KitCHKB.Text = "Es Kit"
        Me.KitCHKB.ThemeName = "Fluent"
        Me.ToolTip1.SetToolTip(Me.KitCHKB, "Este producto es un kit")
        '
        'TXTCostTaxInc
        '
        Me.TXTCostTaxInc.Location = New System.Drawing.Point(308, 210)
        Me.TXTCostTaxInc.Name = "TXTCostTaxInc"
        Me.TXTCostTaxInc.ReadOnly = True
        Me.TXTCostTaxInc.Size = New System.Drawing.Size(96, 24)
        Me.TXTCostTaxInc.TabIndex = 11
        Me.TXTCostTaxInc.ThemeName = "Fluent"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(231, 213)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 18)
        Me.Label21.TabIndex = 19
        Me.Label21.Text = "Costo(c/IVA):"
        Me.Label21.ThemeName = "Fluent"
        '
        'CBSupplierID
        '
        Me.CBSupplierID.DropDownAnimationEnabled = True
        Me.CBSupplierID.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBSupplierID.Location = New System.Drawing.Point(94, 98)
        Me.CBSupplierID.Name = "CBSupplierID"
        Me.CBSupplierID.Size = New System.Drawing.Size(121, 24)
        Me.CBSupplierID.TabIndex = 2
        Me.CBSupplierID.ThemeName = "Fluent"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(29, 101)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(60, 18)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "Proveedor:"
        Me.Label19.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(33, 74)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(57, 18)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Categoria:"
        Me.Label14.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(22, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 18)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Seller Sku*:"
        Me.Label8.ThemeName = "Fluent"
        '
        'TXTSellerSku
        '
        Me.TXTSellerSku.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXTSellerSku.Location = New System.Drawing.Point(94, 125)
        Me.TXTSellerSku.Name = "TXTSellerSku"
        Me.TXTSellerSku.Size = New System.Drawing.Size(121, 24)
        Me.TXTSellerSku.TabIndex = 3
        Me.TXTSellerSku.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "UPC/EAN:"
        Me.Label5.ThemeName = "Fluent"
        '
        'TXTUpc
        '
        Me.TXTUpc.Location = New System.Drawing.Point(94, 177)
        Me.TXTUpc.Name = "TXTUpc"
        Me.TXTUpc.Size = New System.Drawing.Size(121, 24)
        Me.TXTUpc.TabIndex = 5
        Me.TXTUpc.ThemeName = "Fluent"
        '
        'TXTBarCode
        '
        Me.TXTBarCode.Location = New System.Drawing.Point(94, 151)
        Me.TXTBarCode.Name = "TXTBarCode"
        Me.TXTBarCode.Size = New System.Drawing.Size(121, 24)
        Me.TXTBarCode.TabIndex = 4
        Me.TXTBarCode.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(14, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Codigo barra:"
        Me.Label4.ThemeName = "Fluent"
        '
        'CHKBActive
        '
        Me.CHKBActive.Location = New System.Drawing.Point(482, 255)
        Me.CHKBActive.Name = "CHKBActive"
        Me.CHKBActive.Size = New System.Drawing.Size(54, 18)
        Me.CHKBActive.TabIndex = 20
        Me.CHKBActive.Text = "Activo"
        Me.CHKBActive.ThemeName = "Fluent"
        '
        'TXTPrice
        '
        Me.TXTPrice.Location = New System.Drawing.Point(308, 236)
        Me.TXTPrice.Name = "TXTPrice"
        Me.TXTPrice.Size = New System.Drawing.Size(96, 24)
        Me.TXTPrice.TabIndex = 12
        Me.TXTPrice.ThemeName = "Fluent"
        '
        'CBProductTypeID
        '
        Me.CBProductTypeID.DropDownAnimationEnabled = True
        Me.CBProductTypeID.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBProductTypeID.Location = New System.Drawing.Point(94, 44)
        Me.CBProductTypeID.Name = "CBProductTypeID"
        Me.CBProductTypeID.Size = New System.Drawing.Size(121, 24)
        Me.CBProductTypeID.TabIndex = 0
        Me.CBProductTypeID.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(231, 239)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Precio Venta:"
        Me.Label2.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tipo Producto:"
        Me.Label1.ThemeName = "Fluent"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(625, 324)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Inventario"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 68)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(619, 253)
        Me.Panel1.TabIndex = 7
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(619, 253)
        Me.DataGridView1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.Panel2.Controls.Add(Me.ChkView1)
        Me.Panel2.Controls.Add(Me.BtnOnHandUpd)
        Me.Panel2.Controls.Add(Me.QtyAvailableTXT)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.QtyIncomingTXT)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(619, 65)
        Me.Panel2.TabIndex = 8
        '
        'ChkView1
        '
        Me.ChkView1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkView1.Location = New System.Drawing.Point(148, 36)
        Me.ChkView1.Name = "ChkView1"
        Me.ChkView1.Size = New System.Drawing.Size(157, 18)
        Me.ChkView1.TabIndex = 7
        Me.ChkView1.Text = "Ocultar Ubicaciones Vacias"
        Me.ChkView1.ThemeName = "Fluent"
        Me.ChkView1.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'BtnOnHandUpd
        '
        Me.BtnOnHandUpd.Location = New System.Drawing.Point(148, 6)
        Me.BtnOnHandUpd.Name = "BtnOnHandUpd"
        Me.BtnOnHandUpd.Size = New System.Drawing.Size(38, 20)
        Me.BtnOnHandUpd.TabIndex = 3
        Me.BtnOnHandUpd.Text = "UPD"
        Me.BtnOnHandUpd.ThemeName = "Fluent"
        '
        'QtyAvailableTXT
        '
        Me.QtyAvailableTXT.Location = New System.Drawing.Point(91, 6)
        Me.QtyAvailableTXT.Name = "QtyAvailableTXT"
        Me.QtyAvailableTXT.ReadOnly = True
        Me.QtyAvailableTXT.Size = New System.Drawing.Size(50, 24)
        Me.QtyAvailableTXT.TabIndex = 2
        Me.QtyAvailableTXT.ThemeName = "Fluent"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(6, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 18)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "Inv. Disponible:"
        Me.Label20.ThemeName = "Fluent"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(32, 36)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 18)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Inv. Hold:"
        Me.Label15.ThemeName = "Fluent"
        '
        'QtyIncomingTXT
        '
        Me.QtyIncomingTXT.Location = New System.Drawing.Point(91, 33)
        Me.QtyIncomingTXT.Name = "QtyIncomingTXT"
        Me.QtyIncomingTXT.ReadOnly = True
        Me.QtyIncomingTXT.Size = New System.Drawing.Size(50, 24)
        Me.QtyIncomingTXT.TabIndex = 1
        Me.QtyIncomingTXT.ThemeName = "Fluent"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.TXTDateCreated)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.TXTCreatedBy)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(625, 324)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Log"
        '
        'TXTDateCreated
        '
        Me.TXTDateCreated.Location = New System.Drawing.Point(104, 41)
        Me.TXTDateCreated.Name = "TXTDateCreated"
        Me.TXTDateCreated.ReadOnly = True
        Me.TXTDateCreated.Size = New System.Drawing.Size(100, 24)
        Me.TXTDateCreated.TabIndex = 3
        Me.TXTDateCreated.ThemeName = "Fluent"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(13, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 18)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Fecha Creacion:"
        '
        'TXTCreatedBy
        '
        Me.TXTCreatedBy.Location = New System.Drawing.Point(104, 15)
        Me.TXTCreatedBy.Name = "TXTCreatedBy"
        Me.TXTCreatedBy.ReadOnly = True
        Me.TXTCreatedBy.Size = New System.Drawing.Size(100, 24)
        Me.TXTCreatedBy.TabIndex = 1
        Me.TXTCreatedBy.ThemeName = "Fluent"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(36, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 18)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Creado por:"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox6)
        Me.TabPage6.Controls.Add(Me.GroupBox7)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(625, 324)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Kits"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.DataGridView3)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Location = New System.Drawing.Point(3, 63)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(619, 258)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Items: 0"
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.kit_product_id, Me.kit_seller_sku, Me.kit_product_name, Me.kit_quantity, Me.kit_id, Me.cost_tax_inc})
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(613, 235)
        Me.DataGridView3.TabIndex = 0
        '
        'kit_product_id
        '
        Me.kit_product_id.HeaderText = "Sku"
        Me.kit_product_id.Name = "kit_product_id"
        Me.kit_product_id.ReadOnly = True
        '
        'kit_seller_sku
        '
        Me.kit_seller_sku.HeaderText = "SellerSku"
        Me.kit_seller_sku.Name = "kit_seller_sku"
        Me.kit_seller_sku.ReadOnly = True
        '
        'kit_product_name
        '
        Me.kit_product_name.HeaderText = "Item"
        Me.kit_product_name.Name = "kit_product_name"
        Me.kit_product_name.ReadOnly = True
        '
        'kit_quantity
        '
        Me.kit_quantity.HeaderText = "Cantidad"
        Me.kit_quantity.Name = "kit_quantity"
        '
        'kit_id
        '
        Me.kit_id.HeaderText = "kit_id"
        Me.kit_id.Name = "kit_id"
        Me.kit_id.ReadOnly = True
        Me.kit_id.Visible = False
        '
        'cost_tax_inc
        '
        Me.cost_tax_inc.HeaderText = "Costo(c/IVA)"
        Me.cost_tax_inc.Name = "cost_tax_inc"
        Me.cost_tax_inc.ReadOnly = True
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.TxtSearchSellerSku)
        Me.GroupBox7.Controls.Add(Me.KitSupplierCB)
        Me.GroupBox7.Controls.Add(Me.Button5)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox7.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(619, 60)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(156, 22)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(256, 20)
        Me.TxtSearchSellerSku.TabIndex = 2
        '
        'KitSupplierCB
        '
        Me.KitSupplierCB.DropDownAnimationEnabled = True
        Me.KitSupplierCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.KitSupplierCB.Location = New System.Drawing.Point(6, 21)
        Me.KitSupplierCB.Name = "KitSupplierCB"
        Me.KitSupplierCB.Size = New System.Drawing.Size(121, 20)
        Me.KitSupplierCB.TabIndex = 1
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(492, 22)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 23)
        Me.Button5.TabIndex = 0
        Me.Button5.Text = "Guardar Kit"
        Me.Button5.ThemeName = "Fluent"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Controls.Add(Me.GroupBox4)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(625, 324)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Publicaciones"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.DataGridView2)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(0, 60)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(625, 264)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Publicaciones: 0"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(619, 241)
        Me.DataGridView2.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.Button3)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(625, 60)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(6, 19)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Nueva Publicacion"
        Me.Button3.ThemeName = "Fluent"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LblLoadComplete)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 430)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(639, 45)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'LblLoadComplete
        '
        Me.LblLoadComplete.Location = New System.Drawing.Point(98, 21)
        Me.LblLoadComplete.Name = "LblLoadComplete"
        Me.LblLoadComplete.Size = New System.Drawing.Size(12, 18)
        Me.LblLoadComplete.TabIndex = 2
        Me.LblLoadComplete.Text = "0"
        Me.LblLoadComplete.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 16)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Cerrar"
        Me.Button2.ThemeName = "Fluent"
        '
        'ProductFormfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(639, 475)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProductFormfrm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Producto"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTProductID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTProductName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.RDMarca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BoxQuantityTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BoxWidthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BoxLengthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BoxHeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BoxWeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AvoidPackingCountChk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAgregarPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PackageQuantityTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CategoryTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WidthTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LenghtTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeightTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WeightTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VWeightTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnUpdProductInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KitCHKB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTCostTaxInc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBSupplierID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTSellerSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTUpc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHKBActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBProductTypeID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.ChkView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnOnHandUpd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QtyAvailableTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QtyIncomingTXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.TXTDateCreated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTCreatedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KitSupplierCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.LblLoadComplete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TXTProductName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TXTPrice As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents CBProductTypeID As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents CHKBActive As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTUpc As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TXTBarCode As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnUpdProductInfo As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnOnHandUpd As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button4 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TXTProductID As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TXTDateCreated As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label18 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTCreatedBy As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label17 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CBSupplierID As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label19 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents QtyAvailableTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents QtyIncomingTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label15 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TXTCostTaxInc As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label21 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents KitCHKB As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents KitSupplierCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents LblLoadComplete As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WidthTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LenghtTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents HeightTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents WeightTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents VWeightTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents kit_product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_seller_sku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_product_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_quantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cost_tax_inc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CategoryTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ChkView1 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents PackageQuantityTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cmdAgregarPrecio As Telerik.WinControls.UI.RadButton
    Friend WithEvents AvoidPackingCountChk As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label22 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label16 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label27 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label23 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label24 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label25 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label26 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BoxWidthTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BoxLengthTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BoxHeightTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BoxWeightTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BoxQuantityTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label28 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CheckBox1 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RDMarca As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
End Class
