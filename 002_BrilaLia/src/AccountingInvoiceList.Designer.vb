<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AccountingInvoiceList
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingInvoiceList))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ExportBTN = New Telerik.WinControls.UI.RadButton()
        Me.LinkUnselectAll = New System.Windows.Forms.LinkLabel()
        Me.LinkSelectAll = New System.Windows.Forms.LinkLabel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SupplierIdCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.FilterByDateCHB = New Telerik.WinControls.UI.RadCheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.StatusIdCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SearchBTN = New Telerik.WinControls.UI.RadButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ExportNCBTN = New Telerik.WinControls.UI.RadButton()
        Me.LinkUnselectAllNC = New System.Windows.Forms.LinkLabel()
        Me.LinkSelectAllNC = New System.Windows.Forms.LinkLabel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountNCTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SupplierIdNCCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.CheckBox1 = New Telerik.WinControls.UI.RadCheckBox()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusIdNCCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchNCTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.SearchNCBTN = New Telerik.WinControls.UI.RadButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.CreatePaynoteBTN = New Telerik.WinControls.UI.RadButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.ExportBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterByDateCHB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusIdCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.ExportNCBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountNCTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdNCCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusIdNCCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchNCTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchNCBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.CreatePaynoteBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(748, 408)
        Me.TabControl1.TabIndex = 21
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(740, 382)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Facturas"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 119)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(734, 260)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(728, 237)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(734, 116)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ExportBTN)
        Me.GroupBox5.Controls.Add(Me.LinkUnselectAll)
        Me.GroupBox5.Controls.Add(Me.LinkSelectAll)
        Me.GroupBox5.Location = New System.Drawing.Point(570, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(163, 98)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Reporte"
        '
        'ExportBTN
        '
        Me.ExportBTN.Location = New System.Drawing.Point(47, 57)
        Me.ExportBTN.Name = "ExportBTN"
        Me.ExportBTN.Size = New System.Drawing.Size(75, 23)
        Me.ExportBTN.TabIndex = 17
        Me.ExportBTN.Text = "Exportar"
        Me.ExportBTN.ThemeName = "Fluent"
        '
        'LinkUnselectAll
        '
        Me.LinkUnselectAll.AutoSize = True
        Me.LinkUnselectAll.Location = New System.Drawing.Point(98, 28)
        Me.LinkUnselectAll.Name = "LinkUnselectAll"
        Me.LinkUnselectAll.Size = New System.Drawing.Size(58, 17)
        Me.LinkUnselectAll.TabIndex = 14
        Me.LinkUnselectAll.TabStop = True
        Me.LinkUnselectAll.Text = "Ninguno"
        '
        'LinkSelectAll
        '
        Me.LinkSelectAll.AutoSize = True
        Me.LinkSelectAll.Location = New System.Drawing.Point(21, 28)
        Me.LinkSelectAll.Name = "LinkSelectAll"
        Me.LinkSelectAll.Size = New System.Drawing.Size(44, 17)
        Me.LinkSelectAll.TabIndex = 13
        Me.LinkSelectAll.TabStop = True
        Me.LinkSelectAll.Text = "Todos"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.TotalAmountTXT)
        Me.GroupBox4.Controls.Add(Me.SupplierIdCBX)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.FilterByDateCHB)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox4.Controls.Add(Me.StatusIdCBX)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.SearchTXT)
        Me.GroupBox4.Controls.Add(Me.SearchBTN)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(558, 98)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Busqueda"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(286, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 18)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Total:"
        Me.Label3.ThemeName = "Fluent"
        '
        'TotalAmountTXT
        '
        Me.TotalAmountTXT.Location = New System.Drawing.Point(326, 69)
        Me.TotalAmountTXT.Name = "TotalAmountTXT"
        Me.TotalAmountTXT.ReadOnly = True
        Me.TotalAmountTXT.Size = New System.Drawing.Size(97, 24)
        Me.TotalAmountTXT.TabIndex = 27
        Me.TotalAmountTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TotalAmountTXT.ThemeName = "Fluent"
        '
        'SupplierIdCBX
        '
        Me.SupplierIdCBX.DropDownAnimationEnabled = True
        Me.SupplierIdCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem4.Text = "Actualizar"
        RadListDataItem5.Text = "Activar"
        RadListDataItem6.Text = "Desactivar"
        Me.SupplierIdCBX.Items.Add(RadListDataItem4)
        Me.SupplierIdCBX.Items.Add(RadListDataItem5)
        Me.SupplierIdCBX.Items.Add(RadListDataItem6)
        Me.SupplierIdCBX.Location = New System.Drawing.Point(87, 40)
        Me.SupplierIdCBX.Name = "SupplierIdCBX"
        Me.SupplierIdCBX.Size = New System.Drawing.Size(121, 24)
        Me.SupplierIdCBX.TabIndex = 25
        Me.SupplierIdCBX.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(22, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 18)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Proveedor:"
        Me.Label2.ThemeName = "Fluent"
        '
        'FilterByDateCHB
        '
        Me.FilterByDateCHB.Location = New System.Drawing.Point(258, 13)
        Me.FilterByDateCHB.Name = "FilterByDateCHB"
        Me.FilterByDateCHB.Size = New System.Drawing.Size(18, 18)
        Me.FilterByDateCHB.TabIndex = 24
        Me.FilterByDateCHB.ThemeName = "Fluent"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(326, 37)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker2.TabIndex = 23
        Me.DateTimePicker2.Value = New Date(2018, 2, 12, 13, 58, 14, 0)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(282, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 18)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Hasta:"
        Me.Label7.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(279, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Desde:"
        Me.Label8.ThemeName = "Fluent"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(326, 11)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker1.TabIndex = 20
        Me.DateTimePicker1.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'StatusIdCBX
        '
        Me.StatusIdCBX.DropDownAnimationEnabled = True
        Me.StatusIdCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.StatusIdCBX.Location = New System.Drawing.Point(87, 69)
        Me.StatusIdCBX.Name = "StatusIdCBX"
        Me.StatusIdCBX.Size = New System.Drawing.Size(121, 24)
        Me.StatusIdCBX.TabIndex = 12
        Me.StatusIdCBX.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(36, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Estatus:"
        Me.Label4.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(38, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        Me.Label1.ThemeName = "Fluent"
        '
        'SearchTXT
        '
        Me.SearchTXT.Location = New System.Drawing.Point(87, 14)
        Me.SearchTXT.Name = "SearchTXT"
        Me.SearchTXT.Size = New System.Drawing.Size(121, 24)
        Me.SearchTXT.TabIndex = 4
        Me.SearchTXT.ThemeName = "Fluent"
        '
        'SearchBTN
        '
        Me.SearchBTN.Location = New System.Drawing.Point(467, 13)
        Me.SearchBTN.Name = "SearchBTN"
        Me.SearchBTN.Size = New System.Drawing.Size(75, 21)
        Me.SearchBTN.TabIndex = 6
        Me.SearchBTN.Text = "Buscar"
        Me.SearchBTN.ThemeName = "Fluent"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(740, 382)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Notas de Crédito"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.DataGridView2)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Location = New System.Drawing.Point(3, 119)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(734, 260)
        Me.GroupBox6.TabIndex = 23
        Me.GroupBox6.TabStop = False
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToOrderColumns = True
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(728, 237)
        Me.DataGridView2.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.GroupBox10)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox7.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(734, 116)
        Me.GroupBox7.TabIndex = 22
        Me.GroupBox7.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox8.Controls.Add(Me.ExportNCBTN)
        Me.GroupBox8.Controls.Add(Me.LinkUnselectAllNC)
        Me.GroupBox8.Controls.Add(Me.LinkSelectAllNC)
        Me.GroupBox8.Location = New System.Drawing.Point(570, 12)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(163, 98)
        Me.GroupBox8.TabIndex = 13
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Reporte"
        '
        'ExportNCBTN
        '
        Me.ExportNCBTN.Location = New System.Drawing.Point(47, 57)
        Me.ExportNCBTN.Name = "ExportNCBTN"
        Me.ExportNCBTN.Size = New System.Drawing.Size(75, 23)
        Me.ExportNCBTN.TabIndex = 17
        Me.ExportNCBTN.Text = "Exportar"
        Me.ExportNCBTN.ThemeName = "Fluent"
        '
        'LinkUnselectAllNC
        '
        Me.LinkUnselectAllNC.AutoSize = True
        Me.LinkUnselectAllNC.Location = New System.Drawing.Point(98, 28)
        Me.LinkUnselectAllNC.Name = "LinkUnselectAllNC"
        Me.LinkUnselectAllNC.Size = New System.Drawing.Size(58, 17)
        Me.LinkUnselectAllNC.TabIndex = 14
        Me.LinkUnselectAllNC.TabStop = True
        Me.LinkUnselectAllNC.Text = "Ninguno"
        '
        'LinkSelectAllNC
        '
        Me.LinkSelectAllNC.AutoSize = True
        Me.LinkSelectAllNC.Location = New System.Drawing.Point(21, 28)
        Me.LinkSelectAllNC.Name = "LinkSelectAllNC"
        Me.LinkSelectAllNC.Size = New System.Drawing.Size(44, 17)
        Me.LinkSelectAllNC.TabIndex = 13
        Me.LinkSelectAllNC.TabStop = True
        Me.LinkSelectAllNC.Text = "Todos"
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox10.Controls.Add(Me.DateTimePicker4)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.TotalAmountNCTXT)
        Me.GroupBox10.Controls.Add(Me.SupplierIdNCCBX)
        Me.GroupBox10.Controls.Add(Me.Label6)
        Me.GroupBox10.Controls.Add(Me.CheckBox1)
        Me.GroupBox10.Controls.Add(Me.DateTimePicker3)
        Me.GroupBox10.Controls.Add(Me.Label9)
        Me.GroupBox10.Controls.Add(Me.Label10)
        Me.GroupBox10.Controls.Add(Me.StatusIdNCCBX)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Controls.Add(Me.SearchNCTxt)
        Me.GroupBox10.Controls.Add(Me.SearchNCBTN)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(558, 98)
        Me.GroupBox10.TabIndex = 11
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Busqueda"
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker4.Location = New System.Drawing.Point(326, 37)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker4.TabIndex = 29
        Me.DateTimePicker4.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(286, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 18)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Total:"
        Me.Label5.ThemeName = "Fluent"
        '
        'TotalAmountNCTXT
        '
        Me.TotalAmountNCTXT.Location = New System.Drawing.Point(326, 69)
        Me.TotalAmountNCTXT.Name = "TotalAmountNCTXT"
        Me.TotalAmountNCTXT.ReadOnly = True
        Me.TotalAmountNCTXT.Size = New System.Drawing.Size(97, 24)
        Me.TotalAmountNCTXT.TabIndex = 27
        Me.TotalAmountNCTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TotalAmountNCTXT.ThemeName = "Fluent"
        '
        'SupplierIdNCCBX
        '
        Me.SupplierIdNCCBX.DropDownAnimationEnabled = True
        Me.SupplierIdNCCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "Actualizar"
        RadListDataItem2.Text = "Activar"
        RadListDataItem3.Text = "Desactivar"
        Me.SupplierIdNCCBX.Items.Add(RadListDataItem1)
        Me.SupplierIdNCCBX.Items.Add(RadListDataItem2)
        Me.SupplierIdNCCBX.Items.Add(RadListDataItem3)
        Me.SupplierIdNCCBX.Location = New System.Drawing.Point(87, 40)
        Me.SupplierIdNCCBX.Name = "SupplierIdNCCBX"
        Me.SupplierIdNCCBX.Size = New System.Drawing.Size(121, 24)
        Me.SupplierIdNCCBX.TabIndex = 25
        Me.SupplierIdNCCBX.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(22, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 18)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Proveedor:"
        Me.Label6.ThemeName = "Fluent"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(258, 13)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(18, 18)
        Me.CheckBox1.TabIndex = 24
        Me.CheckBox1.ThemeName = "Fluent"
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker3.Location = New System.Drawing.Point(326, 11)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker3.TabIndex = 23
        Me.DateTimePicker3.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(282, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 18)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Hasta:"
        Me.Label9.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(279, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 18)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Desde:"
        Me.Label10.ThemeName = "Fluent"
        '
        'StatusIdNCCBX
        '
        Me.StatusIdNCCBX.DropDownAnimationEnabled = True
        Me.StatusIdNCCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.StatusIdNCCBX.Location = New System.Drawing.Point(87, 69)
        Me.StatusIdNCCBX.Name = "StatusIdNCCBX"
        Me.StatusIdNCCBX.Size = New System.Drawing.Size(121, 24)
        Me.StatusIdNCCBX.TabIndex = 12
        Me.StatusIdNCCBX.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(36, 73)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 18)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Estatus:"
        Me.Label11.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(38, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 18)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Buscar:"
        Me.Label12.ThemeName = "Fluent"
        '
        'SearchNCTxt
        '
        Me.SearchNCTxt.Location = New System.Drawing.Point(87, 14)
        Me.SearchNCTxt.Name = "SearchNCTxt"
        Me.SearchNCTxt.Size = New System.Drawing.Size(121, 24)
        Me.SearchNCTxt.TabIndex = 4
        Me.SearchNCTxt.ThemeName = "Fluent"
        '
        'SearchNCBTN
        '
        Me.SearchNCBTN.Location = New System.Drawing.Point(467, 13)
        Me.SearchNCBTN.Name = "SearchNCBTN"
        Me.SearchNCBTN.Size = New System.Drawing.Size(75, 21)
        Me.SearchNCBTN.TabIndex = 6
        Me.SearchNCBTN.Text = "Buscar"
        Me.SearchNCBTN.ThemeName = "Fluent"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(740, 382)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Ordenes Compra"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(740, 382)
        Me.Panel1.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CreatePaynoteBTN)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox9.Location = New System.Drawing.Point(0, 408)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(748, 40)
        Me.GroupBox9.TabIndex = 20
        Me.GroupBox9.TabStop = False
        '
        'CreatePaynoteBTN
        '
        Me.CreatePaynoteBTN.Location = New System.Drawing.Point(567, 10)
        Me.CreatePaynoteBTN.Name = "CreatePaynoteBTN"
        Me.CreatePaynoteBTN.Size = New System.Drawing.Size(155, 23)
        Me.CreatePaynoteBTN.TabIndex = 18
        Me.CreatePaynoteBTN.Text = "Realizar pago"
        Me.CreatePaynoteBTN.ThemeName = "Fluent"
        '
        'AccountingInvoiceList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(748, 448)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox9)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingInvoiceList"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Listado de Facturas"
        Me.ThemeName = "Fluent"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.ExportBTN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterByDateCHB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusIdCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchBTN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.ExportNCBTN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountNCTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdNCCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusIdNCCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchNCTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchNCBTN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.CreatePaynoteBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents ExportBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkUnselectAll As LinkLabel
    Friend WithEvents LinkSelectAll As LinkLabel
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SupplierIdCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FilterByDateCHB As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents StatusIdCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SearchBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents ExportNCBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkUnselectAllNC As LinkLabel
    Friend WithEvents LinkSelectAllNC As LinkLabel
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents DateTimePicker4 As DateTimePicker
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountNCTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SupplierIdNCCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CheckBox1 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker3 As DateTimePicker
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusIdNCCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchNCTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SearchNCBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents CreatePaynoteBTN As Telerik.WinControls.UI.RadButton
End Class
