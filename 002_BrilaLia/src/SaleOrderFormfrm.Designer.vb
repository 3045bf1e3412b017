<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaleOrderFormfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaleOrderFormfrm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdAgregarPago = New Telerik.WinControls.UI.RadButton()
        Me.TxtExtendedPrice = New Telerik.WinControls.UI.RadTextBox()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.CBCustomer_id = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.TextBox11 = New Telerik.WinControls.UI.RadTextBox()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtComments = New Telerik.WinControls.UI.RadTextBox()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.Label19 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtReferenceOrderNumber = New Telerik.WinControls.UI.RadTextBox()
        Me.Label18 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtDateCreated = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtSaleOrderId = New Telerik.WinControls.UI.RadTextBox()
        Me.Label15 = New Telerik.WinControls.UI.RadLabel()
        Me.CBSaleOrderType_id = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.CBCarrier_id = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.RadButton1 = New Telerik.WinControls.UI.RadButton()
        Me.ListIdTipo = New System.Windows.Forms.ComboBox()
        Me.TxtShippingEmail = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShipping_lastname = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingRecipient = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.StateCodeLBL = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingNeighborhood = New Telerik.WinControls.UI.RadTextBox()
        Me.Label16 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingAdress1 = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.ShippmentCostTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label24 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingPhone = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingCity = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShipping_state = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingDAN = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingCedula = New Telerik.WinControls.UI.RadTextBox()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.Label23 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchProductName = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.CBSupplier_id = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.TotalCostTaxIncLBL = New Telerik.WinControls.UI.RadLabel()
        Me.LblLoadComplete = New Telerik.WinControls.UI.RadLabel()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.cmdAgregarPago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtExtendedPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBCustomer_id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtComments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtReferenceOrderNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDateCreated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSaleOrderId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBSaleOrderType_id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBCarrier_id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShipping_lastname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingRecipient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingNeighborhood, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingAdress1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShippmentCostTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShipping_state, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingDAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingCedula, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearchProductName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBSupplier_id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalCostTaxIncLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblLoadComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Size = New System.Drawing.Size(691, 159)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(1, 18)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(689, 140)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.cmdAgregarPago)
        Me.TabPage1.Controls.Add(Me.TxtExtendedPrice)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.CBCustomer_id)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.TextBox11)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.TxtComments)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.TxtReferenceOrderNumber)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.TxtDateCreated)
        Me.TabPage1.Controls.Add(Me.TxtSaleOrderId)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.CBSaleOrderType_id)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.CBCarrier_id)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(681, 114)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Info Venta"
        '
        'cmdAgregarPago
        '
        Me.cmdAgregarPago.Image = Global.BrilaLia.My.Resources.Resources.plus_16px
        Me.cmdAgregarPago.Location = New System.Drawing.Point(105, 89)
        Me.cmdAgregarPago.Name = "cmdAgregarPago"
        Me.cmdAgregarPago.Size = New System.Drawing.Size(71, 23)
        Me.cmdAgregarPago.TabIndex = 25
        Me.cmdAgregarPago.Text = "Agregar"
        Me.cmdAgregarPago.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        CType(Me.cmdAgregarPago.GetChildAt(0), Telerik.WinControls.Primitives.FillPrimitive).BackColor = System.Drawing.Color.Transparent
        CType(Me.cmdAgregarPago.GetChildAt(0), Telerik.WinControls.Primitives.FillPrimitive).GradientStyle = Telerik.WinControls.GradientStyles.Linear
        CType(Me.cmdAgregarPago.GetChildAt(0), Telerik.WinControls.Primitives.FillPrimitive).GradientPercentage = 0.0!
        Me.cmdAgregarPago.ThemeName = "Fluent"
        '
        'TxtExtendedPrice
        '
        Me.TxtExtendedPrice.Location = New System.Drawing.Point(537, 88)
        Me.TxtExtendedPrice.Name = "TxtExtendedPrice"
        Me.TxtExtendedPrice.ReadOnly = True
        Me.TxtExtendedPrice.Size = New System.Drawing.Size(121, 24)
        Me.TxtExtendedPrice.TabIndex = 9
        Me.TxtExtendedPrice.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(486, 91)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 18)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Total:"
        Me.Label14.ThemeName = "Fluent"
        '
        'CBCustomer_id
        '
        Me.CBCustomer_id.DropDownAnimationEnabled = True
        Me.CBCustomer_id.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBCustomer_id.Location = New System.Drawing.Point(55, 35)
        Me.CBCustomer_id.Name = "CBCustomer_id"
        Me.CBCustomer_id.Size = New System.Drawing.Size(121, 24)
        Me.CBCustomer_id.TabIndex = 1
        Me.CBCustomer_id.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(7, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 18)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Cliente:"
        Me.Label10.ThemeName = "Fluent"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(537, 62)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(121, 24)
        Me.TextBox11.TabIndex = 8
        Me.TextBox11.ThemeName = "Fluent"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(486, 65)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(44, 18)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "Estatus:"
        Me.Label20.ThemeName = "Fluent"
        '
        'TxtComments
        '
        Me.TxtComments.Location = New System.Drawing.Point(283, 11)
        Me.TxtComments.Multiline = True
        Me.TxtComments.Name = "TxtComments"
        CType(Me.TxtComments.RootElement, Telerik.WinControls.RadElement).StretchVertically = True
        Me.TxtComments.Size = New System.Drawing.Size(121, 46)
        Me.TxtComments.TabIndex = 4
        Me.TxtComments.ThemeName = "Fluent"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(207, 14)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 18)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Comentarios:"
        Me.Label21.ThemeName = "Fluent"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(499, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 18)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "SO#:"
        Me.Label19.ThemeName = "Fluent"
        '
        'TxtReferenceOrderNumber
        '
        Me.TxtReferenceOrderNumber.Location = New System.Drawing.Point(283, 63)
        Me.TxtReferenceOrderNumber.Name = "TxtReferenceOrderNumber"
        Me.TxtReferenceOrderNumber.Size = New System.Drawing.Size(121, 24)
        Me.TxtReferenceOrderNumber.TabIndex = 5
        Me.TxtReferenceOrderNumber.ThemeName = "Fluent"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(215, 66)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 18)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Referencia:"
        Me.Label18.ThemeName = "Fluent"
        '
        'TxtDateCreated
        '
        Me.TxtDateCreated.Location = New System.Drawing.Point(537, 36)
        Me.TxtDateCreated.Name = "TxtDateCreated"
        Me.TxtDateCreated.ReadOnly = True
        Me.TxtDateCreated.Size = New System.Drawing.Size(121, 24)
        Me.TxtDateCreated.TabIndex = 7
        Me.TxtDateCreated.ThemeName = "Fluent"
        '
        'TxtSaleOrderId
        '
        Me.TxtSaleOrderId.Location = New System.Drawing.Point(537, 10)
        Me.TxtSaleOrderId.Name = "TxtSaleOrderId"
        Me.TxtSaleOrderId.ReadOnly = True
        Me.TxtSaleOrderId.Size = New System.Drawing.Size(121, 24)
        Me.TxtSaleOrderId.TabIndex = 6
        Me.TxtSaleOrderId.ThemeName = "Fluent"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(446, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 18)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Fecha Creación:"
        Me.Label15.ThemeName = "Fluent"
        '
        'CBSaleOrderType_id
        '
        Me.CBSaleOrderType_id.DropDownAnimationEnabled = True
        Me.CBSaleOrderType_id.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBSaleOrderType_id.Location = New System.Drawing.Point(55, 10)
        Me.CBSaleOrderType_id.Name = "CBSaleOrderType_id"
        Me.CBSaleOrderType_id.Size = New System.Drawing.Size(121, 24)
        Me.CBSaleOrderType_id.TabIndex = 0
        Me.CBSaleOrderType_id.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(18, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 18)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Tipo:"
        Me.Label11.ThemeName = "Fluent"
        '
        'CBCarrier_id
        '
        Me.CBCarrier_id.DropDownAnimationEnabled = True
        Me.CBCarrier_id.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBCarrier_id.Location = New System.Drawing.Point(55, 62)
        Me.CBCarrier_id.Name = "CBCarrier_id"
        Me.CBCarrier_id.Size = New System.Drawing.Size(121, 24)
        Me.CBCarrier_id.TabIndex = 2
        Me.CBCarrier_id.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 92)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 18)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Pago:"
        Me.Label9.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Envío:"
        Me.Label2.ThemeName = "Fluent"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.RadButton1)
        Me.TabPage2.Controls.Add(Me.ListIdTipo)
        Me.TabPage2.Controls.Add(Me.TxtShippingEmail)
        Me.TabPage2.Controls.Add(Me.RadLabel3)
        Me.TabPage2.Controls.Add(Me.TxtShipping_lastname)
        Me.TabPage2.Controls.Add(Me.RadLabel2)
        Me.TabPage2.Controls.Add(Me.TxtShippingRecipient)
        Me.TabPage2.Controls.Add(Me.RadLabel1)
        Me.TabPage2.Controls.Add(Me.StateCodeLBL)
        Me.TabPage2.Controls.Add(Me.TxtShippingNeighborhood)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.TxtShippingAdress1)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.ShippmentCostTXT)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.TxtShippingPhone)
        Me.TabPage2.Controls.Add(Me.TxtShippingCity)
        Me.TabPage2.Controls.Add(Me.TxtShipping_state)
        Me.TabPage2.Controls.Add(Me.TxtShippingDAN)
        Me.TabPage2.Controls.Add(Me.TxtShippingCedula)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(681, 114)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Info de Envio"
        '
        'RadButton1
        '
        Me.RadButton1.Image = Global.BrilaLia.My.Resources.Resources.if_Find_132785
        Me.RadButton1.Location = New System.Drawing.Point(383, 38)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(26, 23)
        Me.RadButton1.TabIndex = 66
        Me.RadButton1.ThemeName = "Fluent"
        '
        'ListIdTipo
        '
        Me.ListIdTipo.FormattingEnabled = True
        Me.ListIdTipo.Items.AddRange(New Object() {"31-Persona", "13-Empresa"})
        Me.ListIdTipo.Location = New System.Drawing.Point(279, 10)
        Me.ListIdTipo.Name = "ListIdTipo"
        Me.ListIdTipo.Size = New System.Drawing.Size(144, 21)
        Me.ListIdTipo.TabIndex = 26
        '
        'TxtShippingEmail
        '
        Me.TxtShippingEmail.Location = New System.Drawing.Point(80, 88)
        Me.TxtShippingEmail.Name = "TxtShippingEmail"
        Me.TxtShippingEmail.Size = New System.Drawing.Size(144, 24)
        Me.TxtShippingEmail.TabIndex = 11
        Me.TxtShippingEmail.ThemeName = "Fluent"
        '
        'RadLabel3
        '
        Me.RadLabel3.AutoSize = False
        Me.RadLabel3.Location = New System.Drawing.Point(17, 91)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(58, 18)
        Me.RadLabel3.TabIndex = 12
        Me.RadLabel3.Text = "Email:"
        Me.RadLabel3.ThemeName = "Fluent"
        '
        'TxtShipping_lastname
        '
        Me.TxtShipping_lastname.Location = New System.Drawing.Point(80, 62)
        Me.TxtShipping_lastname.Name = "TxtShipping_lastname"
        Me.TxtShipping_lastname.Size = New System.Drawing.Size(144, 24)
        Me.TxtShipping_lastname.TabIndex = 12
        Me.TxtShipping_lastname.ThemeName = "Fluent"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(17, 65)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(55, 18)
        Me.RadLabel2.TabIndex = 13
        Me.RadLabel2.Text = "Apellidos:"
        Me.RadLabel2.ThemeName = "Fluent"
        '
        'TxtShippingRecipient
        '
        Me.TxtShippingRecipient.Location = New System.Drawing.Point(80, 36)
        Me.TxtShippingRecipient.Name = "TxtShippingRecipient"
        Me.TxtShippingRecipient.Size = New System.Drawing.Size(144, 24)
        Me.TxtShippingRecipient.TabIndex = 10
        Me.TxtShippingRecipient.ThemeName = "Fluent"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(23, 38)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(50, 18)
        Me.RadLabel1.TabIndex = 11
        Me.RadLabel1.Text = "Nombre:"
        Me.RadLabel1.ThemeName = "Fluent"
        '
        'StateCodeLBL
        '
        Me.StateCodeLBL.Location = New System.Drawing.Point(429, 39)
        Me.StateCodeLBL.Name = "StateCodeLBL"
        Me.StateCodeLBL.Size = New System.Drawing.Size(2, 2)
        Me.StateCodeLBL.TabIndex = 25
        Me.StateCodeLBL.ThemeName = "Fluent"
        '
        'TxtShippingNeighborhood
        '
        Me.TxtShippingNeighborhood.Location = New System.Drawing.Point(514, 65)
        Me.TxtShippingNeighborhood.Name = "TxtShippingNeighborhood"
        Me.TxtShippingNeighborhood.Size = New System.Drawing.Size(144, 24)
        Me.TxtShippingNeighborhood.TabIndex = 6
        Me.TxtShippingNeighborhood.ThemeName = "Fluent"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(463, 68)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(47, 18)
        Me.Label16.TabIndex = 24
        Me.Label16.Text = "Colonia:"
        Me.Label16.ThemeName = "Fluent"
        '
        'TxtShippingAdress1
        '
        Me.TxtShippingAdress1.Location = New System.Drawing.Point(514, 40)
        Me.TxtShippingAdress1.Name = "TxtShippingAdress1"
        Me.TxtShippingAdress1.Size = New System.Drawing.Size(144, 24)
        Me.TxtShippingAdress1.TabIndex = 5
        Me.TxtShippingAdress1.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(457, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 18)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Calle/No:"
        Me.Label1.ThemeName = "Fluent"
        '
        'ShippmentCostTXT
        '
        Me.ShippmentCostTXT.Location = New System.Drawing.Point(514, 10)
        Me.ShippmentCostTXT.Name = "ShippmentCostTXT"
        Me.ShippmentCostTXT.Size = New System.Drawing.Size(144, 24)
        Me.ShippmentCostTXT.TabIndex = 8
        Me.ShippmentCostTXT.ThemeName = "Fluent"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(441, 13)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(68, 18)
        Me.Label24.TabIndex = 20
        Me.Label24.Text = "Costo Envio:"
        Me.Label24.ThemeName = "Fluent"
        '
        'TxtShippingPhone
        '
        Me.TxtShippingPhone.Location = New System.Drawing.Point(514, 91)
        Me.TxtShippingPhone.Name = "TxtShippingPhone"
        Me.TxtShippingPhone.Size = New System.Drawing.Size(144, 24)
        Me.TxtShippingPhone.TabIndex = 7
        Me.TxtShippingPhone.ThemeName = "Fluent"
        '
        'TxtShippingCity
        '
        Me.TxtShippingCity.Location = New System.Drawing.Point(279, 88)
        Me.TxtShippingCity.Name = "TxtShippingCity"
        Me.TxtShippingCity.Size = New System.Drawing.Size(144, 24)
        Me.TxtShippingCity.TabIndex = 3
        Me.TxtShippingCity.ThemeName = "Fluent"
        '
        'TxtShipping_state
        '
        Me.TxtShipping_state.Location = New System.Drawing.Point(279, 62)
        Me.TxtShipping_state.Name = "TxtShipping_state"
        Me.TxtShipping_state.Size = New System.Drawing.Size(144, 24)
        Me.TxtShipping_state.TabIndex = 2
        Me.TxtShipping_state.ThemeName = "Fluent"
        '
        'TxtShippingDAN
        '
        Me.TxtShippingDAN.Location = New System.Drawing.Point(279, 37)
        Me.TxtShippingDAN.Name = "TxtShippingDAN"
        Me.TxtShippingDAN.Size = New System.Drawing.Size(98, 24)
        Me.TxtShippingDAN.TabIndex = 1
        Me.TxtShippingDAN.ThemeName = "Fluent"
        '
        'TxtShippingCedula
        '
        Me.TxtShippingCedula.Location = New System.Drawing.Point(80, 10)
        Me.TxtShippingCedula.Name = "TxtShippingCedula"
        Me.TxtShippingCedula.Size = New System.Drawing.Size(144, 24)
        Me.TxtShippingCedula.TabIndex = 0
        Me.TxtShippingCedula.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(480, 94)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 18)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Tel.:"
        Me.Label8.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(230, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 18)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Ciudad:"
        Me.Label7.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "NIT/Cedula:"
        Me.Label3.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(230, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 18)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "IdTipo:"
        Me.Label6.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(240, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "DAN:"
        Me.Label4.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(230, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 18)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Estado:"
        Me.Label5.ThemeName = "Fluent"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtSearchSellerSku)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.TxtSearchProductName)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.CBSupplier_id)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 159)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox2.Size = New System.Drawing.Size(691, 39)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(512, 13)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(151, 24)
        Me.TxtSearchSellerSku.TabIndex = 2
        Me.TxtSearchSellerSku.ThemeName = "Fluent"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(451, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 18)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "SellerSku:"
        Me.Label23.ThemeName = "Fluent"
        '
        'TxtSearchProductName
        '
        Me.TxtSearchProductName.Location = New System.Drawing.Point(274, 13)
        Me.TxtSearchProductName.Name = "TxtSearchProductName"
        Me.TxtSearchProductName.Size = New System.Drawing.Size(171, 24)
        Me.TxtSearchProductName.TabIndex = 1
        Me.TxtSearchProductName.ThemeName = "Fluent"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(213, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 18)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Producto:"
        Me.Label13.ThemeName = "Fluent"
        '
        'CBSupplier_id
        '
        Me.CBSupplier_id.DropDownAnimationEnabled = True
        Me.CBSupplier_id.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBSupplier_id.Location = New System.Drawing.Point(76, 13)
        Me.CBSupplier_id.Name = "CBSupplier_id"
        Me.CBSupplier_id.Size = New System.Drawing.Size(121, 24)
        Me.CBSupplier_id.TabIndex = 0
        Me.CBSupplier_id.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(9, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 18)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Proveedor:"
        Me.Label12.ThemeName = "Fluent"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 198)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Size = New System.Drawing.Size(691, 248)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "0 Items"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(1, 18)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(689, 229)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.SourceLBL)
        Me.GroupBox4.Controls.Add(Me.TotalCostTaxIncLBL)
        Me.GroupBox4.Controls.Add(Me.LblLoadComplete)
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox4.Location = New System.Drawing.Point(0, 446)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox4.Size = New System.Drawing.Size(691, 38)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        '
        'SourceLBL
        '
        Me.SourceLBL.Location = New System.Drawing.Point(168, 14)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Size = New System.Drawing.Size(12, 18)
        Me.SourceLBL.TabIndex = 27
        Me.SourceLBL.Text = "1"
        Me.SourceLBL.ThemeName = "Fluent"
        '
        'TotalCostTaxIncLBL
        '
        Me.TotalCostTaxIncLBL.Location = New System.Drawing.Point(149, 14)
        Me.TotalCostTaxIncLBL.Name = "TotalCostTaxIncLBL"
        Me.TotalCostTaxIncLBL.Size = New System.Drawing.Size(12, 18)
        Me.TotalCostTaxIncLBL.TabIndex = 25
        Me.TotalCostTaxIncLBL.Text = "0"
        Me.TotalCostTaxIncLBL.ThemeName = "Fluent"
        '
        'LblLoadComplete
        '
        Me.LblLoadComplete.Location = New System.Drawing.Point(130, 14)
        Me.LblLoadComplete.Name = "LblLoadComplete"
        Me.LblLoadComplete.Size = New System.Drawing.Size(12, 18)
        Me.LblLoadComplete.TabIndex = 24
        Me.LblLoadComplete.Text = "0"
        Me.LblLoadComplete.ThemeName = "Fluent"
        Me.LblLoadComplete.Visible = False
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
        Me.Button1.Location = New System.Drawing.Point(588, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Guardar"
        Me.Button1.ThemeName = "Fluent"
        '
        'SaleOrderFormfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(691, 484)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SaleOrderFormfrm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Ordenes de Venta"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.cmdAgregarPago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtExtendedPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBCustomer_id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtComments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtReferenceOrderNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDateCreated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSaleOrderId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBSaleOrderType_id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBCarrier_id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShipping_lastname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingRecipient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingNeighborhood, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingAdress1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShippmentCostTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShipping_state, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingDAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingCedula, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearchProductName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBSupplier_id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalCostTaxIncLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblLoadComplete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents CBSaleOrderType_id As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CBCarrier_id As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TxtShipping_state As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtShippingDAN As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtShippingCedula As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchProductName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CBSupplier_id As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TxtDateCreated As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtSaleOrderId As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label15 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtReferenceOrderNumber As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label18 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtComments As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label21 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label19 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TextBox11 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingPhone As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtShippingCity As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents CBCustomer_id As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LblLoadComplete As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtExtendedPrice As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label23 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalCostTaxIncLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShippmentCostTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label24 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingNeighborhood As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label16 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingAdress1 As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StateCodeLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cmdAgregarPago As Telerik.WinControls.UI.RadButton
    Friend WithEvents TxtShipping_lastname As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingRecipient As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ListIdTipo As System.Windows.Forms.ComboBox
    Friend WithEvents RadButton1 As Telerik.WinControls.UI.RadButton
End Class
