<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingAdvanceSupplier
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingAdvanceSupplier))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SaveAdvanceBTN = New Telerik.WinControls.UI.RadButton()
        Me.CloseBTN = New Telerik.WinControls.UI.RadButton()
        Me.DaypayDPR = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierIdCBX = New Telerik.WinControls.UI.RadDropDownList()
        Me.InvoiceIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.AmountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SaveAdvanceBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CloseBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdCBX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SaveAdvanceBTN)
        Me.GroupBox2.Controls.Add(Me.CloseBTN)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(0, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(277, 52)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        '
        'SaveAdvanceBTN
        '
        Me.SaveAdvanceBTN.Location = New System.Drawing.Point(190, 17)
        Me.SaveAdvanceBTN.Name = "SaveAdvanceBTN"
        Me.SaveAdvanceBTN.Size = New System.Drawing.Size(75, 23)
        Me.SaveAdvanceBTN.TabIndex = 2
        Me.SaveAdvanceBTN.Text = "Guardar"
        Me.SaveAdvanceBTN.ThemeName = "Fluent"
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
        'DaypayDPR
        '
        Me.DaypayDPR.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DaypayDPR.Location = New System.Drawing.Point(105, 90)
        Me.DaypayDPR.Name = "DaypayDPR"
        Me.DaypayDPR.Size = New System.Drawing.Size(98, 20)
        Me.DaypayDPR.TabIndex = 94
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(33, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 18)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Día Pago : "
        Me.Label3.ThemeName = "Fluent"
        '
        'SupplierIdCBX
        '
        Me.SupplierIdCBX.DropDownAnimationEnabled = True
        Me.SupplierIdCBX.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "Bancomer"
        Me.SupplierIdCBX.Items.Add(RadListDataItem1)
        Me.SupplierIdCBX.Location = New System.Drawing.Point(105, 38)
        Me.SupplierIdCBX.Name = "SupplierIdCBX"
        Me.SupplierIdCBX.Size = New System.Drawing.Size(125, 24)
        Me.SupplierIdCBX.TabIndex = 92
        Me.SupplierIdCBX.ThemeName = "Fluent"
        '
        'InvoiceIdTXT
        '
        Me.InvoiceIdTXT.Location = New System.Drawing.Point(105, 12)
        Me.InvoiceIdTXT.Name = "InvoiceIdTXT"
        Me.InvoiceIdTXT.ReadOnly = True
        Me.InvoiceIdTXT.Size = New System.Drawing.Size(125, 24)
        Me.InvoiceIdTXT.TabIndex = 91
        Me.InvoiceIdTXT.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(30, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 18)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "Proveedor : "
        Me.Label5.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(57, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 18)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Folio : "
        Me.Label1.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(55, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 89
        Me.Label2.Text = "Monto:"
        Me.Label2.ThemeName = "Fluent"
        '
        'AmountTXT
        '
        Me.AmountTXT.Location = New System.Drawing.Point(105, 65)
        Me.AmountTXT.Name = "AmountTXT"
        Me.AmountTXT.Size = New System.Drawing.Size(125, 24)
        Me.AmountTXT.TabIndex = 87
        Me.AmountTXT.ThemeName = "Fluent"
        '
        'AccountingAdvanceSupplier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(277, 168)
        Me.Controls.Add(Me.DaypayDPR)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SupplierIdCBX)
        Me.Controls.Add(Me.InvoiceIdTXT)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.AmountTXT)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingAdvanceSupplier"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Anticipo"
        Me.ThemeName = "Fluent"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.SaveAdvanceBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CloseBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdCBX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CloseBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents DaypayDPR As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdCBX As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents InvoiceIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AmountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SaveAdvanceBTN As Telerik.WinControls.UI.RadButton
End Class
