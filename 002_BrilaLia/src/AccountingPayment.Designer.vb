<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingPayment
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
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingPayment))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.payTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.taxTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.subtotalTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.discount_dpp = New Telerik.WinControls.UI.RadTextBox()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.CreditNoteCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CloseBTN = New Telerik.WinControls.UI.RadButton()
        Me.SavePayBTN = New Telerik.WinControls.UI.RadButton()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierNameTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.AdvanceSupplierNameCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Anticipos = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.InvoicePDFPathTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.UploadPDFTXT = New Telerik.WinControls.UI.RadButton()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.PaymentMethodCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.BankNameCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.AmountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.payTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.taxTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.subtotalTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.discount_dpp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CreditNoteCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.CloseBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavePayBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AdvanceSupplierNameCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Anticipos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoicePDFPathTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UploadPDFTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentMethodCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BankNameCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.payTXT)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.taxTXT)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.subtotalTXT)
        Me.GroupBox1.Controls.Add(Me.discount_dpp)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.CreditNoteCBX)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SupplierNameTXT)
        Me.GroupBox1.Controls.Add(Me.AdvanceSupplierNameCBX)
        Me.GroupBox1.Controls.Add(Me.Anticipos)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.InvoicePDFPathTXT)
        Me.GroupBox1.Controls.Add(Me.UploadPDFTXT)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CommentsTXT)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ReferenceTXT)
        Me.GroupBox1.Controls.Add(Me.PaymentMethodCBX)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.BankNameCBX)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.AmountTXT)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(310, 454)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(48, 226)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 18)
        Me.Label13.TabIndex = 100
        Me.Label13.Text = "Pago : "
        Me.Label13.ThemeName = "Fluent"
        '
        'payTXT
        '
        Me.payTXT.Location = New System.Drawing.Point(95, 223)
        Me.payTXT.Name = "payTXT"
        Me.payTXT.Size = New System.Drawing.Size(202, 24)
        Me.payTXT.TabIndex = 99
        Me.payTXT.ThemeName = "Fluent"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(31, 174)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 18)
        Me.Label12.TabIndex = 98
        Me.Label12.Text = "Impuesto : "
        Me.Label12.ThemeName = "Fluent"
        '
        'taxTXT
        '
        Me.taxTXT.Location = New System.Drawing.Point(94, 171)
        Me.taxTXT.Name = "taxTXT"
        Me.taxTXT.ReadOnly = True
        Me.taxTXT.Size = New System.Drawing.Size(202, 24)
        Me.taxTXT.TabIndex = 97
        Me.taxTXT.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(34, 148)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 18)
        Me.Label11.TabIndex = 96
        Me.Label11.Text = "Subtotal : "
        Me.Label11.ThemeName = "Fluent"
        '
        'subtotalTXT
        '
        Me.subtotalTXT.Location = New System.Drawing.Point(94, 145)
        Me.subtotalTXT.Name = "subtotalTXT"
        Me.subtotalTXT.ReadOnly = True
        Me.subtotalTXT.Size = New System.Drawing.Size(202, 24)
        Me.subtotalTXT.TabIndex = 95
        Me.subtotalTXT.ThemeName = "Fluent"
        '
        'discount_dpp
        '
        Me.discount_dpp.Location = New System.Drawing.Point(94, 119)
        Me.discount_dpp.Name = "discount_dpp"
        Me.discount_dpp.Size = New System.Drawing.Size(154, 24)
        Me.discount_dpp.TabIndex = 94
        Me.discount_dpp.Text = "0"
        Me.discount_dpp.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(31, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 18)
        Me.Label10.TabIndex = 93
        Me.Label10.Text = "Dto DPP : "
        Me.Label10.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(254, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 18)
        Me.Label9.TabIndex = 92
        Me.Label9.Text = " % "
        Me.Label9.ThemeName = "Fluent"
        '
        'CreditNoteCBX
        '
        Me.CreditNoteCBX.DropDownAnimationEnabled = True
        Me.CreditNoteCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CreditNoteCBX.Location = New System.Drawing.Point(95, 350)
        Me.CreditNoteCBX.Name = "CreditNoteCBX"
        Me.CreditNoteCBX.Size = New System.Drawing.Size(201, 24)
        Me.CreditNoteCBX.TabIndex = 87
        Me.CreditNoteCBX.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 353)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 18)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Nota Credito :"
        Me.Label1.ThemeName = "Fluent"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CloseBTN)
        Me.GroupBox2.Controls.Add(Me.SavePayBTN)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(3, 405)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(304, 46)
        Me.GroupBox2.TabIndex = 85
        Me.GroupBox2.TabStop = False
        '
        'CloseBTN
        '
        Me.CloseBTN.Location = New System.Drawing.Point(6, 17)
        Me.CloseBTN.Name = "CloseBTN"
        Me.CloseBTN.Size = New System.Drawing.Size(75, 23)
        Me.CloseBTN.TabIndex = 1
        Me.CloseBTN.Text = "Cancelar"
        Me.CloseBTN.ThemeName = "Fluent"
        '
        'SavePayBTN
        '
        Me.SavePayBTN.Location = New System.Drawing.Point(223, 19)
        Me.SavePayBTN.Name = "SavePayBTN"
        Me.SavePayBTN.Size = New System.Drawing.Size(75, 23)
        Me.SavePayBTN.TabIndex = 0
        Me.SavePayBTN.Text = "Guardar"
        Me.SavePayBTN.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(23, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 18)
        Me.Label3.TabIndex = 84
        Me.Label3.Text = "Proveedor : "
        Me.Label3.ThemeName = "Fluent"
        '
        'SupplierNameTXT
        '
        Me.SupplierNameTXT.Location = New System.Drawing.Point(96, 12)
        Me.SupplierNameTXT.Name = "SupplierNameTXT"
        Me.SupplierNameTXT.ReadOnly = True
        Me.SupplierNameTXT.Size = New System.Drawing.Size(202, 24)
        Me.SupplierNameTXT.TabIndex = 83
        Me.SupplierNameTXT.ThemeName = "Fluent"
        '
        'AdvanceSupplierNameCBX
        '
        Me.AdvanceSupplierNameCBX.DropDownAnimationEnabled = True
        Me.AdvanceSupplierNameCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "Bancomer"
        Me.AdvanceSupplierNameCBX.Items.Add(RadListDataItem1)
        Me.AdvanceSupplierNameCBX.Location = New System.Drawing.Point(95, 92)
        Me.AdvanceSupplierNameCBX.Name = "AdvanceSupplierNameCBX"
        Me.AdvanceSupplierNameCBX.Size = New System.Drawing.Size(201, 24)
        Me.AdvanceSupplierNameCBX.TabIndex = 82
        Me.AdvanceSupplierNameCBX.ThemeName = "Fluent"
        '
        'Anticipos
        '
        Me.Anticipos.Location = New System.Drawing.Point(29, 95)
        Me.Anticipos.Name = "Anticipos"
        Me.Anticipos.Size = New System.Drawing.Size(61, 18)
        Me.Anticipos.TabIndex = 81
        Me.Anticipos.Text = "Anticipos : "
        Me.Anticipos.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(18, 380)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 18)
        Me.Label8.TabIndex = 80
        Me.Label8.Text = "FacturaPDF : "
        Me.Label8.ThemeName = "Fluent"
        '
        'InvoicePDFPathTXT
        '
        Me.InvoicePDFPathTXT.Location = New System.Drawing.Point(95, 377)
        Me.InvoicePDFPathTXT.Name = "InvoicePDFPathTXT"
        Me.InvoicePDFPathTXT.ReadOnly = True
        Me.InvoicePDFPathTXT.Size = New System.Drawing.Size(154, 24)
        Me.InvoicePDFPathTXT.TabIndex = 54
        Me.InvoicePDFPathTXT.ThemeName = "Fluent"
        '
        'UploadPDFTXT
        '
        Me.UploadPDFTXT.Location = New System.Drawing.Point(254, 376)
        Me.UploadPDFTXT.Name = "UploadPDFTXT"
        Me.UploadPDFTXT.Size = New System.Drawing.Size(42, 20)
        Me.UploadPDFTXT.TabIndex = 53
        Me.UploadPDFTXT.Text = "PDF"
        Me.UploadPDFTXT.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(17, 278)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 18)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Comentarios : "
        Me.Label7.ThemeName = "Fluent"
        '
        'CommentsTXT
        '
        Me.CommentsTXT.Location = New System.Drawing.Point(95, 275)
        Me.CommentsTXT.Multiline = True
        Me.CommentsTXT.Name = "CommentsTXT"
        Me.CommentsTXT.RootElement.StretchVertically = True
        Me.CommentsTXT.Size = New System.Drawing.Size(202, 69)
        Me.CommentsTXT.TabIndex = 13
        Me.CommentsTXT.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(23, 252)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 18)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Referencia : "
        Me.Label6.ThemeName = "Fluent"
        '
        'ReferenceTXT
        '
        Me.ReferenceTXT.Location = New System.Drawing.Point(94, 249)
        Me.ReferenceTXT.Name = "ReferenceTXT"
        Me.ReferenceTXT.Size = New System.Drawing.Size(202, 24)
        Me.ReferenceTXT.TabIndex = 11
        Me.ReferenceTXT.ThemeName = "Fluent"
        '
        'PaymentMethodCBX
        '
        Me.PaymentMethodCBX.DropDownAnimationEnabled = True
        Me.PaymentMethodCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.PaymentMethodCBX.Location = New System.Drawing.Point(94, 38)
        Me.PaymentMethodCBX.Name = "PaymentMethodCBX"
        Me.PaymentMethodCBX.Size = New System.Drawing.Size(203, 24)
        Me.PaymentMethodCBX.TabIndex = 10
        Me.PaymentMethodCBX.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Medio de Pago :"
        Me.Label5.ThemeName = "Fluent"
        '
        'BankNameCBX
        '
        Me.BankNameCBX.DropDownAnimationEnabled = True
        Me.BankNameCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem2.Text = "Bancomer"
        Me.BankNameCBX.Items.Add(RadListDataItem2)
        Me.BankNameCBX.Location = New System.Drawing.Point(94, 65)
        Me.BankNameCBX.Name = "BankNameCBX"
        Me.BankNameCBX.Size = New System.Drawing.Size(202, 24)
        Me.BankNameCBX.TabIndex = 8
        Me.BankNameCBX.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(44, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Banco :"
        Me.Label4.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(49, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Total : "
        Me.Label2.ThemeName = "Fluent"
        '
        'AmountTXT
        '
        Me.AmountTXT.Location = New System.Drawing.Point(94, 197)
        Me.AmountTXT.Name = "AmountTXT"
        Me.AmountTXT.ReadOnly = True
        Me.AmountTXT.Size = New System.Drawing.Size(202, 24)
        Me.AmountTXT.TabIndex = 2
        Me.AmountTXT.ThemeName = "Fluent"
        '
        'AccountingPayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(310, 454)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingPayment"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Nuevo Pago"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.payTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taxTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.subtotalTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.discount_dpp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CreditNoteCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.CloseBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavePayBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AdvanceSupplierNameCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Anticipos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoicePDFPathTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UploadPDFTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentMethodCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BankNameCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents payTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents taxTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents subtotalTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents discount_dpp As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CreditNoteCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CloseBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents SavePayBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierNameTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents AdvanceSupplierNameCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Anticipos As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents InvoicePDFPathTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents UploadPDFTXT As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PaymentMethodCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BankNameCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AmountTXT As Telerik.WinControls.UI.RadTextBox
End Class
