<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingAdvanceSupplierForm
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingAdvanceSupplierForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountRestTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountInvoiceTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalAmountAdvanceTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SupplierNameTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.AdvanceIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountRestTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountInvoiceTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalAmountAdvanceTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AdvanceIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TotalAmountRestTXT)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TotalAmountInvoiceTXT)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TotalAmountAdvanceTXT)
        Me.GroupBox1.Controls.Add(Me.SupplierNameTXT)
        Me.GroupBox1.Controls.Add(Me.AdvanceIdTXT)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(810, 57)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(658, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Restante : "
        Me.Label4.ThemeName = "Fluent"
        '
        'TotalAmountRestTXT
        '
        Me.TotalAmountRestTXT.Location = New System.Drawing.Point(723, 19)
        Me.TotalAmountRestTXT.Name = "TotalAmountRestTXT"
        Me.TotalAmountRestTXT.ReadOnly = True
        Me.TotalAmountRestTXT.Size = New System.Drawing.Size(81, 24)
        Me.TotalAmountRestTXT.TabIndex = 13
        Me.TotalAmountRestTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TotalAmountRestTXT.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 18)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Anticipo :  "
        Me.Label1.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(323, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 18)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Total Anticipo : "
        Me.Label7.ThemeName = "Fluent"
        '
        'TotalAmountInvoiceTXT
        '
        Me.TotalAmountInvoiceTXT.Location = New System.Drawing.Point(568, 19)
        Me.TotalAmountInvoiceTXT.Name = "TotalAmountInvoiceTXT"
        Me.TotalAmountInvoiceTXT.ReadOnly = True
        Me.TotalAmountInvoiceTXT.Size = New System.Drawing.Size(81, 24)
        Me.TotalAmountInvoiceTXT.TabIndex = 9
        Me.TotalAmountInvoiceTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TotalAmountInvoiceTXT.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(497, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Acumulado : "
        Me.Label3.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(149, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Proveedor : "
        Me.Label2.ThemeName = "Fluent"
        '
        'TotalAmountAdvanceTXT
        '
        Me.TotalAmountAdvanceTXT.Location = New System.Drawing.Point(406, 19)
        Me.TotalAmountAdvanceTXT.Name = "TotalAmountAdvanceTXT"
        Me.TotalAmountAdvanceTXT.ReadOnly = True
        Me.TotalAmountAdvanceTXT.Size = New System.Drawing.Size(81, 24)
        Me.TotalAmountAdvanceTXT.TabIndex = 5
        Me.TotalAmountAdvanceTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TotalAmountAdvanceTXT.ThemeName = "Fluent"
        '
        'SupplierNameTXT
        '
        Me.SupplierNameTXT.Location = New System.Drawing.Point(214, 19)
        Me.SupplierNameTXT.Name = "SupplierNameTXT"
        Me.SupplierNameTXT.ReadOnly = True
        Me.SupplierNameTXT.Size = New System.Drawing.Size(102, 24)
        Me.SupplierNameTXT.TabIndex = 4
        Me.SupplierNameTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SupplierNameTXT.ThemeName = "Fluent"
        '
        'AdvanceIdTXT
        '
        Me.AdvanceIdTXT.Location = New System.Drawing.Point(69, 19)
        Me.AdvanceIdTXT.Name = "AdvanceIdTXT"
        Me.AdvanceIdTXT.ReadOnly = True
        Me.AdvanceIdTXT.Size = New System.Drawing.Size(71, 24)
        Me.AdvanceIdTXT.TabIndex = 3
        Me.AdvanceIdTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.AdvanceIdTXT.ThemeName = "Fluent"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(810, 431)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "0 Notas de Pago"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(804, 408)
        Me.DataGridView1.TabIndex = 1
        '
        'AccountingAdvanceSupplierForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(810, 488)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccountingAdvanceSupplierForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Detalle Anticipos"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountRestTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountInvoiceTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalAmountAdvanceTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AdvanceIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountRestTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountInvoiceTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalAmountAdvanceTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SupplierNameTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents AdvanceIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
End Class
