<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingPaymentForm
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
        Dim RadListDataItem26 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingPaymentForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.PaymentFormCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.BankNameCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.InvoiceNbrTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.AmountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.ApIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentFormCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BankNameCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceNbrTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ApIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CommentsTXT)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ReferenceTXT)
        Me.GroupBox1.Controls.Add(Me.PaymentFormCB)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.BankNameCB)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.InvoiceNbrTXT)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.AmountTXT)
        Me.GroupBox1.Controls.Add(Me.ApIdTXT)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(277, 250)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 18)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Comentarios"
        Me.Label7.ThemeName = "Fluent"
        '
        'CommentsTXT
        '
        Me.CommentsTXT.Location = New System.Drawing.Point(96, 175)
        Me.CommentsTXT.Multiline = True
        Me.CommentsTXT.Name = "CommentsTXT"
        Me.CommentsTXT.RootElement.StretchVertically = True
        Me.CommentsTXT.Size = New System.Drawing.Size(125, 69)
        Me.CommentsTXT.TabIndex = 13
        Me.CommentsTXT.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(28, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 18)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Referencia:"
        Me.Label6.ThemeName = "Fluent"
        '
        'ReferenceTXT
        '
        Me.ReferenceTXT.Location = New System.Drawing.Point(96, 149)
        Me.ReferenceTXT.Name = "ReferenceTXT"
        Me.ReferenceTXT.Size = New System.Drawing.Size(125, 24)
        Me.ReferenceTXT.TabIndex = 11
        Me.ReferenceTXT.ThemeName = "Fluent"
        '
        'PaymentFormCB
        '
        Me.PaymentFormCB.DropDownAnimationEnabled = True
        Me.PaymentFormCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.PaymentFormCB.Location = New System.Drawing.Point(96, 122)
        Me.PaymentFormCB.Name = "PaymentFormCB"
        Me.PaymentFormCB.Size = New System.Drawing.Size(125, 24)
        Me.PaymentFormCB.TabIndex = 10
        Me.PaymentFormCB.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(46, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "F.Pago:"
        Me.Label5.ThemeName = "Fluent"
        '
        'BankNameCB
        '
        Me.BankNameCB.DropDownAnimationEnabled = True
        Me.BankNameCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem26.Text = "Bancomer"
        Me.BankNameCB.Items.Add(RadListDataItem26)
        Me.BankNameCB.Location = New System.Drawing.Point(96, 95)
        Me.BankNameCB.Name = "BankNameCB"
        Me.BankNameCB.Size = New System.Drawing.Size(125, 24)
        Me.BankNameCB.TabIndex = 8
        Me.BankNameCB.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(49, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Banco:"
        Me.Label4.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "NoFactura:"
        Me.Label3.ThemeName = "Fluent"
        '
        'InvoiceNbrTXT
        '
        Me.InvoiceNbrTXT.Location = New System.Drawing.Point(96, 69)
        Me.InvoiceNbrTXT.Name = "InvoiceNbrTXT"
        Me.InvoiceNbrTXT.Size = New System.Drawing.Size(125, 24)
        Me.InvoiceNbrTXT.TabIndex = 4
        Me.InvoiceNbrTXT.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(50, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Monto:"
        Me.Label2.ThemeName = "Fluent"
        '
        'AmountTXT
        '
        Me.AmountTXT.Location = New System.Drawing.Point(96, 43)
        Me.AmountTXT.Name = "AmountTXT"
        Me.AmountTXT.Size = New System.Drawing.Size(125, 24)
        Me.AmountTXT.TabIndex = 2
        Me.AmountTXT.ThemeName = "Fluent"
        '
        'ApIdTXT
        '
        Me.ApIdTXT.Location = New System.Drawing.Point(96, 17)
        Me.ApIdTXT.Name = "ApIdTXT"
        Me.ApIdTXT.Size = New System.Drawing.Size(125, 24)
        Me.ApIdTXT.TabIndex = 1
        Me.ApIdTXT.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(41, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "#AP_iD:"
        Me.Label1.ThemeName = "Fluent"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(0, 250)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(277, 46)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(6, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancelar"
        Me.Button2.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(190, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Guardar"
        Me.Button1.ThemeName = "Fluent"
        '
        'AccountingPaymentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(277, 296)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingPaymentForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Nuevo Pago"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentFormCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BankNameCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceNbrTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ApIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents BankNameCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents InvoiceNbrTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AmountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ApIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PaymentFormCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
End Class
