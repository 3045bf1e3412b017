<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurchaseOrderForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseOrderForm))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.PurchaseOrderHeaderStatusIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.TotalCostTaxIncLBL = New Telerik.WinControls.UI.RadLabel()
        Me.LoadCompleteLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.combination = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.unit_cost_tax_exc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.unit_cost_tax_inc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.discount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_cost_tax_inc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.order_reference = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.purchase_type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.purchase_order_detail_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity_rec = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.purchase_order_line_status_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtSearchSku = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.Label23 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchProductName = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabInfo = New System.Windows.Forms.TabPage()
        Me.Button4 = New Telerik.WinControls.UI.RadButton()
        Me.PaymentFormCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.ExtendedCostTaxIncTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.CompanyIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusNameTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.Label19 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label18 = New Telerik.WinControls.UI.RadLabel()
        Me.DateCreatedTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.PurchaseOrderIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label15 = New Telerik.WinControls.UI.RadLabel()
        Me.PurchaseOrderTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.TabAppointment = New System.Windows.Forms.TabPage()
        Me.AppointmentContactTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.HourAppointment = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.DateAppointment = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox4.SuspendLayout()
        CType(Me.PurchaseOrderHeaderStatusIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalCostTaxIncLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadCompleteLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.TxtSearchSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearchProductName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabInfo.SuspendLayout()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentFormCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtendedCostTaxIncTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CompanyIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusNameTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateCreatedTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PurchaseOrderIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PurchaseOrderTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabAppointment.SuspendLayout()
        CType(Me.AppointmentContactTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.PurchaseOrderHeaderStatusIdLbl)
        Me.GroupBox4.Controls.Add(Me.SourceLBL)
        Me.GroupBox4.Controls.Add(Me.TotalCostTaxIncLBL)
        Me.GroupBox4.Controls.Add(Me.LoadCompleteLBL)
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox4.Location = New System.Drawing.Point(0, 450)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox4.Size = New System.Drawing.Size(977, 38)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        '
        'PurchaseOrderHeaderStatusIdLbl
        '
        Me.PurchaseOrderHeaderStatusIdLbl.Location = New System.Drawing.Point(234, 14)
        Me.PurchaseOrderHeaderStatusIdLbl.Name = "PurchaseOrderHeaderStatusIdLbl"
        Me.PurchaseOrderHeaderStatusIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.PurchaseOrderHeaderStatusIdLbl.TabIndex = 27
        Me.PurchaseOrderHeaderStatusIdLbl.Text = "0"
        Me.PurchaseOrderHeaderStatusIdLbl.ThemeName = "Fluent"
        Me.PurchaseOrderHeaderStatusIdLbl.Visible = False
        '
        'SourceLBL
        '
        Me.SourceLBL.Location = New System.Drawing.Point(168, 14)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Size = New System.Drawing.Size(12, 18)
        Me.SourceLBL.TabIndex = 26
        Me.SourceLBL.Text = "1"
        Me.SourceLBL.ThemeName = "Fluent"
        Me.SourceLBL.Visible = False
        '
        'TotalCostTaxIncLBL
        '
        Me.TotalCostTaxIncLBL.Location = New System.Drawing.Point(149, 14)
        Me.TotalCostTaxIncLBL.Name = "TotalCostTaxIncLBL"
        Me.TotalCostTaxIncLBL.Size = New System.Drawing.Size(12, 18)
        Me.TotalCostTaxIncLBL.TabIndex = 25
        Me.TotalCostTaxIncLBL.Text = "0"
        Me.TotalCostTaxIncLBL.ThemeName = "Fluent"
        Me.TotalCostTaxIncLBL.Visible = False
        '
        'LoadCompleteLBL
        '
        Me.LoadCompleteLBL.Location = New System.Drawing.Point(130, 14)
        Me.LoadCompleteLBL.Name = "LoadCompleteLBL"
        Me.LoadCompleteLBL.Size = New System.Drawing.Size(12, 18)
        Me.LoadCompleteLBL.TabIndex = 24
        Me.LoadCompleteLBL.Text = "0"
        Me.LoadCompleteLBL.ThemeName = "Fluent"
        Me.LoadCompleteLBL.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(22, 9)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Cancelar"
        Me.Button2.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(664, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Guardar"
        Me.Button1.ThemeName = "Fluent"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 197)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Size = New System.Drawing.Size(977, 253)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "0 Items"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.product_id, Me.seller_sku, Me.product_name, Me.combination, Me.quantity, Me.unit_cost_tax_exc, Me.unit_cost_tax_inc, Me.discount, Me.total_cost_tax_inc, Me.order_reference, Me.purchase_type, Me.purchase_order_detail_id, Me.quantity_rec, Me.purchase_order_line_status_id})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(1, 18)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(975, 234)
        Me.DataGridView1.TabIndex = 0
        '
        'product_id
        '
        Me.product_id.HeaderText = "SKU"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        '
        'product_name
        '
        Me.product_name.HeaderText = "Item"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        '
        'combination
        '
        Me.combination.HeaderText = "Combinacion"
        Me.combination.Name = "combination"
        '
        'quantity
        '
        Me.quantity.HeaderText = "Cant"
        Me.quantity.Name = "quantity"
        '
        'unit_cost_tax_exc
        '
        Me.unit_cost_tax_exc.HeaderText = "CostoU.(s/IVA)"
        Me.unit_cost_tax_exc.Name = "unit_cost_tax_exc"
        '
        'unit_cost_tax_inc
        '
        Me.unit_cost_tax_inc.HeaderText = "CostoU.(c/IVA)"
        Me.unit_cost_tax_inc.Name = "unit_cost_tax_inc"
        '
        'discount
        '
        Me.discount.HeaderText = "Descuento"
        Me.discount.Name = "discount"
        '
        'total_cost_tax_inc
        '
        Me.total_cost_tax_inc.HeaderText = "Total(c/IVA)"
        Me.total_cost_tax_inc.Name = "total_cost_tax_inc"
        Me.total_cost_tax_inc.ReadOnly = True
        '
        'order_reference
        '
        Me.order_reference.HeaderText = "Referencia"
        Me.order_reference.Name = "order_reference"
        '
        'purchase_type
        '
        Me.purchase_type.HeaderText = "Estatus"
        Me.purchase_type.Name = "purchase_type"
        Me.purchase_type.ReadOnly = True
        '
        'purchase_order_detail_id
        '
        Me.purchase_order_detail_id.HeaderText = "LineaID"
        Me.purchase_order_detail_id.Name = "purchase_order_detail_id"
        Me.purchase_order_detail_id.ReadOnly = True
        Me.purchase_order_detail_id.Visible = False
        '
        'quantity_rec
        '
        Me.quantity_rec.HeaderText = "CantRec"
        Me.quantity_rec.Name = "quantity_rec"
        Me.quantity_rec.ReadOnly = True
        '
        'purchase_order_line_status_id
        '
        Me.purchase_order_line_status_id.HeaderText = "purchase_order_line_status_id"
        Me.purchase_order_line_status_id.Name = "purchase_order_line_status_id"
        Me.purchase_order_line_status_id.ReadOnly = True
        Me.purchase_order_line_status_id.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtSearchSku)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TxtSearchSellerSku)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.TxtSearchProductName)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 154)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox2.Size = New System.Drawing.Size(977, 43)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'TxtSearchSku
        '
        Me.TxtSearchSku.Location = New System.Drawing.Point(625, 15)
        Me.TxtSearchSku.Name = "TxtSearchSku"
        Me.TxtSearchSku.Size = New System.Drawing.Size(198, 24)
        Me.TxtSearchSku.TabIndex = 6
        Me.TxtSearchSku.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(590, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 18)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Sku:"
        Me.Label5.ThemeName = "Fluent"
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(398, 15)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(184, 24)
        Me.TxtSearchSellerSku.TabIndex = 4
        Me.TxtSearchSellerSku.ThemeName = "Fluent"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(337, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 18)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "SellerSku:"
        Me.Label23.ThemeName = "Fluent"
        '
        'TxtSearchProductName
        '
        Me.TxtSearchProductName.Location = New System.Drawing.Point(77, 15)
        Me.TxtSearchProductName.Name = "TxtSearchProductName"
        Me.TxtSearchProductName.Size = New System.Drawing.Size(254, 24)
        Me.TxtSearchProductName.TabIndex = 1
        Me.TxtSearchProductName.ThemeName = "Fluent"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 18)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Producto:"
        '
        'SupplierIdCB
        '
        Me.SupplierIdCB.DropDownAnimationEnabled = True
        Me.SupplierIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.SupplierIdCB.Location = New System.Drawing.Point(72, 68)
        Me.SupplierIdCB.Name = "SupplierIdCB"
        Me.SupplierIdCB.Size = New System.Drawing.Size(121, 24)
        Me.SupplierIdCB.TabIndex = 0
        Me.SupplierIdCB.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(7, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 18)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Proveedor:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Size = New System.Drawing.Size(977, 154)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabInfo)
        Me.TabControl1.Controls.Add(Me.TabAppointment)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(1, 18)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(975, 135)
        Me.TabControl1.TabIndex = 0
        '
        'TabInfo
        '
        Me.TabInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabInfo.Controls.Add(Me.Button4)
        Me.TabInfo.Controls.Add(Me.PaymentFormCB)
        Me.TabInfo.Controls.Add(Me.Label1)
        Me.TabInfo.Controls.Add(Me.ExtendedCostTaxIncTXT)
        Me.TabInfo.Controls.Add(Me.Label14)
        Me.TabInfo.Controls.Add(Me.CompanyIdCB)
        Me.TabInfo.Controls.Add(Me.Label10)
        Me.TabInfo.Controls.Add(Me.SupplierIdCB)
        Me.TabInfo.Controls.Add(Me.Label12)
        Me.TabInfo.Controls.Add(Me.StatusNameTXT)
        Me.TabInfo.Controls.Add(Me.Label20)
        Me.TabInfo.Controls.Add(Me.CommentsTXT)
        Me.TabInfo.Controls.Add(Me.Label21)
        Me.TabInfo.Controls.Add(Me.Label19)
        Me.TabInfo.Controls.Add(Me.ReferenceTXT)
        Me.TabInfo.Controls.Add(Me.Label18)
        Me.TabInfo.Controls.Add(Me.DateCreatedTXT)
        Me.TabInfo.Controls.Add(Me.PurchaseOrderIdTXT)
        Me.TabInfo.Controls.Add(Me.Label15)
        Me.TabInfo.Controls.Add(Me.PurchaseOrderTypeCB)
        Me.TabInfo.Controls.Add(Me.Label11)
        Me.TabInfo.Location = New System.Drawing.Point(4, 22)
        Me.TabInfo.Margin = New System.Windows.Forms.Padding(1)
        Me.TabInfo.Name = "TabInfo"
        Me.TabInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInfo.Size = New System.Drawing.Size(967, 109)
        Me.TabInfo.TabIndex = 0
        Me.TabInfo.Text = "Info PO"
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.printer
        Me.Button4.Location = New System.Drawing.Point(743, 8)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(29, 29)
        Me.Button4.TabIndex = 27
        Me.Button4.ThemeName = "Fluent"
        Me.ToolTip1.SetToolTip(Me.Button4, "Imprimir Orden de Compra")
        '
        'PaymentFormCB
        '
        Me.PaymentFormCB.DropDownAnimationEnabled = True
        Me.PaymentFormCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "Contado"
        RadListDataItem2.Text = "Credito 30"
        RadListDataItem3.Text = "Credito 60"
        Me.PaymentFormCB.Items.Add(RadListDataItem1)
        Me.PaymentFormCB.Items.Add(RadListDataItem2)
        Me.PaymentFormCB.Items.Add(RadListDataItem3)
        Me.PaymentFormCB.Location = New System.Drawing.Point(314, 87)
        Me.PaymentFormCB.Name = "PaymentFormCB"
        Me.PaymentFormCB.Size = New System.Drawing.Size(121, 24)
        Me.PaymentFormCB.TabIndex = 26
        Me.PaymentFormCB.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(226, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 18)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Forma de Pago:"
        Me.Label1.ThemeName = "Fluent"
        '
        'ExtendedCostTaxIncTXT
        '
        Me.ExtendedCostTaxIncTXT.Location = New System.Drawing.Point(583, 88)
        Me.ExtendedCostTaxIncTXT.Name = "ExtendedCostTaxIncTXT"
        Me.ExtendedCostTaxIncTXT.ReadOnly = True
        Me.ExtendedCostTaxIncTXT.Size = New System.Drawing.Size(121, 24)
        Me.ExtendedCostTaxIncTXT.TabIndex = 13
        Me.ExtendedCostTaxIncTXT.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(543, 91)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 18)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Total:"
        Me.Label14.ThemeName = "Fluent"
        '
        'CompanyIdCB
        '
        Me.CompanyIdCB.DropDownAnimationEnabled = True
        Me.CompanyIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CompanyIdCB.Location = New System.Drawing.Point(72, 41)
        Me.CompanyIdCB.Name = "CompanyIdCB"
        Me.CompanyIdCB.Size = New System.Drawing.Size(121, 24)
        Me.CompanyIdCB.TabIndex = 4
        Me.CompanyIdCB.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 18)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Compañia:"
        '
        'StatusNameTXT
        '
        Me.StatusNameTXT.Location = New System.Drawing.Point(583, 62)
        Me.StatusNameTXT.Name = "StatusNameTXT"
        Me.StatusNameTXT.ReadOnly = True
        Me.StatusNameTXT.Size = New System.Drawing.Size(121, 24)
        Me.StatusNameTXT.TabIndex = 12
        Me.StatusNameTXT.ThemeName = "Fluent"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(532, 65)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(44, 18)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "Estatus:"
        Me.Label20.ThemeName = "Fluent"
        '
        'CommentsTXT
        '
        Me.CommentsTXT.Location = New System.Drawing.Point(314, 13)
        Me.CommentsTXT.Multiline = True
        Me.CommentsTXT.Name = "CommentsTXT"
        Me.CommentsTXT.RootElement.StretchVertically = True
        Me.CommentsTXT.Size = New System.Drawing.Size(121, 39)
        Me.CommentsTXT.TabIndex = 5
        Me.CommentsTXT.ThemeName = "Fluent"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(240, 17)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 18)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Comentarios:"
        Me.Label21.ThemeName = "Fluent"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(545, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 18)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "PO#:"
        Me.Label19.ThemeName = "Fluent"
        '
        'ReferenceTXT
        '
        Me.ReferenceTXT.Location = New System.Drawing.Point(314, 58)
        Me.ReferenceTXT.Name = "ReferenceTXT"
        Me.ReferenceTXT.Size = New System.Drawing.Size(121, 24)
        Me.ReferenceTXT.TabIndex = 6
        Me.ReferenceTXT.ThemeName = "Fluent"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(246, 61)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 18)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Referencia:"
        Me.Label18.ThemeName = "Fluent"
        '
        'DateCreatedTXT
        '
        Me.DateCreatedTXT.Location = New System.Drawing.Point(583, 36)
        Me.DateCreatedTXT.Name = "DateCreatedTXT"
        Me.DateCreatedTXT.ReadOnly = True
        Me.DateCreatedTXT.Size = New System.Drawing.Size(121, 24)
        Me.DateCreatedTXT.TabIndex = 10
        Me.DateCreatedTXT.ThemeName = "Fluent"
        '
        'PurchaseOrderIdTXT
        '
        Me.PurchaseOrderIdTXT.Location = New System.Drawing.Point(583, 10)
        Me.PurchaseOrderIdTXT.Name = "PurchaseOrderIdTXT"
        Me.PurchaseOrderIdTXT.ReadOnly = True
        Me.PurchaseOrderIdTXT.Size = New System.Drawing.Size(121, 24)
        Me.PurchaseOrderIdTXT.TabIndex = 9
        Me.PurchaseOrderIdTXT.ThemeName = "Fluent"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(492, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 18)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Fecha Creación:"
        Me.Label15.ThemeName = "Fluent"
        '
        'PurchaseOrderTypeCB
        '
        Me.PurchaseOrderTypeCB.DropDownAnimationEnabled = True
        Me.PurchaseOrderTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.PurchaseOrderTypeCB.Location = New System.Drawing.Point(72, 13)
        Me.PurchaseOrderTypeCB.Name = "PurchaseOrderTypeCB"
        Me.PurchaseOrderTypeCB.Size = New System.Drawing.Size(121, 24)
        Me.PurchaseOrderTypeCB.TabIndex = 3
        Me.PurchaseOrderTypeCB.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(35, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 18)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Tipo:"
        '
        'TabAppointment
        '
        Me.TabAppointment.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabAppointment.Controls.Add(Me.AppointmentContactTXT)
        Me.TabAppointment.Controls.Add(Me.Label4)
        Me.TabAppointment.Controls.Add(Me.HourAppointment)
        Me.TabAppointment.Controls.Add(Me.Label3)
        Me.TabAppointment.Controls.Add(Me.DateAppointment)
        Me.TabAppointment.Controls.Add(Me.Label2)
        Me.TabAppointment.Location = New System.Drawing.Point(4, 22)
        Me.TabAppointment.Name = "TabAppointment"
        Me.TabAppointment.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAppointment.Size = New System.Drawing.Size(967, 109)
        Me.TabAppointment.TabIndex = 2
        Me.TabAppointment.Text = "Cita"
        '
        'AppointmentContactTXT
        '
        Me.AppointmentContactTXT.Location = New System.Drawing.Point(82, 66)
        Me.AppointmentContactTXT.Name = "AppointmentContactTXT"
        Me.AppointmentContactTXT.Size = New System.Drawing.Size(126, 24)
        Me.AppointmentContactTXT.TabIndex = 5
        Me.AppointmentContactTXT.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(23, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 18)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Contacto:"
        Me.Label4.ThemeName = "Fluent"
        '
        'HourAppointment
        '
        Me.HourAppointment.CustomFormat = "HH:mm:ss tt"
        Me.HourAppointment.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.HourAppointment.Location = New System.Drawing.Point(82, 40)
        Me.HourAppointment.Name = "HourAppointment"
        Me.HourAppointment.Size = New System.Drawing.Size(126, 20)
        Me.HourAppointment.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(7, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Hora de Cita:"
        '
        'DateAppointment
        '
        Me.DateAppointment.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateAppointment.Location = New System.Drawing.Point(82, 14)
        Me.DateAppointment.Name = "DateAppointment"
        Me.DateAppointment.Size = New System.Drawing.Size(126, 20)
        Me.DateAppointment.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Fecha Cita:"
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'PurchaseOrderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(977, 488)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PurchaseOrderForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Orden de Compa (PO)"
        Me.ThemeName = "Fluent"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PurchaseOrderHeaderStatusIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalCostTaxIncLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadCompleteLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.TxtSearchSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearchProductName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabInfo.ResumeLayout(False)
        Me.TabInfo.PerformLayout()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentFormCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtendedCostTaxIncTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CompanyIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusNameTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateCreatedTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PurchaseOrderIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PurchaseOrderTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabAppointment.ResumeLayout(False)
        Me.TabAppointment.PerformLayout()
        CType(Me.AppointmentContactTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TotalCostTaxIncLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadCompleteLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label23 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchProductName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabInfo As TabPage
    Friend WithEvents ExtendedCostTaxIncTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CompanyIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusNameTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label21 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label19 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label18 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateCreatedTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PurchaseOrderIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label15 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PurchaseOrderTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TabAppointment As TabPage
    Friend WithEvents HourAppointment As DateTimePicker
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateAppointment As DateTimePicker
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AppointmentContactTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents combination As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents unit_cost_tax_exc As DataGridViewTextBoxColumn
    Friend WithEvents unit_cost_tax_inc As DataGridViewTextBoxColumn
    Friend WithEvents discount As DataGridViewTextBoxColumn
    Friend WithEvents total_cost_tax_inc As DataGridViewTextBoxColumn
    Friend WithEvents order_reference As DataGridViewTextBoxColumn
    Friend WithEvents purchase_type As DataGridViewTextBoxColumn
    Friend WithEvents purchase_order_detail_id As DataGridViewTextBoxColumn
    Friend WithEvents quantity_rec As DataGridViewTextBoxColumn
    Friend WithEvents purchase_order_line_status_id As DataGridViewTextBoxColumn
    Friend WithEvents PaymentFormCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button4 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents PurchaseOrderHeaderStatusIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
End Class
