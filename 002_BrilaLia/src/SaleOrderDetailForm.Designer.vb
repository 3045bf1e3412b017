<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaleOrderDetailForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.MainTab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderIdTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.SODateAddTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.ChannelTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderStatusIdTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderStatusNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.PaymentNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.CarrierTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.TrackingNumberTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.ShippingStatus = New Telerik.WinControls.UI.RadTextBox()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.ShippingIdNumberTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.MediationStatusTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.ProductIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.ProductNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label15 = New Telerik.WinControls.UI.RadLabel()
        Me.SellerSkuTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label16 = New Telerik.WinControls.UI.RadLabel()
        Me.QuantityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label17 = New Telerik.WinControls.UI.RadLabel()
        Me.ProductAvgCostTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label18 = New Telerik.WinControls.UI.RadLabel()
        Me.CostTaxExcTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label19 = New Telerik.WinControls.UI.RadLabel()
        Me.CostTaxIncTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierIdTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.SaleOrderDetailIdLBL = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerIdLBL = New Telerik.WinControls.UI.RadLabel()
        Me.isKitLBL = New Telerik.WinControls.UI.RadLabel()
        Me.isCartLBL = New Telerik.WinControls.UI.RadLabel()
        Me.ChangePaymentBtn = New Telerik.WinControls.UI.RadButton()
        Me.ChangeCarrierBtn = New Telerik.WinControls.UI.RadButton()
        Me.MediationBtn = New Telerik.WinControls.UI.RadButton()
        Me.ShippingBtn = New Telerik.WinControls.UI.RadButton()
        Me.LabelsDataGridView = New System.Windows.Forms.DataGridView()
        Me.KitDataGridView = New System.Windows.Forms.DataGridView()
        Me.CartDataGridView = New System.Windows.Forms.DataGridView()
        Me.MediationDataGridView = New System.Windows.Forms.DataGridView()
        Me.MediationCSDataGridView = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MainTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceOrderTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SODateAddTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChannelTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderStatusIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderStatusNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackingNumberTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShippingStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShippingIdNumberTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationStatusTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SellerSkuTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuantityTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductAvgCostTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CostTaxExcTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CostTaxIncTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderDetailIdLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerIdLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.isKitLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.isCartLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChangePaymentBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChangeCarrierBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShippingBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KitDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CartDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationCSDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pedido"
        Me.Label1.ThemeName = "Fluent"
        '
        'SaleOrderIdTxt
        '
        Me.SaleOrderIdTxt.Location = New System.Drawing.Point(96, 18)
        Me.SaleOrderIdTxt.Name = "SaleOrderIdTxt"
        Me.SaleOrderIdTxt.ReadOnly = True
        Me.SaleOrderIdTxt.Size = New System.Drawing.Size(175, 24)
        Me.SaleOrderIdTxt.TabIndex = 1
        Me.SaleOrderIdTxt.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Referencia"
        Me.Label2.ThemeName = "Fluent"
        '
        'ReferenceOrderTxt
        '
        Me.ReferenceOrderTxt.Location = New System.Drawing.Point(96, 45)
        Me.ReferenceOrderTxt.Name = "ReferenceOrderTxt"
        Me.ReferenceOrderTxt.ReadOnly = True
        Me.ReferenceOrderTxt.Size = New System.Drawing.Size(175, 24)
        Me.ReferenceOrderTxt.TabIndex = 3
        Me.ReferenceOrderTxt.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Fecha"
        Me.Label3.ThemeName = "Fluent"
        '
        'SODateAddTxt
        '
        Me.SODateAddTxt.Location = New System.Drawing.Point(96, 72)
        Me.SODateAddTxt.Name = "SODateAddTxt"
        Me.SODateAddTxt.ReadOnly = True
        Me.SODateAddTxt.Size = New System.Drawing.Size(175, 24)
        Me.SODateAddTxt.TabIndex = 5
        Me.SODateAddTxt.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Canal"
        Me.Label4.ThemeName = "Fluent"
        '
        'ChannelTxt
        '
        Me.ChannelTxt.Location = New System.Drawing.Point(96, 99)
        Me.ChannelTxt.Name = "ChannelTxt"
        Me.ChannelTxt.ReadOnly = True
        Me.ChannelTxt.Size = New System.Drawing.Size(175, 24)
        Me.ChannelTxt.TabIndex = 7
        Me.ChannelTxt.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 18)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Estatus Id"
        Me.Label5.ThemeName = "Fluent"
        '
        'SaleOrderStatusIdTxt
        '
        Me.SaleOrderStatusIdTxt.Location = New System.Drawing.Point(96, 126)
        Me.SaleOrderStatusIdTxt.Name = "SaleOrderStatusIdTxt"
        Me.SaleOrderStatusIdTxt.ReadOnly = True
        Me.SaleOrderStatusIdTxt.Size = New System.Drawing.Size(175, 24)
        Me.SaleOrderStatusIdTxt.TabIndex = 9
        Me.SaleOrderStatusIdTxt.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 18)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Estatus"
        Me.Label6.ThemeName = "Fluent"
        '
        'SaleOrderStatusNameTxt
        '
        Me.SaleOrderStatusNameTxt.Location = New System.Drawing.Point(96, 153)
        Me.SaleOrderStatusNameTxt.Name = "SaleOrderStatusNameTxt"
        Me.SaleOrderStatusNameTxt.ReadOnly = True
        Me.SaleOrderStatusNameTxt.Size = New System.Drawing.Size(175, 24)
        Me.SaleOrderStatusNameTxt.TabIndex = 11
        Me.SaleOrderStatusNameTxt.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 18)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Forma de Pago"
        Me.Label7.ThemeName = "Fluent"
        '
        'PaymentNameTxt
        '
        Me.PaymentNameTxt.Location = New System.Drawing.Point(96, 180)
        Me.PaymentNameTxt.Name = "PaymentNameTxt"
        Me.PaymentNameTxt.ReadOnly = True
        Me.PaymentNameTxt.Size = New System.Drawing.Size(175, 24)
        Me.PaymentNameTxt.TabIndex = 13
        Me.PaymentNameTxt.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(283, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 18)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Paquetería"
        Me.Label8.ThemeName = "Fluent"
        '
        'CarrierTxt
        '
        Me.CarrierTxt.Location = New System.Drawing.Point(371, 18)
        Me.CarrierTxt.Name = "CarrierTxt"
        Me.CarrierTxt.ReadOnly = True
        Me.CarrierTxt.Size = New System.Drawing.Size(175, 24)
        Me.CarrierTxt.TabIndex = 15
        Me.CarrierTxt.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(283, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 18)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Guía"
        Me.Label9.ThemeName = "Fluent"
        '
        'TrackingNumberTxt
        '
        Me.TrackingNumberTxt.Location = New System.Drawing.Point(371, 45)
        Me.TrackingNumberTxt.Name = "TrackingNumberTxt"
        Me.TrackingNumberTxt.ReadOnly = True
        Me.TrackingNumberTxt.Size = New System.Drawing.Size(175, 24)
        Me.TrackingNumberTxt.TabIndex = 17
        Me.TrackingNumberTxt.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(283, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 18)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Estatus Envío"
        Me.Label10.ThemeName = "Fluent"
        '
        'ShippingStatus
        '
        Me.ShippingStatus.Location = New System.Drawing.Point(371, 72)
        Me.ShippingStatus.Name = "ShippingStatus"
        Me.ShippingStatus.ReadOnly = True
        Me.ShippingStatus.Size = New System.Drawing.Size(175, 24)
        Me.ShippingStatus.TabIndex = 19
        Me.ShippingStatus.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(283, 101)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 18)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Id Envío"
        Me.Label11.ThemeName = "Fluent"
        '
        'ShippingIdNumberTxt
        '
        Me.ShippingIdNumberTxt.Location = New System.Drawing.Point(371, 99)
        Me.ShippingIdNumberTxt.Name = "ShippingIdNumberTxt"
        Me.ShippingIdNumberTxt.ReadOnly = True
        Me.ShippingIdNumberTxt.Size = New System.Drawing.Size(175, 24)
        Me.ShippingIdNumberTxt.TabIndex = 21
        Me.ShippingIdNumberTxt.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(283, 128)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 18)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Mediación"
        Me.Label12.ThemeName = "Fluent"
        '
        'MediationStatusTxt
        '
        Me.MediationStatusTxt.Location = New System.Drawing.Point(371, 126)
        Me.MediationStatusTxt.Name = "MediationStatusTxt"
        Me.MediationStatusTxt.ReadOnly = True
        Me.MediationStatusTxt.Size = New System.Drawing.Size(175, 24)
        Me.MediationStatusTxt.TabIndex = 23
        Me.MediationStatusTxt.ThemeName = "Fluent"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(283, 155)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 18)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Producto Id"
        Me.Label13.ThemeName = "Fluent"
        '
        'ProductIdTXT
        '
        Me.ProductIdTXT.Location = New System.Drawing.Point(371, 153)
        Me.ProductIdTXT.Name = "ProductIdTXT"
        Me.ProductIdTXT.ReadOnly = True
        Me.ProductIdTXT.Size = New System.Drawing.Size(175, 24)
        Me.ProductIdTXT.TabIndex = 25
        Me.ProductIdTXT.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(283, 182)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(85, 18)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Producto"
        Me.Label14.ThemeName = "Fluent"
        '
        'ProductNameTxt
        '
        Me.ProductNameTxt.Location = New System.Drawing.Point(371, 180)
        Me.ProductNameTxt.Name = "ProductNameTxt"
        Me.ProductNameTxt.ReadOnly = True
        Me.ProductNameTxt.Size = New System.Drawing.Size(175, 24)
        Me.ProductNameTxt.TabIndex = 27
        Me.ProductNameTxt.ThemeName = "Fluent"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(558, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 18)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "SKU"
        Me.Label15.ThemeName = "Fluent"
        '
        'SellerSkuTxt
        '
        Me.SellerSkuTxt.Location = New System.Drawing.Point(646, 18)
        Me.SellerSkuTxt.Name = "SellerSkuTxt"
        Me.SellerSkuTxt.ReadOnly = True
        Me.SellerSkuTxt.Size = New System.Drawing.Size(175, 24)
        Me.SellerSkuTxt.TabIndex = 29
        Me.SellerSkuTxt.ThemeName = "Fluent"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(558, 47)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(85, 18)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Cantidad"
        Me.Label16.ThemeName = "Fluent"
        '
        'QuantityTxt
        '
        Me.QuantityTxt.Location = New System.Drawing.Point(646, 45)
        Me.QuantityTxt.Name = "QuantityTxt"
        Me.QuantityTxt.ReadOnly = True
        Me.QuantityTxt.Size = New System.Drawing.Size(175, 24)
        Me.QuantityTxt.TabIndex = 31
        Me.QuantityTxt.ThemeName = "Fluent"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(558, 74)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(85, 18)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "Costo Prom."
        Me.Label17.ThemeName = "Fluent"
        '
        'ProductAvgCostTxt
        '
        Me.ProductAvgCostTxt.Location = New System.Drawing.Point(646, 72)
        Me.ProductAvgCostTxt.Name = "ProductAvgCostTxt"
        Me.ProductAvgCostTxt.ReadOnly = True
        Me.ProductAvgCostTxt.Size = New System.Drawing.Size(175, 24)
        Me.ProductAvgCostTxt.TabIndex = 33
        Me.ProductAvgCostTxt.ThemeName = "Fluent"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(558, 101)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(85, 18)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "Costo s/IVA"
        Me.Label18.ThemeName = "Fluent"
        '
        'CostTaxExcTxt
        '
        Me.CostTaxExcTxt.Location = New System.Drawing.Point(646, 99)
        Me.CostTaxExcTxt.Name = "CostTaxExcTxt"
        Me.CostTaxExcTxt.ReadOnly = True
        Me.CostTaxExcTxt.Size = New System.Drawing.Size(175, 24)
        Me.CostTaxExcTxt.TabIndex = 35
        Me.CostTaxExcTxt.ThemeName = "Fluent"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(558, 128)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 18)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Costo c/IVA"
        Me.Label19.ThemeName = "Fluent"
        '
        'CostTaxIncTxt
        '
        Me.CostTaxIncTxt.Location = New System.Drawing.Point(646, 126)
        Me.CostTaxIncTxt.Name = "CostTaxIncTxt"
        Me.CostTaxIncTxt.ReadOnly = True
        Me.CostTaxIncTxt.Size = New System.Drawing.Size(175, 24)
        Me.CostTaxIncTxt.TabIndex = 37
        Me.CostTaxIncTxt.ThemeName = "Fluent"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(558, 155)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(85, 18)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Proveedor Id"
        Me.Label20.ThemeName = "Fluent"
        '
        'SupplierIdTxt
        '
        Me.SupplierIdTxt.Location = New System.Drawing.Point(646, 153)
        Me.SupplierIdTxt.Name = "SupplierIdTxt"
        Me.SupplierIdTxt.ReadOnly = True
        Me.SupplierIdTxt.Size = New System.Drawing.Size(175, 24)
        Me.SupplierIdTxt.TabIndex = 39
        Me.SupplierIdTxt.ThemeName = "Fluent"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(558, 182)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(85, 18)
        Me.Label21.TabIndex = 40
        Me.Label21.Text = "Proveedor"
        Me.Label21.ThemeName = "Fluent"
        '
        'SupplierNameTxt
        '
        Me.SupplierNameTxt.Location = New System.Drawing.Point(646, 180)
        Me.SupplierNameTxt.Name = "SupplierNameTxt"
        Me.SupplierNameTxt.ReadOnly = True
        Me.SupplierNameTxt.Size = New System.Drawing.Size(175, 24)
        Me.SupplierNameTxt.TabIndex = 41
        Me.SupplierNameTxt.ThemeName = "Fluent"
        '
        'SaleOrderDetailIdLBL
        '
        Me.SaleOrderDetailIdLBL.Location = New System.Drawing.Point(8, 205)
        Me.SaleOrderDetailIdLBL.Name = "SaleOrderDetailIdLBL"
        Me.SaleOrderDetailIdLBL.Size = New System.Drawing.Size(12, 18)
        Me.SaleOrderDetailIdLBL.TabIndex = 42
        Me.SaleOrderDetailIdLBL.Text = "0"
        Me.SaleOrderDetailIdLBL.ThemeName = "Fluent"
        Me.SaleOrderDetailIdLBL.Visible = False
        '
        'CustomerIdLBL
        '
        Me.CustomerIdLBL.Location = New System.Drawing.Point(28, 205)
        Me.CustomerIdLBL.Name = "CustomerIdLBL"
        Me.CustomerIdLBL.Size = New System.Drawing.Size(12, 18)
        Me.CustomerIdLBL.TabIndex = 43
        Me.CustomerIdLBL.Text = "0"
        Me.CustomerIdLBL.ThemeName = "Fluent"
        Me.CustomerIdLBL.Visible = False
        '
        'isKitLBL
        '
        Me.isKitLBL.Location = New System.Drawing.Point(48, 205)
        Me.isKitLBL.Name = "isKitLBL"
        Me.isKitLBL.Size = New System.Drawing.Size(12, 18)
        Me.isKitLBL.TabIndex = 44
        Me.isKitLBL.Text = "0"
        Me.isKitLBL.ThemeName = "Fluent"
        Me.isKitLBL.Visible = False
        '
        'isCartLBL
        '
        Me.isCartLBL.Location = New System.Drawing.Point(68, 205)
        Me.isCartLBL.Name = "isCartLBL"
        Me.isCartLBL.Size = New System.Drawing.Size(12, 18)
        Me.isCartLBL.TabIndex = 45
        Me.isCartLBL.Text = "0"
        Me.isCartLBL.ThemeName = "Fluent"
        Me.isCartLBL.Visible = False
        '
        'ChangePaymentBtn
        '
        Me.ChangePaymentBtn.Location = New System.Drawing.Point(8, 14)
        Me.ChangePaymentBtn.Name = "ChangePaymentBtn"
        Me.ChangePaymentBtn.Size = New System.Drawing.Size(150, 24)
        Me.ChangePaymentBtn.TabIndex = 0
        Me.ChangePaymentBtn.Text = "Cambiar Forma de Pago"
        Me.ChangePaymentBtn.ThemeName = "Fluent"
        '
        'ChangeCarrierBtn
        '
        Me.ChangeCarrierBtn.Location = New System.Drawing.Point(168, 14)
        Me.ChangeCarrierBtn.Name = "ChangeCarrierBtn"
        Me.ChangeCarrierBtn.Size = New System.Drawing.Size(150, 24)
        Me.ChangeCarrierBtn.TabIndex = 1
        Me.ChangeCarrierBtn.Text = "Cambiar Paquetería"
        Me.ChangeCarrierBtn.ThemeName = "Fluent"
        '
        'MediationBtn
        '
        Me.MediationBtn.Location = New System.Drawing.Point(328, 14)
        Me.MediationBtn.Name = "MediationBtn"
        Me.MediationBtn.Size = New System.Drawing.Size(150, 24)
        Me.MediationBtn.TabIndex = 2
        Me.MediationBtn.Text = "Atención Mediación"
        Me.MediationBtn.ThemeName = "Fluent"
        '
        'ShippingBtn
        '
        Me.ShippingBtn.Location = New System.Drawing.Point(488, 14)
        Me.ShippingBtn.Name = "ShippingBtn"
        Me.ShippingBtn.Size = New System.Drawing.Size(150, 24)
        Me.ShippingBtn.TabIndex = 3
        Me.ShippingBtn.Text = "Crear Guía"
        Me.ShippingBtn.ThemeName = "Fluent"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdTxt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ReferenceOrderTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SODateAddTxt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ChannelTxt)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.SaleOrderStatusIdTxt)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.SaleOrderStatusNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.PaymentNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.CarrierTxt)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberTxt)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.ShippingStatus)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ShippingIdNumberTxt)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.MediationStatusTxt)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.ProductIdTXT)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.ProductNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.SellerSkuTxt)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.QuantityTxt)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.ProductAvgCostTxt)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.CostTaxExcTxt)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.CostTaxIncTxt)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.SupplierIdTxt)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.SupplierNameTxt)
        Me.GroupBox1.Controls.Add(Me.SaleOrderDetailIdLBL)
        Me.GroupBox1.Controls.Add(Me.CustomerIdLBL)
        Me.GroupBox1.Controls.Add(Me.isKitLBL)
        Me.GroupBox1.Controls.Add(Me.isCartLBL)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(834, 215)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detalle de la línea"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChangePaymentBtn)
        Me.GroupBox2.Controls.Add(Me.ChangeCarrierBtn)
        Me.GroupBox2.Controls.Add(Me.MediationBtn)
        Me.GroupBox2.Controls.Add(Me.ShippingBtn)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 215)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(834, 46)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'MainTab
        '
        Me.MainTab.Controls.Add(Me.TabPage1)
        Me.MainTab.Controls.Add(Me.TabPage2)
        Me.MainTab.Controls.Add(Me.TabPage3)
        Me.MainTab.Controls.Add(Me.TabPage4)
        Me.MainTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTab.Location = New System.Drawing.Point(0, 261)
        Me.MainTab.Name = "MainTab"
        Me.MainTab.SelectedIndex = 0
        Me.MainTab.Size = New System.Drawing.Size(834, 260)
        Me.MainTab.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LabelsDataGridView)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(826, 234)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Guías"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LabelsDataGridView
        '
        Me.LabelsDataGridView.AllowUserToAddRows = False
        Me.LabelsDataGridView.AllowUserToDeleteRows = False
        Me.LabelsDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.LabelsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LabelsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelsDataGridView.Location = New System.Drawing.Point(3, 3)
        Me.LabelsDataGridView.Name = "LabelsDataGridView"
        Me.LabelsDataGridView.ReadOnly = True
        Me.LabelsDataGridView.Size = New System.Drawing.Size(820, 228)
        Me.LabelsDataGridView.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.KitDataGridView)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(826, 234)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Kit"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'KitDataGridView
        '
        Me.KitDataGridView.AllowUserToAddRows = False
        Me.KitDataGridView.AllowUserToDeleteRows = False
        Me.KitDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.KitDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.KitDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KitDataGridView.Location = New System.Drawing.Point(3, 3)
        Me.KitDataGridView.Name = "KitDataGridView"
        Me.KitDataGridView.ReadOnly = True
        Me.KitDataGridView.Size = New System.Drawing.Size(820, 228)
        Me.KitDataGridView.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.CartDataGridView)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(826, 234)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Carrito"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'CartDataGridView
        '
        Me.CartDataGridView.AllowUserToAddRows = False
        Me.CartDataGridView.AllowUserToDeleteRows = False
        Me.CartDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.CartDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CartDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CartDataGridView.Location = New System.Drawing.Point(3, 3)
        Me.CartDataGridView.Name = "CartDataGridView"
        Me.CartDataGridView.ReadOnly = True
        Me.CartDataGridView.Size = New System.Drawing.Size(820, 228)
        Me.CartDataGridView.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.MediationCSDataGridView)
        Me.TabPage4.Controls.Add(Me.MediationDataGridView)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(826, 234)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Mediación"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'MediationDataGridView
        '
        Me.MediationDataGridView.AllowUserToAddRows = False
        Me.MediationDataGridView.AllowUserToDeleteRows = False
        Me.MediationDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.MediationDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MediationDataGridView.Dock = System.Windows.Forms.DockStyle.Top
        Me.MediationDataGridView.Location = New System.Drawing.Point(3, 3)
        Me.MediationDataGridView.Name = "MediationDataGridView"
        Me.MediationDataGridView.ReadOnly = True
        Me.MediationDataGridView.Size = New System.Drawing.Size(820, 90)
        Me.MediationDataGridView.TabIndex = 0
        '
        'MediationCSDataGridView
        '
        Me.MediationCSDataGridView.AllowUserToAddRows = False
        Me.MediationCSDataGridView.AllowUserToDeleteRows = False
        Me.MediationCSDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.MediationCSDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MediationCSDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MediationCSDataGridView.Location = New System.Drawing.Point(3, 3)
        Me.MediationCSDataGridView.Name = "MediationCSDataGridView"
        Me.MediationCSDataGridView.ReadOnly = True
        Me.MediationCSDataGridView.Size = New System.Drawing.Size(820, 228)
        Me.MediationCSDataGridView.TabIndex = 1
        '
        'SaleOrderDetailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(834, 521)
        Me.Controls.Add(Me.MainTab)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "SaleOrderDetailForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detalle del Pedido"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.MainTab.ResumeLayout(False)
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceOrderTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SODateAddTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChannelTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderStatusIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderStatusNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackingNumberTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShippingStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShippingIdNumberTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationStatusTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SellerSkuTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuantityTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductAvgCostTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CostTaxExcTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CostTaxIncTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderDetailIdLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerIdLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.isKitLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.isCartLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangePaymentBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangeCarrierBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShippingBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KitDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CartDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationCSDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents MainTab As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderIdTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SODateAddTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ChannelTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderStatusIdTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderStatusNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PaymentNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CarrierTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TrackingNumberTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShippingStatus As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShippingIdNumberTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents MediationStatusTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label15 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SellerSkuTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label16 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents QuantityTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label17 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductAvgCostTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label18 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CostTaxExcTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label19 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CostTaxIncTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label21 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SaleOrderDetailIdLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerIdLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents isKitLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents isCartLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ChangePaymentBtn As Telerik.WinControls.UI.RadButton
    Friend WithEvents ChangeCarrierBtn As Telerik.WinControls.UI.RadButton
    Friend WithEvents MediationBtn As Telerik.WinControls.UI.RadButton
    Friend WithEvents ShippingBtn As Telerik.WinControls.UI.RadButton
    Friend WithEvents LabelsDataGridView As DataGridView
    Friend WithEvents KitDataGridView As DataGridView
    Friend WithEvents CartDataGridView As DataGridView
    Friend WithEvents MediationDataGridView As DataGridView
    Friend WithEvents MediationCSDataGridView As DataGridView
End Class
