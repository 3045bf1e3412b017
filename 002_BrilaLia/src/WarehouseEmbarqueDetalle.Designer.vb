<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseEmbarqueDetalle
    Inherits System.Windows.Forms.Form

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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.gridEmbarque = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnManifiesto = New System.Windows.Forms.Button()
        Me.lblRegistrosSincronizados = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnSeleccionarPendientes = New System.Windows.Forms.Button()
        Me.btnSeleccionarTodos = New System.Windows.Forms.Button()
        Me.btnSincronizar = New System.Windows.Forms.Button()
        Me.btnExportarExcel = New System.Windows.Forms.Button()
        Me.lblTotalSincronizados = New System.Windows.Forms.Label()
        Me.lblTotalGuias = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.gridEmbarque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.gridEmbarque)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 71)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(886, 385)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        '
        'gridEmbarque
        '
        Me.gridEmbarque.AllowUserToAddRows = False
        Me.gridEmbarque.AllowUserToDeleteRows = False
        Me.gridEmbarque.AllowUserToOrderColumns = True
        Me.gridEmbarque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.gridEmbarque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridEmbarque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridEmbarque.Location = New System.Drawing.Point(3, 16)
        Me.gridEmbarque.Name = "gridEmbarque"
        Me.gridEmbarque.RowHeadersVisible = False
        Me.gridEmbarque.Size = New System.Drawing.Size(880, 366)
        Me.gridEmbarque.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnManifiesto)
        Me.GroupBox1.Controls.Add(Me.lblRegistrosSincronizados)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.btnSeleccionarPendientes)
        Me.GroupBox1.Controls.Add(Me.btnSeleccionarTodos)
        Me.GroupBox1.Controls.Add(Me.btnSincronizar)
        Me.GroupBox1.Controls.Add(Me.btnExportarExcel)
        Me.GroupBox1.Controls.Add(Me.lblTotalSincronizados)
        Me.GroupBox1.Controls.Add(Me.lblTotalGuias)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(886, 71)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'btnManifiesto
        '
        Me.btnManifiesto.Location = New System.Drawing.Point(759, 10)
        Me.btnManifiesto.Name = "btnManifiesto"
        Me.btnManifiesto.Size = New System.Drawing.Size(109, 23)
        Me.btnManifiesto.TabIndex = 8
        Me.btnManifiesto.Text = "Reenvío Manifiesto"
        Me.btnManifiesto.UseVisualStyleBackColor = True
        Me.btnManifiesto.Visible = False
        '
        'lblRegistrosSincronizados
        '
        Me.lblRegistrosSincronizados.AutoSize = True
        Me.lblRegistrosSincronizados.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRegistrosSincronizados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistrosSincronizados.Location = New System.Drawing.Point(3, 41)
        Me.lblRegistrosSincronizados.Name = "lblRegistrosSincronizados"
        Me.lblRegistrosSincronizados.Size = New System.Drawing.Size(109, 13)
        Me.lblRegistrosSincronizados.TabIndex = 7
        Me.lblRegistrosSincronizados.Text = "Sincronizando :  0 / 0"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 54)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(880, 14)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 6
        '
        'btnSeleccionarPendientes
        '
        Me.btnSeleccionarPendientes.Location = New System.Drawing.Point(609, 11)
        Me.btnSeleccionarPendientes.Name = "btnSeleccionarPendientes"
        Me.btnSeleccionarPendientes.Size = New System.Drawing.Size(143, 23)
        Me.btnSeleccionarPendientes.TabIndex = 5
        Me.btnSeleccionarPendientes.Text = "Seleccionar &Pendientes"
        Me.btnSeleccionarPendientes.UseVisualStyleBackColor = True
        Me.btnSeleccionarPendientes.Visible = False
        '
        'btnSeleccionarTodos
        '
        Me.btnSeleccionarTodos.Location = New System.Drawing.Point(493, 11)
        Me.btnSeleccionarTodos.Name = "btnSeleccionarTodos"
        Me.btnSeleccionarTodos.Size = New System.Drawing.Size(109, 23)
        Me.btnSeleccionarTodos.TabIndex = 4
        Me.btnSeleccionarTodos.Text = "Seleccionar &Todos"
        Me.btnSeleccionarTodos.UseVisualStyleBackColor = True
        Me.btnSeleccionarTodos.Visible = False
        '
        'btnSincronizar
        '
        Me.btnSincronizar.Location = New System.Drawing.Point(377, 11)
        Me.btnSincronizar.Name = "btnSincronizar"
        Me.btnSincronizar.Size = New System.Drawing.Size(109, 23)
        Me.btnSincronizar.TabIndex = 3
        Me.btnSincronizar.Text = "&Sincronizar"
        Me.btnSincronizar.UseVisualStyleBackColor = True
        Me.btnSincronizar.Visible = False
        '
        'btnExportarExcel
        '
        Me.btnExportarExcel.Location = New System.Drawing.Point(262, 11)
        Me.btnExportarExcel.Name = "btnExportarExcel"
        Me.btnExportarExcel.Size = New System.Drawing.Size(109, 23)
        Me.btnExportarExcel.TabIndex = 2
        Me.btnExportarExcel.Text = "&Exportar a Excel"
        Me.btnExportarExcel.UseVisualStyleBackColor = True
        '
        'lblTotalSincronizados
        '
        Me.lblTotalSincronizados.AutoSize = True
        Me.lblTotalSincronizados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalSincronizados.Location = New System.Drawing.Point(115, 17)
        Me.lblTotalSincronizados.Name = "lblTotalSincronizados"
        Me.lblTotalSincronizados.Size = New System.Drawing.Size(138, 13)
        Me.lblTotalSincronizados.TabIndex = 1
        Me.lblTotalSincronizados.Text = "Total Sincronizados : 0"
        '
        'lblTotalGuias
        '
        Me.lblTotalGuias.AutoSize = True
        Me.lblTotalGuias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalGuias.Location = New System.Drawing.Point(2, 17)
        Me.lblTotalGuias.Name = "lblTotalGuias"
        Me.lblTotalGuias.Size = New System.Drawing.Size(91, 13)
        Me.lblTotalGuias.TabIndex = 0
        Me.lblTotalGuias.Text = "Total Guias : 0"
        '
        'WarehouseEmbarqueDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(886, 456)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "WarehouseEmbarqueDetalle"
        Me.Text = "Embarque - Detalle"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.gridEmbarque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents gridEmbarque As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalSincronizados As System.Windows.Forms.Label
    Friend WithEvents lblTotalGuias As System.Windows.Forms.Label
    Friend WithEvents btnSeleccionarPendientes As System.Windows.Forms.Button
    Friend WithEvents btnSeleccionarTodos As System.Windows.Forms.Button
    Friend WithEvents btnSincronizar As System.Windows.Forms.Button
    Friend WithEvents btnExportarExcel As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblRegistrosSincronizados As System.Windows.Forms.Label
    Friend WithEvents btnManifiesto As Button
End Class
