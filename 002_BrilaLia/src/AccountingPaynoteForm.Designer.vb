<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingPaynoteForm
    Inherits Telerik.WinControls.UI.RadForm

    'Form 'reemplaza a Dispose para limpiar la lista de componentes.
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento.
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingPaynoteForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.PaynoteStatusInfoTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SupplierNameInfoTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.PaynoteInfoTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.SaveChangesBTN = New Telerik.WinControls.UI.RadButton()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.discount_dpp = New Telerik.WinControls.UI.RadTextBox()
        Me.UnlockBTN = New Telerik.WinControls.UI.RadButton()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.RemainingTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.TotalAmountPayCTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountPay = New Telerik.WinControls.UI.RadTextBox()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountPayTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.NewPayBTN = New Telerik.WinControls.UI.RadButton()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.PaynoteStatusPayTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.SupplierNamePayTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.PaynotePayTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaynoteStatusInfoTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameInfoTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaynoteInfoTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.SaveChangesBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.discount_dpp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnlockBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RemainingTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountPayCTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountPay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountPayTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NewPayBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaynoteStatusPayTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNamePayTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaynotePayTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(810, 488)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(802, 462)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Info"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 60)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(796, 399)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "0 Facturas"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(790, 376)
        Me.DataGridView1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TotalAmountTXT)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PaynoteStatusInfoTXT)
        Me.GroupBox1.Controls.Add(Me.SupplierNameInfoTXT)
        Me.GroupBox1.Controls.Add(Me.PaynoteInfoTXT)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(796, 57)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(582, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 18)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "$ total Fac : "
        Me.Label7.ThemeName = "Fluent"
        '
        'TotalAmountTXT
        '
        Me.TotalAmountTXT.Location = New System.Drawing.Point(654, 19)
        Me.TotalAmountTXT.Name = "TotalAmountTXT"
        Me.TotalAmountTXT.ReadOnly = True
        Me.TotalAmountTXT.Size = New System.Drawing.Size(120, 24)
        Me.TotalAmountTXT.TabIndex = 9
        Me.TotalAmountTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TotalAmountTXT.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(374, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Status : "
        Me.Label3.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(166, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Proveedor : "
        Me.Label2.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(17, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 18)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "# Pago : "
        Me.Label1.ThemeName = "Fluent"
        '
        'PaynoteStatusInfoTXT
        '
        Me.PaynoteStatusInfoTXT.Location = New System.Drawing.Point(426, 19)
        Me.PaynoteStatusInfoTXT.Name = "PaynoteStatusInfoTXT"
        Me.PaynoteStatusInfoTXT.ReadOnly = True
        Me.PaynoteStatusInfoTXT.Size = New System.Drawing.Size(120, 24)
        Me.PaynoteStatusInfoTXT.TabIndex = 5
        Me.PaynoteStatusInfoTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PaynoteStatusInfoTXT.ThemeName = "Fluent"
        '
        'SupplierNameInfoTXT
        '
        Me.SupplierNameInfoTXT.Location = New System.Drawing.Point(237, 19)
        Me.SupplierNameInfoTXT.Name = "SupplierNameInfoTXT"
        Me.SupplierNameInfoTXT.ReadOnly = True
        Me.SupplierNameInfoTXT.Size = New System.Drawing.Size(120, 24)
        Me.SupplierNameInfoTXT.TabIndex = 4
        Me.SupplierNameInfoTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SupplierNameInfoTXT.ThemeName = "Fluent"
        '
        'PaynoteInfoTXT
        '
        Me.PaynoteInfoTXT.Location = New System.Drawing.Point(74, 19)
        Me.PaynoteInfoTXT.Name = "PaynoteInfoTXT"
        Me.PaynoteInfoTXT.ReadOnly = True
        Me.PaynoteInfoTXT.Size = New System.Drawing.Size(71, 24)
        Me.PaynoteInfoTXT.TabIndex = 3
        Me.PaynoteInfoTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PaynoteInfoTXT.ThemeName = "Fluent"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(802, 462)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Pago"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.DataGridView2)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(3, 102)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(796, 357)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "0 Pagos"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(790, 334)
        Me.DataGridView2.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.SaveChangesBTN)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.discount_dpp)
        Me.GroupBox3.Controls.Add(Me.UnlockBTN)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.RemainingTXT)
        Me.GroupBox3.Controls.Add(Me.TotalAmountPayCTXT)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TotalAmountPay)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TotalAmountPayTXT)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.NewPayBTN)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.PaynoteStatusPayTxt)
        Me.GroupBox3.Controls.Add(Me.SupplierNamePayTXT)
        Me.GroupBox3.Controls.Add(Me.PaynotePayTXT)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(796, 99)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos"
        '
        'SaveChangesBTN
        '
        Me.SaveChangesBTN.Image = My.Resources.Resources.disk
        Me.SaveChangesBTN.Location = New System.Drawing.Point(753, 48)
        Me.SaveChangesBTN.Name = "SaveChangesBTN"
        Me.SaveChangesBTN.Size = New System.Drawing.Size(37, 26)
        Me.SaveChangesBTN.TabIndex = 56
        Me.SaveChangesBTN.ThemeName = "Fluent"
        Me.SaveChangesBTN.Visible = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(541, 44)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 18)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "DPP : "
        Me.Label12.ThemeName = "Fluent"
        '
        'discount_dpp
        '
        Me.discount_dpp.ForeColor = System.Drawing.Color.Red
        Me.discount_dpp.Location = New System.Drawing.Point(585, 41)
        Me.discount_dpp.Name = "discount_dpp"
        Me.discount_dpp.ReadOnly = True
        Me.discount_dpp.Size = New System.Drawing.Size(134, 24)
        Me.discount_dpp.TabIndex = 54
        Me.discount_dpp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.discount_dpp.ThemeName = "Fluent"
        '
        'UnlockBTN
        '
        Me.UnlockBTN.Image = My.Resources.Resources.lock_open
        Me.UnlockBTN.Location = New System.Drawing.Point(753, 14)
        Me.UnlockBTN.Name = "UnlockBTN"
        Me.UnlockBTN.Size = New System.Drawing.Size(37, 26)
        Me.UnlockBTN.TabIndex = 52
        Me.UnlockBTN.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(520, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 18)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Restante : "
        Me.Label11.ThemeName = "Fluent"
        '
        'RemainingTXT
        '
        Me.RemainingTXT.ForeColor = System.Drawing.Color.Red
        Me.RemainingTXT.Location = New System.Drawing.Point(585, 17)
        Me.RemainingTXT.Name = "RemainingTXT"
        Me.RemainingTXT.ReadOnly = True
        Me.RemainingTXT.Size = New System.Drawing.Size(134, 24)
        Me.RemainingTXT.TabIndex = 18
        Me.RemainingTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RemainingTXT.ThemeName = "Fluent"
        '
        'TotalAmountPayCTXT
        '
        Me.TotalAmountPayCTXT.Location = New System.Drawing.Point(357, 43)
        Me.TotalAmountPayCTXT.Name = "TotalAmountPayCTXT"
        Me.TotalAmountPayCTXT.ReadOnly = True
        Me.TotalAmountPayCTXT.Size = New System.Drawing.Size(134, 24)
        Me.TotalAmountPayCTXT.TabIndex = 17
        Me.TotalAmountPayCTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TotalAmountPayCTXT.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(311, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 18)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Total : "
        Me.Label10.ThemeName = "Fluent"
        '
        'TotalAmountPay
        '
        Me.TotalAmountPay.Location = New System.Drawing.Point(357, 69)
        Me.TotalAmountPay.Name = "TotalAmountPay"
        Me.TotalAmountPay.ReadOnly = True
        Me.TotalAmountPay.Size = New System.Drawing.Size(134, 24)
        Me.TotalAmountPay.TabIndex = 15
        Me.TotalAmountPay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TotalAmountPay.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(278, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 18)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Total Pagos : "
        Me.Label9.ThemeName = "Fluent"
        '
        'TotalAmountPayTXT
        '
        Me.TotalAmountPayTXT.Location = New System.Drawing.Point(357, 17)
        Me.TotalAmountPayTXT.Name = "TotalAmountPayTXT"
        Me.TotalAmountPayTXT.ReadOnly = True
        Me.TotalAmountPayTXT.Size = New System.Drawing.Size(134, 24)
        Me.TotalAmountPayTXT.TabIndex = 13
        Me.TotalAmountPayTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TotalAmountPayTXT.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(296, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 18)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Subtotal : "
        Me.Label8.ThemeName = "Fluent"
        '
        'NewPayBTN
        '
        Me.NewPayBTN.Location = New System.Drawing.Point(585, 67)
        Me.NewPayBTN.Name = "NewPayBTN"
        Me.NewPayBTN.Size = New System.Drawing.Size(134, 23)
        Me.NewPayBTN.TabIndex = 11
        Me.NewPayBTN.Text = "Realizar Pago"
        Me.NewPayBTN.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(41, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 18)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Status : "
        Me.Label5.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(22, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 18)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Proveedor : "
        Me.Label6.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(36, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "# Pago : "
        Me.Label4.ThemeName = "Fluent"
        '
        'PaynoteStatusPayTxt
        '
        Me.PaynoteStatusPayTxt.Location = New System.Drawing.Point(93, 71)
        Me.PaynoteStatusPayTxt.Name = "PaynoteStatusPayTxt"
        Me.PaynoteStatusPayTxt.ReadOnly = True
        Me.PaynoteStatusPayTxt.Size = New System.Drawing.Size(142, 24)
        Me.PaynoteStatusPayTxt.TabIndex = 2
        Me.PaynoteStatusPayTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PaynoteStatusPayTxt.ThemeName = "Fluent"
        '
        'SupplierNamePayTXT
        '
        Me.SupplierNamePayTXT.Location = New System.Drawing.Point(93, 45)
        Me.SupplierNamePayTXT.Name = "SupplierNamePayTXT"
        Me.SupplierNamePayTXT.ReadOnly = True
        Me.SupplierNamePayTXT.Size = New System.Drawing.Size(142, 24)
        Me.SupplierNamePayTXT.TabIndex = 1
        Me.SupplierNamePayTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SupplierNamePayTXT.ThemeName = "Fluent"
        '
        'PaynotePayTXT
        '
        Me.PaynotePayTXT.Location = New System.Drawing.Point(93, 19)
        Me.PaynotePayTXT.Name = "PaynotePayTXT"
        Me.PaynotePayTXT.ReadOnly = True
        Me.PaynotePayTXT.Size = New System.Drawing.Size(142, 24)
        Me.PaynotePayTXT.TabIndex = 0
        Me.PaynotePayTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PaynotePayTXT.ThemeName = "Fluent"
        '
        'AccountingPaynoteForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(810, 488)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingPaynoteForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Pagos"
        Me.ThemeName = "Fluent"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaynoteStatusInfoTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameInfoTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaynoteInfoTXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.SaveChangesBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.discount_dpp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnlockBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RemainingTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountPayCTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountPay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountPayTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NewPayBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaynoteStatusPayTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNamePayTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaynotePayTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PaynoteStatusInfoTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SupplierNameInfoTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PaynoteInfoTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents SaveChangesBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents discount_dpp As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents UnlockBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RemainingTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TotalAmountPayCTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountPay As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountPayTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents NewPayBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PaynoteStatusPayTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SupplierNamePayTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PaynotePayTXT As Telerik.WinControls.UI.RadTextBox
End Class
