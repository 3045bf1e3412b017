<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BitacoraVentas_ListaFacturas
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

        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SaleOrderLBL = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerLBL = New Telerik.WinControls.UI.RadLabel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SaleOrderLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SaleOrderLBL)
        Me.GroupBox1.Controls.Add(Me.CustomerLBL)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(700, 40)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'SaleOrderLBL
        '
        Me.SaleOrderLBL.Location = New System.Drawing.Point(10, 14)
        Me.SaleOrderLBL.Name = "SaleOrderLBL"
        Me.SaleOrderLBL.Size = New System.Drawing.Size(160, 18)
        Me.SaleOrderLBL.TabIndex = 0
        Me.SaleOrderLBL.Text = "Pedido"
        Me.SaleOrderLBL.ThemeName = "Fluent"
        '
        'CustomerLBL
        '
        Me.CustomerLBL.Location = New System.Drawing.Point(180, 14)
        Me.CustomerLBL.Name = "CustomerLBL"
        Me.CustomerLBL.Size = New System.Drawing.Size(160, 18)
        Me.CustomerLBL.TabIndex = 1
        Me.CustomerLBL.Text = "Cliente"
        Me.CustomerLBL.ThemeName = "Fluent"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 40)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(700, 260)
        Me.DataGridView1.TabIndex = 1
        '
        'BitacoraVentas_ListaFacturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(700, 300)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "BitacoraVentas_ListaFacturas"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Facturas del Pedido"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.SaleOrderLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents SaleOrderLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DataGridView1 As DataGridView
End Class
