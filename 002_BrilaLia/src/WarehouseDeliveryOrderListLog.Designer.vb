<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseDeliveryOrderListLog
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
        Me.TotalLBL = New Telerik.WinControls.UI.RadLabel()
        Me.OkLBL = New Telerik.WinControls.UI.RadLabel()
        Me.ErrorLBL = New Telerik.WinControls.UI.RadLabel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.reference = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.message = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TotalLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TotalLBL)
        Me.GroupBox1.Controls.Add(Me.OkLBL)
        Me.GroupBox1.Controls.Add(Me.ErrorLBL)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(560, 40)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TotalLBL
        '
        Me.TotalLBL.Location = New System.Drawing.Point(10, 14)
        Me.TotalLBL.Name = "TotalLBL"
        Me.TotalLBL.Size = New System.Drawing.Size(160, 18)
        Me.TotalLBL.TabIndex = 0
        Me.TotalLBL.Text = "Total: 0"
        Me.TotalLBL.ThemeName = "Fluent"
        '
        'OkLBL
        '
        Me.OkLBL.Location = New System.Drawing.Point(180, 14)
        Me.OkLBL.Name = "OkLBL"
        Me.OkLBL.Size = New System.Drawing.Size(160, 18)
        Me.OkLBL.TabIndex = 1
        Me.OkLBL.Text = "Correctos: 0"
        Me.OkLBL.ThemeName = "Fluent"
        '
        'ErrorLBL
        '
        Me.ErrorLBL.Location = New System.Drawing.Point(350, 14)
        Me.ErrorLBL.Name = "ErrorLBL"
        Me.ErrorLBL.Size = New System.Drawing.Size(160, 18)
        Me.ErrorLBL.TabIndex = 2
        Me.ErrorLBL.Text = "Errores: 0"
        Me.ErrorLBL.ThemeName = "Fluent"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.reference, Me.status, Me.message})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 40)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(560, 340)
        Me.DataGridView1.TabIndex = 1
        '
        'reference
        '
        Me.reference.HeaderText = "Referencia"
        Me.reference.Name = "reference"
        Me.reference.ReadOnly = True
        '
        'status
        '
        Me.status.HeaderText = "Estatus"
        Me.status.Name = "status"
        Me.status.ReadOnly = True
        '
        'message
        '
        Me.message.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.message.HeaderText = "Mensaje"
        Me.message.Name = "message"
        Me.message.ReadOnly = True
        '
        'WarehouseDeliveryOrderListLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(560, 380)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "WarehouseDeliveryOrderListLog"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resultado del proceso"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TotalLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TotalLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents OkLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ErrorLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents reference As DataGridViewTextBoxColumn
    Friend WithEvents status As DataGridViewTextBoxColumn
    Friend WithEvents message As DataGridViewTextBoxColumn
End Class
