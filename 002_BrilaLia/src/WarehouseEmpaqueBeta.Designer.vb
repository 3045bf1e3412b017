<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseEmpaqueBeta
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseEmpaqueBeta))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnActualizaContadores = New Telerik.WinControls.UI.RadButton()
        Me.btnmoova = New Telerik.WinControls.UI.RadButton()
        Me.lblmoova = New Telerik.WinControls.UI.RadLabel()
        Me.txtmoova = New Telerik.WinControls.UI.RadTextBox()
        Me.cmdCorte99Min = New Telerik.WinControls.UI.RadButton()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.txt99Min = New Telerik.WinControls.UI.RadTextBox()
        Me.cmdPaquetExpress = New Telerik.WinControls.UI.RadButton()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.txtPaquetExpress = New Telerik.WinControls.UI.RadTextBox()
        Me.cmdRedPack = New Telerik.WinControls.UI.RadButton()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.txtRedPack = New Telerik.WinControls.UI.RadTextBox()
        Me.cmdiEnvios = New Telerik.WinControls.UI.RadButton()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.txtiEnvios = New Telerik.WinControls.UI.RadTextBox()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.Button7 = New Telerik.WinControls.UI.RadButton()
        Me.TotalWalmartTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.Button6 = New Telerik.WinControls.UI.RadButton()
        Me.TotalMeliTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.AvoidPackingCountFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.MultiguiaContLbl = New Telerik.WinControls.UI.RadLabel()
        Me.MultiguiaFlagTextLbl = New Telerik.WinControls.UI.RadLabel()
        Me.MultiguiaFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.TrackingNumberLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ScannedQuantityLbl = New Telerik.WinControls.UI.RadLabel()
        Me.TotalQuantityLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ItemTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.CarrierNameLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.TotalEstafetaTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button4 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.sale_order_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tracking_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.recipient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalOtroTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.TotalDHLTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.TotalFedexTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.ErrorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ContadorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.TotalCountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.ReferenceOrderNumberLBL = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerIDLBL = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerNameLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.TrackingNumberTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.scanned_quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sale_order_id_grid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sale_order_detail_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnActualizaContadores, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnmoova, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblmoova, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtmoova, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdCorte99Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt99Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPaquetExpress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaquetExpress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdRedPack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRedPack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdiEnvios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtiEnvios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalWalmartTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalMeliTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AvoidPackingCountFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiguiaContLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiguiaFlagTextLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiguiaFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackingNumberLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScannedQuantityLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalQuantityLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierNameLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalEstafetaTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalOtroTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalDHLTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalFedexTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContadorLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalCountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceOrderNumberLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerIDLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerNameLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackingNumberTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 292)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1178, 179)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Productos"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.product_id, Me.seller_sku, Me.product_name, Me.quantity, Me.scanned_quantity, Me.codebar, Me.sale_order_id_grid, Me.sale_order_detail_id})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 18)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.RowTemplate.Height = 25
        Me.DataGridView1.Size = New System.Drawing.Size(1172, 158)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.btnActualizaContadores)
        Me.GroupBox1.Controls.Add(Me.btnmoova)
        Me.GroupBox1.Controls.Add(Me.lblmoova)
        Me.GroupBox1.Controls.Add(Me.txtmoova)
        Me.GroupBox1.Controls.Add(Me.cmdCorte99Min)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txt99Min)
        Me.GroupBox1.Controls.Add(Me.cmdPaquetExpress)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtPaquetExpress)
        Me.GroupBox1.Controls.Add(Me.cmdRedPack)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtRedPack)
        Me.GroupBox1.Controls.Add(Me.cmdiEnvios)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtiEnvios)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.TotalWalmartTxt)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.TotalMeliTxt)
        Me.GroupBox1.Controls.Add(Me.AvoidPackingCountFlagLbl)
        Me.GroupBox1.Controls.Add(Me.MultiguiaContLbl)
        Me.GroupBox1.Controls.Add(Me.MultiguiaFlagTextLbl)
        Me.GroupBox1.Controls.Add(Me.MultiguiaFlagLbl)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberLbl)
        Me.GroupBox1.Controls.Add(Me.ScannedQuantityLbl)
        Me.GroupBox1.Controls.Add(Me.TotalQuantityLbl)
        Me.GroupBox1.Controls.Add(Me.ItemTxt)
        Me.GroupBox1.Controls.Add(Me.CarrierNameLbl)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.TotalEstafetaTxt)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TotalOtroTxt)
        Me.GroupBox1.Controls.Add(Me.TotalDHLTxt)
        Me.GroupBox1.Controls.Add(Me.TotalFedexTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ErrorLbl)
        Me.GroupBox1.Controls.Add(Me.ContadorLbl)
        Me.GroupBox1.Controls.Add(Me.TotalCountTXT)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.ReferenceOrderNumberLBL)
        Me.GroupBox1.Controls.Add(Me.CustomerIDLBL)
        Me.GroupBox1.Controls.Add(Me.CustomerNameLBL)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberTXT)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1178, 292)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'btnActualizaContadores
        '
        Me.btnActualizaContadores.Location = New System.Drawing.Point(920, 247)
        Me.btnActualizaContadores.Name = "btnActualizaContadores"
        Me.btnActualizaContadores.Size = New System.Drawing.Size(127, 23)
        Me.btnActualizaContadores.TabIndex = 9
        Me.btnActualizaContadores.Text = "Actualiza Contadores"
        '
        'btnmoova
        '
        Me.btnmoova.Location = New System.Drawing.Point(1067, 234)
        Me.btnmoova.Name = "btnmoova"
        Me.btnmoova.Size = New System.Drawing.Size(100, 23)
        Me.btnmoova.TabIndex = 56
        Me.btnmoova.Text = "Corte Moova"
        Me.btnmoova.Visible = False
        '
        'lblmoova
        '
        Me.lblmoova.Location = New System.Drawing.Point(1097, 149)
        Me.lblmoova.Name = "lblmoova"
        Me.lblmoova.Size = New System.Drawing.Size(40, 18)
        Me.lblmoova.TabIndex = 55
        Me.lblmoova.Text = "moova"
        Me.lblmoova.Visible = False
        '
        'txtmoova
        '
        Me.txtmoova.BackColor = System.Drawing.Color.DarkGray
        Me.txtmoova.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmoova.Location = New System.Drawing.Point(1067, 168)
        Me.txtmoova.Name = "txtmoova"
        Me.txtmoova.Size = New System.Drawing.Size(100, 58)
        Me.txtmoova.TabIndex = 54
        Me.txtmoova.Visible = False
        '
        'cmdCorte99Min
        '
        Me.cmdCorte99Min.Location = New System.Drawing.Point(1067, 234)
        Me.cmdCorte99Min.Name = "cmdCorte99Min"
        Me.cmdCorte99Min.Size = New System.Drawing.Size(100, 23)
        Me.cmdCorte99Min.TabIndex = 53
        Me.cmdCorte99Min.Text = "Corte 99 Min"
        Me.cmdCorte99Min.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(1097, 149)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 18)
        Me.Label13.TabIndex = 52
        Me.Label13.Text = "99 Min"
        Me.Label13.Visible = False
        '
        'txt99Min
        '
        Me.txt99Min.BackColor = System.Drawing.Color.DarkGray
        Me.txt99Min.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt99Min.Location = New System.Drawing.Point(1067, 168)
        Me.txt99Min.Name = "txt99Min"
        Me.txt99Min.Size = New System.Drawing.Size(100, 58)
        Me.txt99Min.TabIndex = 51
        Me.txt99Min.Visible = False
        '
        'cmdPaquetExpress
        '
        Me.cmdPaquetExpress.Location = New System.Drawing.Point(1067, 234)
        Me.cmdPaquetExpress.Name = "cmdPaquetExpress"
        Me.cmdPaquetExpress.Size = New System.Drawing.Size(100, 23)
        Me.cmdPaquetExpress.TabIndex = 50
        Me.cmdPaquetExpress.Text = "C. PaquetExpress"
        Me.cmdPaquetExpress.Visible = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(1078, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 18)
        Me.Label12.TabIndex = 49
        Me.Label12.Text = "PaquetExpress"
        Me.Label12.Visible = False
        '
        'txtPaquetExpress
        '
        Me.txtPaquetExpress.BackColor = System.Drawing.Color.DarkGray
        Me.txtPaquetExpress.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPaquetExpress.Location = New System.Drawing.Point(1067, 168)
        Me.txtPaquetExpress.Name = "txtPaquetExpress"
        Me.txtPaquetExpress.Size = New System.Drawing.Size(100, 58)
        Me.txtPaquetExpress.TabIndex = 48
        Me.txtPaquetExpress.Visible = False
        '
        'cmdRedPack
        '
        Me.cmdRedPack.Location = New System.Drawing.Point(1067, 106)
        Me.cmdRedPack.Name = "cmdRedPack"
        Me.cmdRedPack.Size = New System.Drawing.Size(100, 23)
        Me.cmdRedPack.TabIndex = 47
        Me.cmdRedPack.Text = "Corte RedPack"
        Me.cmdRedPack.Visible = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(1093, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 18)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "RedPack"
        Me.Label11.Visible = False
        '
        'txtRedPack
        '
        Me.txtRedPack.BackColor = System.Drawing.Color.DarkGray
        Me.txtRedPack.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRedPack.Location = New System.Drawing.Point(1067, 40)
        Me.txtRedPack.Name = "txtRedPack"
        Me.txtRedPack.Size = New System.Drawing.Size(100, 58)
        Me.txtRedPack.TabIndex = 45
        Me.txtRedPack.Visible = False
        '
        'cmdiEnvios
        '
        Me.cmdiEnvios.Location = New System.Drawing.Point(1067, 106)
        Me.cmdiEnvios.Name = "cmdiEnvios"
        Me.cmdiEnvios.Size = New System.Drawing.Size(100, 23)
        Me.cmdiEnvios.TabIndex = 44
        Me.cmdiEnvios.Text = "Corte iEnvios"
        Me.cmdiEnvios.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(1097, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 18)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "iEnvios"
        Me.Label10.Visible = False
        '
        'txtiEnvios
        '
        Me.txtiEnvios.BackColor = System.Drawing.Color.DarkGray
        Me.txtiEnvios.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtiEnvios.Location = New System.Drawing.Point(1067, 40)
        Me.txtiEnvios.Name = "txtiEnvios"
        Me.txtiEnvios.Size = New System.Drawing.Size(100, 58)
        Me.txtiEnvios.TabIndex = 42
        Me.txtiEnvios.Visible = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(1093, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 18)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Walmart"
        Me.Label9.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(1067, 106)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(100, 23)
        Me.Button7.TabIndex = 40
        Me.Button7.Text = "Corte Walmart"
        Me.Button7.Visible = False
        '
        'TotalWalmartTxt
        '
        Me.TotalWalmartTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalWalmartTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalWalmartTxt.Location = New System.Drawing.Point(1067, 40)
        Me.TotalWalmartTxt.Name = "TotalWalmartTxt"
        Me.TotalWalmartTxt.Size = New System.Drawing.Size(100, 58)
        Me.TotalWalmartTxt.TabIndex = 39
        Me.TotalWalmartTxt.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(1102, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 18)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "MELI"
        Me.Label8.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1067, 106)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(100, 23)
        Me.Button6.TabIndex = 37
        Me.Button6.Text = "Corte Meli"
        Me.Button6.Visible = False
        '
        'TotalMeliTxt
        '
        Me.TotalMeliTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalMeliTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalMeliTxt.Location = New System.Drawing.Point(1067, 40)
        Me.TotalMeliTxt.Name = "TotalMeliTxt"
        Me.TotalMeliTxt.Size = New System.Drawing.Size(100, 58)
        Me.TotalMeliTxt.TabIndex = 36
        Me.TotalMeliTxt.Visible = False
        '
        'AvoidPackingCountFlagLbl
        '
        Me.AvoidPackingCountFlagLbl.Location = New System.Drawing.Point(560, 134)
        Me.AvoidPackingCountFlagLbl.Name = "AvoidPackingCountFlagLbl"
        Me.AvoidPackingCountFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.AvoidPackingCountFlagLbl.TabIndex = 35
        Me.AvoidPackingCountFlagLbl.Text = "0"
        Me.AvoidPackingCountFlagLbl.Visible = False
        '
        'MultiguiaContLbl
        '
        Me.MultiguiaContLbl.Location = New System.Drawing.Point(382, 16)
        Me.MultiguiaContLbl.Name = "MultiguiaContLbl"
        Me.MultiguiaContLbl.Size = New System.Drawing.Size(12, 18)
        Me.MultiguiaContLbl.TabIndex = 34
        Me.MultiguiaContLbl.Text = "0"
        Me.MultiguiaContLbl.Visible = False
        '
        'MultiguiaFlagTextLbl
        '
        Me.MultiguiaFlagTextLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiguiaFlagTextLbl.ForeColor = System.Drawing.SystemColors.Highlight
        Me.MultiguiaFlagTextLbl.Location = New System.Drawing.Point(318, 16)
        Me.MultiguiaFlagTextLbl.Name = "MultiguiaFlagTextLbl"
        Me.MultiguiaFlagTextLbl.Size = New System.Drawing.Size(57, 16)
        Me.MultiguiaFlagTextLbl.TabIndex = 33
        Me.MultiguiaFlagTextLbl.Text = "Multiguia:"
        Me.MultiguiaFlagTextLbl.Visible = False
        '
        'MultiguiaFlagLbl
        '
        Me.MultiguiaFlagLbl.Location = New System.Drawing.Point(299, 16)
        Me.MultiguiaFlagLbl.Name = "MultiguiaFlagLbl"
        Me.MultiguiaFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.MultiguiaFlagLbl.TabIndex = 32
        Me.MultiguiaFlagLbl.Text = "0"
        Me.MultiguiaFlagLbl.Visible = False
        '
        'TrackingNumberLbl
        '
        Me.TrackingNumberLbl.Location = New System.Drawing.Point(498, 134)
        Me.TrackingNumberLbl.Name = "TrackingNumberLbl"
        Me.TrackingNumberLbl.Size = New System.Drawing.Size(12, 18)
        Me.TrackingNumberLbl.TabIndex = 31
        Me.TrackingNumberLbl.Text = "0"
        Me.TrackingNumberLbl.Visible = False
        '
        'ScannedQuantityLbl
        '
        Me.ScannedQuantityLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.ScannedQuantityLbl.Location = New System.Drawing.Point(624, 247)
        Me.ScannedQuantityLbl.Name = "ScannedQuantityLbl"
        Me.ScannedQuantityLbl.Size = New System.Drawing.Size(24, 32)
        Me.ScannedQuantityLbl.TabIndex = 30
        Me.ScannedQuantityLbl.Text = "0"
        '
        'TotalQuantityLbl
        '
        Me.TotalQuantityLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.TotalQuantityLbl.Location = New System.Drawing.Point(545, 247)
        Me.TotalQuantityLbl.Name = "TotalQuantityLbl"
        Me.TotalQuantityLbl.Size = New System.Drawing.Size(24, 32)
        Me.TotalQuantityLbl.TabIndex = 29
        Me.TotalQuantityLbl.Text = "0"
        '
        'ItemTxt
        '
        Me.ItemTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemTxt.Location = New System.Drawing.Point(3, 226)
        Me.ItemTxt.Name = "ItemTxt"
        Me.ItemTxt.Size = New System.Drawing.Size(461, 58)
        Me.ItemTxt.TabIndex = 27
        '
        'CarrierNameLbl
        '
        Me.CarrierNameLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CarrierNameLbl.Location = New System.Drawing.Point(1, 101)
        Me.CarrierNameLbl.Name = "CarrierNameLbl"
        Me.CarrierNameLbl.Size = New System.Drawing.Size(31, 32)
        Me.CarrierNameLbl.TabIndex = 26
        Me.CarrierNameLbl.Text = "..."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(1095, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 18)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Estafeta"
        Me.Label7.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1067, 106)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(100, 23)
        Me.Button5.TabIndex = 24
        Me.Button5.Text = "Corte Estafeta"
        Me.Button5.Visible = False
        '
        'TotalEstafetaTxt
        '
        Me.TotalEstafetaTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalEstafetaTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalEstafetaTxt.Location = New System.Drawing.Point(1067, 40)
        Me.TotalEstafetaTxt.Name = "TotalEstafetaTxt"
        Me.TotalEstafetaTxt.Size = New System.Drawing.Size(100, 58)
        Me.TotalEstafetaTxt.TabIndex = 23
        Me.TotalEstafetaTxt.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(1067, 234)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 23)
        Me.Button4.TabIndex = 22
        Me.Button4.Text = "Corte Otros"
        Me.Button4.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView2)
        Me.GroupBox3.Location = New System.Drawing.Point(621, 25)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(433, 201)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ultimos 5 pedidos escaneados"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sale_order_id, Me.tracking_number, Me.recipient})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 18)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!)
        Me.DataGridView2.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView2.Size = New System.Drawing.Size(427, 180)
        Me.DataGridView2.TabIndex = 0
        '
        'sale_order_id
        '
        Me.sale_order_id.HeaderText = "#SO_iD"
        Me.sale_order_id.Name = "sale_order_id"
        Me.sale_order_id.ReadOnly = True
        '
        'tracking_number
        '
        Me.tracking_number.HeaderText = "#Guia"
        Me.tracking_number.Name = "tracking_number"
        Me.tracking_number.ReadOnly = True
        '
        'recipient
        '
        Me.recipient.HeaderText = "Paqueteria"
        Me.recipient.Name = "recipient"
        Me.recipient.ReadOnly = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1067, 106)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 23)
        Me.Button3.TabIndex = 20
        Me.Button3.Text = "Corte DHL"
        Me.Button3.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1071, 106)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(93, 23)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "Corte Fedex"
        Me.Button2.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(1100, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 18)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Otros"
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(1104, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 18)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "DHL"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(1100, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 18)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "FedEx"
        Me.Label4.Visible = False
        '
        'TotalOtroTxt
        '
        Me.TotalOtroTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalOtroTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalOtroTxt.Location = New System.Drawing.Point(1067, 168)
        Me.TotalOtroTxt.Name = "TotalOtroTxt"
        Me.TotalOtroTxt.Size = New System.Drawing.Size(100, 58)
        Me.TotalOtroTxt.TabIndex = 15
        Me.TotalOtroTxt.Visible = False
        '
        'TotalDHLTxt
        '
        Me.TotalDHLTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalDHLTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalDHLTxt.Location = New System.Drawing.Point(1067, 40)
        Me.TotalDHLTxt.Name = "TotalDHLTxt"
        Me.TotalDHLTxt.Size = New System.Drawing.Size(100, 58)
        Me.TotalDHLTxt.TabIndex = 14
        Me.TotalDHLTxt.Visible = False
        '
        'TotalFedexTxt
        '
        Me.TotalFedexTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalFedexTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalFedexTxt.Location = New System.Drawing.Point(1071, 40)
        Me.TotalFedexTxt.Name = "TotalFedexTxt"
        Me.TotalFedexTxt.Size = New System.Drawing.Size(93, 58)
        Me.TotalFedexTxt.TabIndex = 13
        Me.TotalFedexTxt.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(508, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 18)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Total"
        '
        'ErrorLbl
        '
        Me.ErrorLbl.BackColor = System.Drawing.Color.Red
        Me.ErrorLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLbl.ForeColor = System.Drawing.Color.White
        Me.ErrorLbl.Location = New System.Drawing.Point(192, 172)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(2, 2)
        Me.ErrorLbl.TabIndex = 11
        '
        'ContadorLbl
        '
        Me.ContadorLbl.Location = New System.Drawing.Point(452, 105)
        Me.ContadorLbl.Name = "ContadorLbl"
        Me.ContadorLbl.Size = New System.Drawing.Size(12, 18)
        Me.ContadorLbl.TabIndex = 10
        Me.ContadorLbl.Text = "0"
        '
        'TotalCountTXT
        '
        Me.TotalCountTXT.BackColor = System.Drawing.Color.Black
        Me.TotalCountTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalCountTXT.ForeColor = System.Drawing.Color.White
        Me.TotalCountTXT.Location = New System.Drawing.Point(475, 35)
        Me.TotalCountTXT.Name = "TotalCountTXT"
        Me.TotalCountTXT.Size = New System.Drawing.Size(121, 58)
        Me.TotalCountTXT.TabIndex = 9
        Me.TotalCountTXT.Text = "0"
        Me.TotalCountTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(500, 101)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Limpiar"
        '
        'ReferenceOrderNumberLBL
        '
        Me.ReferenceOrderNumberLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.ReferenceOrderNumberLBL.Location = New System.Drawing.Point(1, 159)
        Me.ReferenceOrderNumberLBL.Name = "ReferenceOrderNumberLBL"
        Me.ReferenceOrderNumberLBL.Size = New System.Drawing.Size(31, 32)
        Me.ReferenceOrderNumberLBL.TabIndex = 6
        Me.ReferenceOrderNumberLBL.Text = "..."
        '
        'CustomerIDLBL
        '
        Me.CustomerIDLBL.Location = New System.Drawing.Point(410, 105)
        Me.CustomerIDLBL.Name = "CustomerIDLBL"
        Me.CustomerIDLBL.Size = New System.Drawing.Size(12, 18)
        Me.CustomerIDLBL.TabIndex = 5
        Me.CustomerIDLBL.Text = "0"
        Me.CustomerIDLBL.Visible = False
        '
        'CustomerNameLBL
        '
        Me.CustomerNameLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomerNameLBL.Location = New System.Drawing.Point(1, 130)
        Me.CustomerNameLBL.Name = "CustomerNameLBL"
        Me.CustomerNameLBL.Size = New System.Drawing.Size(31, 32)
        Me.CustomerNameLBL.TabIndex = 4
        Me.CustomerNameLBL.Text = "..."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Guia:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Item:"
        '
        'TrackingNumberTXT
        '
        Me.TrackingNumberTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrackingNumberTXT.Location = New System.Drawing.Point(6, 35)
        Me.TrackingNumberTXT.Name = "TrackingNumberTXT"
        Me.TrackingNumberTXT.Size = New System.Drawing.Size(463, 58)
        Me.TrackingNumberTXT.TabIndex = 1
        '
        'chk
        '
        Me.chk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.chk.HeaderText = "Chk"
        Me.chk.Name = "chk"
        Me.chk.ReadOnly = True
        Me.chk.Width = 33
        '
        'product_id
        '
        Me.product_id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.product_id.DefaultCellStyle = DataGridViewCellStyle3
        Me.product_id.HeaderText = "Sku"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        Me.product_id.Width = 51
        '
        'seller_sku
        '
        Me.seller_sku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        Me.seller_sku.Width = 79
        '
        'product_name
        '
        Me.product_name.HeaderText = "Item"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        Me.product_name.Width = 130
        '
        'quantity
        '
        Me.quantity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.quantity.HeaderText = "Cantidad"
        Me.quantity.Name = "quantity"
        Me.quantity.ReadOnly = True
        Me.quantity.Width = 79
        '
        'scanned_quantity
        '
        Me.scanned_quantity.HeaderText = "Scan"
        Me.scanned_quantity.Name = "scanned_quantity"
        Me.scanned_quantity.ReadOnly = True
        '
        'codebar
        '
        Me.codebar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.codebar.HeaderText = "EAN"
        Me.codebar.Name = "codebar"
        Me.codebar.ReadOnly = True
        Me.codebar.Width = 53
        '
        'sale_order_id_grid
        '
        Me.sale_order_id_grid.HeaderText = "#SO_iD"
        Me.sale_order_id_grid.Name = "sale_order_id_grid"
        Me.sale_order_id_grid.ReadOnly = True
        '
        'sale_order_detail_id
        '
        Me.sale_order_detail_id.HeaderText = "sale_order_detail_id"
        Me.sale_order_detail_id.Name = "sale_order_detail_id"
        Me.sale_order_detail_id.ReadOnly = True
        Me.sale_order_detail_id.Visible = False
        '
        'WarehouseEmpaqueBeta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1178, 471)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseEmpaqueBeta"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Empaque"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.btnActualizaContadores, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnmoova, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblmoova, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtmoova, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdCorte99Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt99Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPaquetExpress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaquetExpress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdRedPack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRedPack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdiEnvios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtiEnvios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalWalmartTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalMeliTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AvoidPackingCountFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiguiaContLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiguiaFlagTextLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiguiaFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackingNumberLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScannedQuantityLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalQuantityLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierNameLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalEstafetaTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalOtroTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalDHLTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalFedexTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContadorLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalCountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceOrderNumberLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerIDLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerNameLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackingNumberTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TotalEstafetaTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button4 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents sale_order_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tracking_number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents recipient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalOtroTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TotalDHLTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TotalFedexTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ErrorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ContadorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalCountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ReferenceOrderNumberLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerIDLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerNameLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TrackingNumberTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents CarrierNameLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ItemTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ScannedQuantityLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalQuantityLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TrackingNumberLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents MultiguiaFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents MultiguiaFlagTextLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents MultiguiaContLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AvoidPackingCountFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button6 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TotalMeliTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button7 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TotalWalmartTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cmdRedPack As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtRedPack As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cmdiEnvios As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtiEnvios As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cmdPaquetExpress As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPaquetExpress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cmdCorte99Min As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txt99Min As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnmoova As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblmoova As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtmoova As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnActualizaContadores As Telerik.WinControls.UI.RadButton
    Friend WithEvents chk As DataGridViewCheckBoxColumn
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents scanned_quantity As DataGridViewTextBoxColumn
    Friend WithEvents codebar As DataGridViewTextBoxColumn
    Friend WithEvents sale_order_id_grid As DataGridViewTextBoxColumn
    Friend WithEvents sale_order_detail_id As DataGridViewTextBoxColumn
End Class
