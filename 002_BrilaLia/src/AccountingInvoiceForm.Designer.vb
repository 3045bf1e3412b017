<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingInvoiceForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingInvoiceForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabInfo = New System.Windows.Forms.TabPage()
        Me.PrintBTN = New Telerik.WinControls.UI.RadButton()
        Me.totalAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.taxTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.AdditionalDiscTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.ExtendedCostTaxExcTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.DownloadPDFBTN = New Telerik.WinControls.UI.RadButton()
        Me.DownloadXMLBTN = New Telerik.WinControls.UI.RadButton()
        Me.SaveChangesBTN = New Telerik.WinControls.UI.RadButton()
        Me.UnlockBTN = New Telerik.WinControls.UI.RadButton()
        Me.InvoiceDateLimitTxt = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierIdTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.SupplierNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.InvoiceStatusTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.InvoiceXMLPathTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.InvoicePDFPathTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.InvoiceNbrTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.UploadXMLBTN = New Telerik.WinControls.UI.RadButton()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.InvoiceDateTxt = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.UploadPDFBTN = New Telerik.WinControls.UI.RadButton()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.SaveDocsBTN = New Telerik.WinControls.UI.RadButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabInfo.SuspendLayout()
        CType(Me.PrintBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.totalAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taxTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AdditionalDiscTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtendedCostTaxExcTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DownloadPDFBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DownloadXMLBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaveChangesBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnlockBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceStatusTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceXMLPathTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoicePDFPathTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceNbrTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UploadXMLBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UploadPDFBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaveDocsBTN, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.GroupBox1.Size = New System.Drawing.Size(810, 164)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabInfo)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(1, 18)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(808, 145)
        Me.TabControl1.TabIndex = 0
        '
        'TabInfo
        '
        Me.TabInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabInfo.Controls.Add(Me.PrintBTN)
        Me.TabInfo.Controls.Add(Me.totalAmount)
        Me.TabInfo.Controls.Add(Me.taxTXT)
        Me.TabInfo.Controls.Add(Me.AdditionalDiscTXT)
        Me.TabInfo.Controls.Add(Me.ExtendedCostTaxExcTXT)
        Me.TabInfo.Controls.Add(Me.Label1)
        Me.TabInfo.Controls.Add(Me.Label8)
        Me.TabInfo.Controls.Add(Me.Label9)
        Me.TabInfo.Controls.Add(Me.DownloadPDFBTN)
        Me.TabInfo.Controls.Add(Me.DownloadXMLBTN)
        Me.TabInfo.Controls.Add(Me.SaveChangesBTN)
        Me.TabInfo.Controls.Add(Me.UnlockBTN)
        Me.TabInfo.Controls.Add(Me.InvoiceDateLimitTxt)
        Me.TabInfo.Controls.Add(Me.Label7)
        Me.TabInfo.Controls.Add(Me.SupplierIdTxt)
        Me.TabInfo.Controls.Add(Me.SupplierNameTxt)
        Me.TabInfo.Controls.Add(Me.InvoiceStatusTXT)
        Me.TabInfo.Controls.Add(Me.InvoiceXMLPathTXT)
        Me.TabInfo.Controls.Add(Me.InvoicePDFPathTXT)
        Me.TabInfo.Controls.Add(Me.InvoiceNbrTXT)
        Me.TabInfo.Controls.Add(Me.UploadXMLBTN)
        Me.TabInfo.Controls.Add(Me.Label6)
        Me.TabInfo.Controls.Add(Me.InvoiceDateTxt)
        Me.TabInfo.Controls.Add(Me.Label5)
        Me.TabInfo.Controls.Add(Me.Label4)
        Me.TabInfo.Controls.Add(Me.UploadPDFBTN)
        Me.TabInfo.Controls.Add(Me.Label3)
        Me.TabInfo.Controls.Add(Me.Label2)
        Me.TabInfo.Controls.Add(Me.Label14)
        Me.TabInfo.Controls.Add(Me.Label12)
        Me.TabInfo.Location = New System.Drawing.Point(4, 22)
        Me.TabInfo.Margin = New System.Windows.Forms.Padding(1)
        Me.TabInfo.Name = "TabInfo"
        Me.TabInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInfo.Size = New System.Drawing.Size(800, 119)
        Me.TabInfo.TabIndex = 0
        Me.TabInfo.Text = "Info"
        '
        'PrintBTN
        '
        Me.PrintBTN.Image = My.Resources.Resources.printer
        Me.PrintBTN.Location = New System.Drawing.Point(758, 71)
        Me.PrintBTN.Name = "PrintBTN"
        Me.PrintBTN.Size = New System.Drawing.Size(37, 26)
        Me.PrintBTN.TabIndex = 65
        Me.PrintBTN.ThemeName = "Fluent"
        '
        'totalAmount
        '
        Me.totalAmount.Location = New System.Drawing.Point(622, 92)
        Me.totalAmount.Name = "totalAmount"
        Me.totalAmount.ReadOnly = True
        Me.totalAmount.Size = New System.Drawing.Size(121, 24)
        Me.totalAmount.TabIndex = 64
        Me.totalAmount.ThemeName = "Fluent"
        '
        'taxTXT
        '
        Me.taxTXT.Location = New System.Drawing.Point(622, 64)
        Me.taxTXT.Name = "taxTXT"
        Me.taxTXT.ReadOnly = True
        Me.taxTXT.Size = New System.Drawing.Size(121, 24)
        Me.taxTXT.TabIndex = 63
        Me.taxTXT.ThemeName = "Fluent"
        '
        'AdditionalDiscTXT
        '
        Me.AdditionalDiscTXT.Location = New System.Drawing.Point(622, 34)
        Me.AdditionalDiscTXT.Name = "AdditionalDiscTXT"
        Me.AdditionalDiscTXT.ReadOnly = True
        Me.AdditionalDiscTXT.Size = New System.Drawing.Size(121, 24)
        Me.AdditionalDiscTXT.TabIndex = 62
        Me.AdditionalDiscTXT.ThemeName = "Fluent"
        '
        'ExtendedCostTaxExcTXT
        '
        Me.ExtendedCostTaxExcTXT.Location = New System.Drawing.Point(622, 7)
        Me.ExtendedCostTaxExcTXT.Name = "ExtendedCostTaxExcTXT"
        Me.ExtendedCostTaxExcTXT.ReadOnly = True
        Me.ExtendedCostTaxExcTXT.Size = New System.Drawing.Size(121, 24)
        Me.ExtendedCostTaxExcTXT.TabIndex = 61
        Me.ExtendedCostTaxExcTXT.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(570, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 18)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Impuesto : "
        Me.Label1.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(535, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 18)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "Desc. Adicional : "
        Me.Label8.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(570, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 18)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "Subtotal : "
        Me.Label9.ThemeName = "Fluent"
        '
        'DownloadPDFBTN
        '
        Me.DownloadPDFBTN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DownloadPDFBTN.Image = CType(resources.GetObject("DownloadPDFBTN.Image"), System.Drawing.Image)
        Me.DownloadPDFBTN.Location = New System.Drawing.Point(493, 67)
        Me.DownloadPDFBTN.Name = "DownloadPDFBTN"
        Me.DownloadPDFBTN.Size = New System.Drawing.Size(25, 20)
        Me.DownloadPDFBTN.TabIndex = 54
        Me.DownloadPDFBTN.ThemeName = "Fluent"
        Me.DownloadPDFBTN.Visible = False
        '
        'DownloadXMLBTN
        '
        Me.DownloadXMLBTN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DownloadXMLBTN.Image = CType(resources.GetObject("DownloadXMLBTN.Image"), System.Drawing.Image)
        Me.DownloadXMLBTN.Location = New System.Drawing.Point(493, 91)
        Me.DownloadXMLBTN.Name = "DownloadXMLBTN"
        Me.DownloadXMLBTN.Size = New System.Drawing.Size(25, 20)
        Me.DownloadXMLBTN.TabIndex = 53
        Me.DownloadXMLBTN.ThemeName = "Fluent"
        Me.DownloadXMLBTN.Visible = False
        '
        'SaveChangesBTN
        '
        Me.SaveChangesBTN.Image = My.Resources.Resources.disk
        Me.SaveChangesBTN.Location = New System.Drawing.Point(758, 39)
        Me.SaveChangesBTN.Name = "SaveChangesBTN"
        Me.SaveChangesBTN.Size = New System.Drawing.Size(37, 26)
        Me.SaveChangesBTN.TabIndex = 51
        Me.SaveChangesBTN.ThemeName = "Fluent"
        Me.SaveChangesBTN.Visible = False
        '
        'UnlockBTN
        '
        Me.UnlockBTN.Image = My.Resources.Resources.lock_open
        Me.UnlockBTN.Location = New System.Drawing.Point(758, 7)
        Me.UnlockBTN.Name = "UnlockBTN"
        Me.UnlockBTN.Size = New System.Drawing.Size(37, 26)
        Me.UnlockBTN.TabIndex = 50
        Me.UnlockBTN.ThemeName = "Fluent"
        '
        'InvoiceDateLimitTxt
        '
        Me.InvoiceDateLimitTxt.Enabled = False
        Me.InvoiceDateLimitTxt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.InvoiceDateLimitTxt.Location = New System.Drawing.Point(371, 39)
        Me.InvoiceDateLimitTxt.Name = "InvoiceDateLimitTxt"
        Me.InvoiceDateLimitTxt.Size = New System.Drawing.Size(121, 20)
        Me.InvoiceDateLimitTxt.TabIndex = 49
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(297, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 18)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Fecha limite:"
        Me.Label7.ThemeName = "Fluent"
        '
        'SupplierIdTxt
        '
        Me.SupplierIdTxt.Location = New System.Drawing.Point(9, 48)
        Me.SupplierIdTxt.Name = "SupplierIdTxt"
        Me.SupplierIdTxt.ReadOnly = True
        Me.SupplierIdTxt.Size = New System.Drawing.Size(21, 24)
        Me.SupplierIdTxt.TabIndex = 47
        Me.SupplierIdTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SupplierIdTxt.ThemeName = "Fluent"
        Me.SupplierIdTxt.Visible = False
        '
        'SupplierNameTxt
        '
        Me.SupplierNameTxt.Location = New System.Drawing.Point(95, 47)
        Me.SupplierNameTxt.Name = "SupplierNameTxt"
        Me.SupplierNameTxt.ReadOnly = True
        Me.SupplierNameTxt.Size = New System.Drawing.Size(121, 24)
        Me.SupplierNameTxt.TabIndex = 46
        Me.SupplierNameTxt.ThemeName = "Fluent"
        '
        'InvoiceStatusTXT
        '
        Me.InvoiceStatusTXT.Location = New System.Drawing.Point(95, 84)
        Me.InvoiceStatusTXT.Name = "InvoiceStatusTXT"
        Me.InvoiceStatusTXT.ReadOnly = True
        Me.InvoiceStatusTXT.Size = New System.Drawing.Size(121, 24)
        Me.InvoiceStatusTXT.TabIndex = 43
        Me.InvoiceStatusTXT.ThemeName = "Fluent"
        '
        'InvoiceXMLPathTXT
        '
        Me.InvoiceXMLPathTXT.Location = New System.Drawing.Point(371, 91)
        Me.InvoiceXMLPathTXT.Name = "InvoiceXMLPathTXT"
        Me.InvoiceXMLPathTXT.ReadOnly = True
        Me.InvoiceXMLPathTXT.Size = New System.Drawing.Size(73, 24)
        Me.InvoiceXMLPathTXT.TabIndex = 40
        Me.InvoiceXMLPathTXT.ThemeName = "Fluent"
        '
        'InvoicePDFPathTXT
        '
        Me.InvoicePDFPathTXT.Location = New System.Drawing.Point(371, 65)
        Me.InvoicePDFPathTXT.Name = "InvoicePDFPathTXT"
        Me.InvoicePDFPathTXT.ReadOnly = True
        Me.InvoicePDFPathTXT.Size = New System.Drawing.Size(73, 24)
        Me.InvoicePDFPathTXT.TabIndex = 36
        Me.InvoicePDFPathTXT.ThemeName = "Fluent"
        '
        'InvoiceNbrTXT
        '
        Me.InvoiceNbrTXT.Location = New System.Drawing.Point(95, 13)
        Me.InvoiceNbrTXT.Name = "InvoiceNbrTXT"
        Me.InvoiceNbrTXT.ReadOnly = True
        Me.InvoiceNbrTXT.Size = New System.Drawing.Size(121, 24)
        Me.InvoiceNbrTXT.TabIndex = 34
        Me.InvoiceNbrTXT.ThemeName = "Fluent"
        '
        'UploadXMLBTN
        '
        Me.UploadXMLBTN.Location = New System.Drawing.Point(450, 91)
        Me.UploadXMLBTN.Name = "UploadXMLBTN"
        Me.UploadXMLBTN.Size = New System.Drawing.Size(42, 20)
        Me.UploadXMLBTN.TabIndex = 41
        Me.UploadXMLBTN.Text = "XML"
        Me.UploadXMLBTN.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(297, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 18)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "FacturaXML:"
        Me.Label6.ThemeName = "Fluent"
        '
        'InvoiceDateTxt
        '
        Me.InvoiceDateTxt.Enabled = False
        Me.InvoiceDateTxt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.InvoiceDateTxt.Location = New System.Drawing.Point(371, 13)
        Me.InvoiceDateTxt.Name = "InvoiceDateTxt"
        Me.InvoiceDateTxt.Size = New System.Drawing.Size(121, 20)
        Me.InvoiceDateTxt.TabIndex = 38
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(284, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 18)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Fecha Factura:"
        Me.Label5.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(298, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 18)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "FacturaPDF:"
        Me.Label4.ThemeName = "Fluent"
        '
        'UploadPDFBTN
        '
        Me.UploadPDFBTN.Location = New System.Drawing.Point(450, 65)
        Me.UploadPDFBTN.Name = "UploadPDFBTN"
        Me.UploadPDFBTN.Size = New System.Drawing.Size(42, 20)
        Me.UploadPDFBTN.TabIndex = 33
        Me.UploadPDFBTN.Text = "PDF"
        Me.UploadPDFBTN.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(26, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 18)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "No.Factura:"
        Me.Label3.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 18)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Cambio Estatus:"
        Me.Label2.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(585, 90)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 18)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Total : "
        Me.Label14.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(30, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 18)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Proveedor:"
        Me.Label12.ThemeName = "Fluent"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 164)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Size = New System.Drawing.Size(810, 324)
        Me.GroupBox3.TabIndex = 13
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
        Me.DataGridView1.Size = New System.Drawing.Size(808, 259)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.SaveDocsBTN)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(1, 277)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(808, 46)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.plus_16px
        Me.Button1.Location = New System.Drawing.Point(13, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(37, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.ThemeName = "Fluent"
        '
        'SaveDocsBTN
        '
        Me.SaveDocsBTN.Location = New System.Drawing.Point(689, 17)
        Me.SaveDocsBTN.Name = "SaveDocsBTN"
        Me.SaveDocsBTN.Size = New System.Drawing.Size(75, 23)
        Me.SaveDocsBTN.TabIndex = 0
        Me.SaveDocsBTN.Text = "Guardar"
        Me.SaveDocsBTN.ThemeName = "Fluent"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'AccountingInvoiceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(810, 488)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingInvoiceForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Listado de compras por factura"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabInfo.ResumeLayout(False)
        Me.TabInfo.PerformLayout()
        CType(Me.PrintBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.totalAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taxTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AdditionalDiscTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtendedCostTaxExcTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DownloadPDFBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DownloadXMLBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaveChangesBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnlockBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceStatusTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceXMLPathTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoicePDFPathTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceNbrTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UploadXMLBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UploadPDFBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaveDocsBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabInfo As System.Windows.Forms.TabPage
    Friend WithEvents DownloadXMLBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents SaveChangesBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents UnlockBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents InvoiceDateLimitTxt As DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SupplierNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents InvoiceStatusTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents InvoiceXMLPathTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents InvoicePDFPathTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents InvoiceNbrTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents UploadXMLBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents InvoiceDateTxt As DateTimePicker
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents UploadPDFBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents DownloadPDFBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents SaveDocsBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents OpenFileDialog2 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents SaveFileDialog2 As SaveFileDialog
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Protected WithEvents totalAmount As Telerik.WinControls.UI.RadTextBox
    Protected WithEvents taxTXT As Telerik.WinControls.UI.RadTextBox
    Protected WithEvents AdditionalDiscTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ExtendedCostTaxExcTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PrintBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
End Class
