<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupplierForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SupplierForm))
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.SupplierTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.ContactPhoneTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ContactEmailTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ContactNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.PhoneTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ZipCodeTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Address3Txt = New Telerik.WinControls.UI.RadTextBox()
        Me.Address2Txt = New Telerik.WinControls.UI.RadTextBox()
        Me.Address1Txt = New Telerik.WinControls.UI.RadTextBox()
        Me.FiscalNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SupplierTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactPhoneTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactEmailTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhoneTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZipCodeTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Address3Txt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Address2Txt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Address1Txt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FiscalNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(76, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nombre:"
        Me.Label1.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(46, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nombre Fiscal:"
        Me.Label2.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(59, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Direccion 1:"
        Me.Label3.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(59, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Direccion 2:"
        Me.Label4.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(59, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 18)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Direccion 3:"
        Me.Label5.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(48, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 18)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Codigo Postal:"
        Me.Label6.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(71, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 18)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Telefono:"
        Me.Label7.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(294, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 18)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Contacto:"
        Me.Label8.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(249, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 18)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Telefono Contacto:"
        Me.Label9.ThemeName = "Fluent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(266, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 18)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Email Contacto:"
        Me.Label10.ThemeName = "Fluent"
        '
        'SupplierNameTxt
        '
        Me.SupplierNameTxt.Location = New System.Drawing.Point(129, 15)
        Me.SupplierNameTxt.Name = "SupplierNameTxt"
        Me.SupplierNameTxt.Size = New System.Drawing.Size(100, 24)
        Me.SupplierNameTxt.TabIndex = 10
        Me.SupplierNameTxt.ThemeName = "Fluent"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(483, 254)
        Me.TabControl1.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.SupplierTypeCB)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.ContactPhoneTxt)
        Me.TabPage1.Controls.Add(Me.ContactEmailTxt)
        Me.TabPage1.Controls.Add(Me.ContactNameTxt)
        Me.TabPage1.Controls.Add(Me.PhoneTxt)
        Me.TabPage1.Controls.Add(Me.ZipCodeTxt)
        Me.TabPage1.Controls.Add(Me.Address3Txt)
        Me.TabPage1.Controls.Add(Me.Address2Txt)
        Me.TabPage1.Controls.Add(Me.Address1Txt)
        Me.TabPage1.Controls.Add(Me.FiscalNameTxt)
        Me.TabPage1.Controls.Add(Me.SupplierNameTxt)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(475, 228)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Informacion"
        '
        'SupplierTypeCB
        '
        Me.SupplierTypeCB.DropDownAnimationEnabled = True
        Me.SupplierTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.SupplierTypeCB.Location = New System.Drawing.Point(353, 93)
        Me.SupplierTypeCB.Name = "SupplierTypeCB"
        Me.SupplierTypeCB.Size = New System.Drawing.Size(100, 24)
        Me.SupplierTypeCB.TabIndex = 21
        Me.SupplierTypeCB.ThemeName = "Fluent"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(264, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 18)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Tipo Proveedor:"
        Me.Label11.ThemeName = "Fluent"
        '
        'ContactPhoneTxt
        '
        Me.ContactPhoneTxt.Location = New System.Drawing.Point(353, 67)
        Me.ContactPhoneTxt.Name = "ContactPhoneTxt"
        Me.ContactPhoneTxt.Size = New System.Drawing.Size(100, 24)
        Me.ContactPhoneTxt.TabIndex = 19
        Me.ContactPhoneTxt.ThemeName = "Fluent"
        '
        'ContactEmailTxt
        '
        Me.ContactEmailTxt.Location = New System.Drawing.Point(353, 41)
        Me.ContactEmailTxt.Name = "ContactEmailTxt"
        Me.ContactEmailTxt.Size = New System.Drawing.Size(100, 24)
        Me.ContactEmailTxt.TabIndex = 18
        Me.ContactEmailTxt.ThemeName = "Fluent"
        '
        'ContactNameTxt
        '
        Me.ContactNameTxt.Location = New System.Drawing.Point(353, 15)
        Me.ContactNameTxt.Name = "ContactNameTxt"
        Me.ContactNameTxt.Size = New System.Drawing.Size(100, 24)
        Me.ContactNameTxt.TabIndex = 17
        Me.ContactNameTxt.ThemeName = "Fluent"
        '
        'PhoneTxt
        '
        Me.PhoneTxt.Location = New System.Drawing.Point(129, 171)
        Me.PhoneTxt.Name = "PhoneTxt"
        Me.PhoneTxt.Size = New System.Drawing.Size(100, 24)
        Me.PhoneTxt.TabIndex = 16
        Me.PhoneTxt.ThemeName = "Fluent"
        '
        'ZipCodeTxt
        '
        Me.ZipCodeTxt.Location = New System.Drawing.Point(129, 145)
        Me.ZipCodeTxt.Name = "ZipCodeTxt"
        Me.ZipCodeTxt.Size = New System.Drawing.Size(100, 24)
        Me.ZipCodeTxt.TabIndex = 15
        Me.ZipCodeTxt.ThemeName = "Fluent"
        '
        'Address3Txt
        '
        Me.Address3Txt.Location = New System.Drawing.Point(129, 119)
        Me.Address3Txt.Name = "Address3Txt"
        Me.Address3Txt.Size = New System.Drawing.Size(100, 24)
        Me.Address3Txt.TabIndex = 14
        Me.Address3Txt.ThemeName = "Fluent"
        '
        'Address2Txt
        '
        Me.Address2Txt.Location = New System.Drawing.Point(129, 93)
        Me.Address2Txt.Name = "Address2Txt"
        Me.Address2Txt.Size = New System.Drawing.Size(100, 24)
        Me.Address2Txt.TabIndex = 13
        Me.Address2Txt.ThemeName = "Fluent"
        '
        'Address1Txt
        '
        Me.Address1Txt.Location = New System.Drawing.Point(129, 67)
        Me.Address1Txt.Name = "Address1Txt"
        Me.Address1Txt.Size = New System.Drawing.Size(100, 24)
        Me.Address1Txt.TabIndex = 12
        Me.Address1Txt.ThemeName = "Fluent"
        '
        'FiscalNameTxt
        '
        Me.FiscalNameTxt.Location = New System.Drawing.Point(129, 41)
        Me.FiscalNameTxt.Name = "FiscalNameTxt"
        Me.FiscalNameTxt.Size = New System.Drawing.Size(100, 24)
        Me.FiscalNameTxt.TabIndex = 11
        Me.FiscalNameTxt.ThemeName = "Fluent"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 254)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(483, 57)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 22)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancelar"
        Me.Button2.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(396, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Crear"
        Me.Button1.ThemeName = "Fluent"
        '
        'SupplierForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(483, 311)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SupplierForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Proveedor"
        Me.ThemeName = "Fluent"
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.SupplierTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactPhoneTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactEmailTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhoneTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZipCodeTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Address3Txt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Address2Txt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Address1Txt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FiscalNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents ContactPhoneTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ContactEmailTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ContactNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PhoneTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ZipCodeTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Address3Txt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Address2Txt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Address1Txt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents FiscalNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents SupplierTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
End Class
