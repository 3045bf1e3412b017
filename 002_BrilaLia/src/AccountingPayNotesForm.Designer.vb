<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingPayNotesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingPayNotesForm))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabInfo = New System.Windows.Forms.TabPage()
        Me.PayNoteStatusIdTxt = New Telerik.WinControls.UI.RadLabel()
        Me.Button4 = New Telerik.WinControls.UI.RadButton()
        Me.InvoiceXMLPathTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.InvoiceDateTxt = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.InvoicePDFPathTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.InvoiceNbrTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.PayNoteStatusCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.SupplierIdTxt = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ExtendedCostTaxExcTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusNameTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.Label19 = New Telerik.WinControls.UI.RadLabel()
        Me.DateCreatedTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.PayNoteIdTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label15 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LoadLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.NewOCTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabInfo.SuspendLayout()
        CType(Me.PayNoteStatusIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceXMLPathTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoicePDFPathTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceNbrTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PayNoteStatusCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtendedCostTaxExcTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusNameTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateCreatedTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PayNoteIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.LoadLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NewOCTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 164)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox3.Size = New System.Drawing.Size(810, 278)
        Me.GroupBox3.TabIndex = 9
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Size = New System.Drawing.Size(810, 164)
        Me.GroupBox1.TabIndex = 7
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
        Me.TabInfo.Controls.Add(Me.PayNoteStatusIdTxt)
        Me.TabInfo.Controls.Add(Me.Button4)
        Me.TabInfo.Controls.Add(Me.InvoiceXMLPathTxt)
        Me.TabInfo.Controls.Add(Me.Label6)
        Me.TabInfo.Controls.Add(Me.InvoiceDateTxt)
        Me.TabInfo.Controls.Add(Me.Label5)
        Me.TabInfo.Controls.Add(Me.InvoicePDFPathTxt)
        Me.TabInfo.Controls.Add(Me.Label4)
        Me.TabInfo.Controls.Add(Me.InvoiceNbrTxt)
        Me.TabInfo.Controls.Add(Me.Button3)
        Me.TabInfo.Controls.Add(Me.Label3)
        Me.TabInfo.Controls.Add(Me.Label2)
        Me.TabInfo.Controls.Add(Me.PayNoteStatusCB)
        Me.TabInfo.Controls.Add(Me.SupplierIdTxt)
        Me.TabInfo.Controls.Add(Me.SupplierNameTxt)
        Me.TabInfo.Controls.Add(Me.ExtendedCostTaxExcTXT)
        Me.TabInfo.Controls.Add(Me.Label14)
        Me.TabInfo.Controls.Add(Me.Label12)
        Me.TabInfo.Controls.Add(Me.StatusNameTXT)
        Me.TabInfo.Controls.Add(Me.Label20)
        Me.TabInfo.Controls.Add(Me.CommentsTXT)
        Me.TabInfo.Controls.Add(Me.Label21)
        Me.TabInfo.Controls.Add(Me.Label19)
        Me.TabInfo.Controls.Add(Me.DateCreatedTXT)
        Me.TabInfo.Controls.Add(Me.PayNoteIdTxt)
        Me.TabInfo.Controls.Add(Me.Label15)
        Me.TabInfo.Location = New System.Drawing.Point(4, 22)
        Me.TabInfo.Margin = New System.Windows.Forms.Padding(1)
        Me.TabInfo.Name = "TabInfo"
        Me.TabInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInfo.Size = New System.Drawing.Size(800, 119)
        Me.TabInfo.TabIndex = 0
        Me.TabInfo.Text = "Info"
        '
        'PayNoteStatusIdTxt
        '
        Me.PayNoteStatusIdTxt.Location = New System.Drawing.Point(542, 66)
        Me.PayNoteStatusIdTxt.Name = "PayNoteStatusIdTxt"
        Me.PayNoteStatusIdTxt.Size = New System.Drawing.Size(12, 18)
        Me.PayNoteStatusIdTxt.TabIndex = 42
        Me.PayNoteStatusIdTxt.Text = "0"
        Me.PayNoteStatusIdTxt.ThemeName = "Fluent"
        Me.PayNoteStatusIdTxt.Visible = False
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(383, 88)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(42, 20)
        Me.Button4.TabIndex = 41
        Me.Button4.Text = "XML"
        Me.Button4.ThemeName = "Fluent"
        '
        'InvoiceXMLPathTxt
        '
        Me.InvoiceXMLPathTxt.Location = New System.Drawing.Point(304, 88)
        Me.InvoiceXMLPathTxt.Name = "InvoiceXMLPathTxt"
        Me.InvoiceXMLPathTxt.ReadOnly = True
        Me.InvoiceXMLPathTxt.Size = New System.Drawing.Size(73, 24)
        Me.InvoiceXMLPathTxt.TabIndex = 40
        Me.InvoiceXMLPathTxt.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(230, 91)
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
        Me.InvoiceDateTxt.Location = New System.Drawing.Point(304, 36)
        Me.InvoiceDateTxt.Name = "InvoiceDateTxt"
        Me.InvoiceDateTxt.Size = New System.Drawing.Size(121, 20)
        Me.InvoiceDateTxt.TabIndex = 38
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(222, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 18)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "FechaFactura:"
        Me.Label5.ThemeName = "Fluent"
        '
        'InvoicePDFPathTxt
        '
        Me.InvoicePDFPathTxt.Location = New System.Drawing.Point(304, 63)
        Me.InvoicePDFPathTxt.Name = "InvoicePDFPathTxt"
        Me.InvoicePDFPathTxt.ReadOnly = True
        Me.InvoicePDFPathTxt.Size = New System.Drawing.Size(73, 24)
        Me.InvoicePDFPathTxt.TabIndex = 36
        Me.InvoicePDFPathTxt.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(231, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 18)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "FacturaPDF:"
        Me.Label4.ThemeName = "Fluent"
        '
        'InvoiceNbrTxt
        '
        Me.InvoiceNbrTxt.Location = New System.Drawing.Point(304, 10)
        Me.InvoiceNbrTxt.Name = "InvoiceNbrTxt"
        Me.InvoiceNbrTxt.ReadOnly = True
        Me.InvoiceNbrTxt.Size = New System.Drawing.Size(121, 24)
        Me.InvoiceNbrTxt.TabIndex = 34
        Me.InvoiceNbrTxt.ThemeName = "Fluent"
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(383, 63)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(42, 20)
        Me.Button3.TabIndex = 33
        Me.Button3.Text = "PDF"
        Me.Button3.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(235, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 18)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "No.Factura:"
        Me.Label3.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 18)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Cambio Estatus:"
        Me.Label2.ThemeName = "Fluent"
        '
        'PayNoteStatusCB
        '
        Me.PayNoteStatusCB.DropDownAnimationEnabled = True
        Me.PayNoteStatusCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.PayNoteStatusCB.Location = New System.Drawing.Point(95, 35)
        Me.PayNoteStatusCB.Name = "PayNoteStatusCB"
        Me.PayNoteStatusCB.Size = New System.Drawing.Size(121, 24)
        Me.PayNoteStatusCB.TabIndex = 30
        Me.PayNoteStatusCB.ThemeName = "Fluent"
        '
        'SupplierIdTxt
        '
        Me.SupplierIdTxt.Location = New System.Drawing.Point(13, 16)
        Me.SupplierIdTxt.Name = "SupplierIdTxt"
        Me.SupplierIdTxt.Size = New System.Drawing.Size(12, 18)
        Me.SupplierIdTxt.TabIndex = 29
        Me.SupplierIdTxt.Text = "0"
        Me.SupplierIdTxt.ThemeName = "Fluent"
        Me.SupplierIdTxt.Visible = False
        '
        'SupplierNameTxt
        '
        Me.SupplierNameTxt.Location = New System.Drawing.Point(95, 10)
        Me.SupplierNameTxt.Name = "SupplierNameTxt"
        Me.SupplierNameTxt.ReadOnly = True
        Me.SupplierNameTxt.Size = New System.Drawing.Size(121, 24)
        Me.SupplierNameTxt.TabIndex = 25
        Me.SupplierNameTxt.ThemeName = "Fluent"
        '
        'ExtendedCostTaxExcTXT
        '
        Me.ExtendedCostTaxExcTXT.Location = New System.Drawing.Point(638, 88)
        Me.ExtendedCostTaxExcTXT.Name = "ExtendedCostTaxExcTXT"
        Me.ExtendedCostTaxExcTXT.ReadOnly = True
        Me.ExtendedCostTaxExcTXT.Size = New System.Drawing.Size(121, 24)
        Me.ExtendedCostTaxExcTXT.TabIndex = 13
        Me.ExtendedCostTaxExcTXT.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(564, 91)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 18)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Total(s/IVA):"
        Me.Label14.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(30, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 18)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Proveedor:"
        Me.Label12.ThemeName = "Fluent"
        '
        'StatusNameTXT
        '
        Me.StatusNameTXT.Location = New System.Drawing.Point(638, 62)
        Me.StatusNameTXT.Name = "StatusNameTXT"
        Me.StatusNameTXT.ReadOnly = True
        Me.StatusNameTXT.Size = New System.Drawing.Size(121, 24)
        Me.StatusNameTXT.TabIndex = 12
        Me.StatusNameTXT.ThemeName = "Fluent"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(587, 65)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(44, 18)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "Estatus:"
        Me.Label20.ThemeName = "Fluent"
        '
        'CommentsTXT
        '
        Me.CommentsTXT.Location = New System.Drawing.Point(95, 66)
        Me.CommentsTXT.Multiline = True
        Me.CommentsTXT.Name = "CommentsTXT"
        Me.CommentsTXT.RootElement.StretchVertically = True
        Me.CommentsTXT.Size = New System.Drawing.Size(121, 43)
        Me.CommentsTXT.TabIndex = 5
        Me.CommentsTXT.ThemeName = "Fluent"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(21, 70)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 18)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Comentarios:"
        Me.Label21.ThemeName = "Fluent"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(589, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 18)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "#Pago:"
        Me.Label19.ThemeName = "Fluent"
        '
        'DateCreatedTXT
        '
        Me.DateCreatedTXT.Location = New System.Drawing.Point(638, 36)
        Me.DateCreatedTXT.Name = "DateCreatedTXT"
        Me.DateCreatedTXT.ReadOnly = True
        Me.DateCreatedTXT.Size = New System.Drawing.Size(121, 24)
        Me.DateCreatedTXT.TabIndex = 10
        Me.DateCreatedTXT.ThemeName = "Fluent"
        '
        'PayNoteIdTxt
        '
        Me.PayNoteIdTxt.Location = New System.Drawing.Point(638, 10)
        Me.PayNoteIdTxt.Name = "PayNoteIdTxt"
        Me.PayNoteIdTxt.ReadOnly = True
        Me.PayNoteIdTxt.Size = New System.Drawing.Size(121, 24)
        Me.PayNoteIdTxt.TabIndex = 9
        Me.PayNoteIdTxt.ThemeName = "Fluent"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(547, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 18)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Fecha Creación:"
        Me.Label15.ThemeName = "Fluent"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LoadLbl)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.NewOCTxt)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(0, 442)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(810, 46)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        '
        'LoadLbl
        '
        Me.LoadLbl.Location = New System.Drawing.Point(595, 19)
        Me.LoadLbl.Name = "LoadLbl"
        Me.LoadLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadLbl.TabIndex = 29
        Me.LoadLbl.Text = "0"
        Me.LoadLbl.ThemeName = "Fluent"
        Me.LoadLbl.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(689, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Guardar"
        Me.Button1.ThemeName = "Fluent"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(167, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(54, 23)
        Me.Button2.TabIndex = 28
        Me.Button2.Text = "Ok"
        Me.Button2.ThemeName = "Fluent"
        '
        'NewOCTxt
        '
        Me.NewOCTxt.Location = New System.Drawing.Point(89, 19)
        Me.NewOCTxt.Name = "NewOCTxt"
        Me.NewOCTxt.Size = New System.Drawing.Size(72, 24)
        Me.NewOCTxt.TabIndex = 27
        Me.NewOCTxt.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 18)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Agregar OC:"
        Me.Label1.ThemeName = "Fluent"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'AccountingPayNotesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(810, 488)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingPayNotesForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Pagos a detalle"
        Me.ThemeName = "Fluent"
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabInfo.ResumeLayout(False)
        Me.TabInfo.PerformLayout()
        CType(Me.PayNoteStatusIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceXMLPathTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoicePDFPathTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceNbrTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PayNoteStatusCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtendedCostTaxExcTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusNameTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateCreatedTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PayNoteIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.LoadLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NewOCTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabInfo As TabPage
    Friend WithEvents ExtendedCostTaxExcTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusNameTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label21 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label19 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateCreatedTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PayNoteIdTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label15 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents SupplierNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents NewOCTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdTxt As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PayNoteStatusCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents InvoiceNbrTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents InvoicePDFPathTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents InvoiceDateTxt As DateTimePicker
    Friend WithEvents Button4 As Telerik.WinControls.UI.RadButton
    Friend WithEvents InvoiceXMLPathTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents OpenFileDialog2 As OpenFileDialog
    Friend WithEvents PayNoteStatusIdTxt As Telerik.WinControls.UI.RadLabel
End Class
