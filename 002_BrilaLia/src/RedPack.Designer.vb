<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RedPack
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RedPack))
        Me.lblcomentarios = New Telerik.WinControls.UI.RadLabel()
        Me.txtComentarios = New Telerik.WinControls.UI.RadTextBox()
        Me.btnDesbloquear = New Telerik.WinControls.UI.RadButton()
        Me.dgvFolios = New System.Windows.Forms.DataGridView()
        Me.grpFolios = New System.Windows.Forms.GroupBox()
        Me.grpComentarios = New System.Windows.Forms.GroupBox()
        Me.btnActualizar = New Telerik.WinControls.UI.RadButton()
        CType(Me.lblcomentarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComentarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDesbloquear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFolios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFolios.SuspendLayout()
        Me.grpComentarios.SuspendLayout()
        CType(Me.btnActualizar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblcomentarios
        '
        Me.lblcomentarios.Location = New System.Drawing.Point(16, 23)
        Me.lblcomentarios.Name = "lblcomentarios"
        Me.lblcomentarios.Size = New System.Drawing.Size(67, 18)
        Me.lblcomentarios.TabIndex = 23
        Me.lblcomentarios.Text = "Comentario:"
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(16, 42)
        Me.txtComentarios.Multiline = True
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.RootElement.StretchVertically = True
        Me.txtComentarios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComentarios.Size = New System.Drawing.Size(282, 49)
        Me.txtComentarios.TabIndex = 6
        Me.txtComentarios.ThemeName = "Fluent"
        '
        'btnDesbloquear
        '
        Me.btnDesbloquear.Location = New System.Drawing.Point(169, 96)
        Me.btnDesbloquear.Name = "btnDesbloquear"
        Me.btnDesbloquear.Size = New System.Drawing.Size(132, 27)
        Me.btnDesbloquear.TabIndex = 7
        Me.btnDesbloquear.Text = "Desbloqueo de Folio"
        Me.btnDesbloquear.ThemeName = "Fluent"
        '
        'dgvFolios
        '
        Me.dgvFolios.AllowUserToAddRows = False
        Me.dgvFolios.AllowUserToDeleteRows = False
        Me.dgvFolios.AllowUserToOrderColumns = True
        Me.dgvFolios.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvFolios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFolios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFolios.Location = New System.Drawing.Point(3, 20)
        Me.dgvFolios.MultiSelect = False
        Me.dgvFolios.Name = "dgvFolios"
        Me.dgvFolios.RowHeadersWidth = 51
        Me.dgvFolios.Size = New System.Drawing.Size(307, 115)
        Me.dgvFolios.TabIndex = 1
        '
        'grpFolios
        '
        Me.grpFolios.Controls.Add(Me.dgvFolios)
        Me.grpFolios.Location = New System.Drawing.Point(10, 145)
        Me.grpFolios.Name = "grpFolios"
        Me.grpFolios.Size = New System.Drawing.Size(313, 138)
        Me.grpFolios.TabIndex = 16
        Me.grpFolios.TabStop = False
        Me.grpFolios.Text = "Folios Disponibles"
        '
        'grpComentarios
        '
        Me.grpComentarios.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.grpComentarios.Controls.Add(Me.lblcomentarios)
        Me.grpComentarios.Controls.Add(Me.btnActualizar)
        Me.grpComentarios.Controls.Add(Me.txtComentarios)
        Me.grpComentarios.Controls.Add(Me.btnDesbloquear)
        Me.grpComentarios.Location = New System.Drawing.Point(10, 5)
        Me.grpComentarios.Name = "grpComentarios"
        Me.grpComentarios.Size = New System.Drawing.Size(313, 132)
        Me.grpComentarios.TabIndex = 15
        Me.grpComentarios.TabStop = False
        Me.grpComentarios.Text = "Desbloqueo de Folios de RedPack:"
        '
        'btnActualizar
        '
        Me.btnActualizar.Location = New System.Drawing.Point(22, 96)
        Me.btnActualizar.Name = "btnActualizar"
        Me.btnActualizar.Size = New System.Drawing.Size(132, 27)
        Me.btnActualizar.TabIndex = 14
        Me.btnActualizar.Text = "Actualizar"
        Me.btnActualizar.ThemeName = "Fluent"
        '
        'RedPack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(326, 286)
        Me.Controls.Add(Me.grpFolios)
        Me.Controls.Add(Me.grpComentarios)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RedPack"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "RedPack"
        Me.ThemeName = "Fluent"
        CType(Me.lblcomentarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComentarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDesbloquear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFolios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFolios.ResumeLayout(False)
        Me.grpComentarios.ResumeLayout(False)
        Me.grpComentarios.PerformLayout()
        CType(Me.btnActualizar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblcomentarios As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtComentarios As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnDesbloquear As Telerik.WinControls.UI.RadButton
    Friend WithEvents dgvFolios As Windows.Forms.DataGridView
    Friend WithEvents grpFolios As Windows.Forms.GroupBox
    Friend WithEvents grpComentarios As Windows.Forms.GroupBox
    Friend WithEvents btnActualizar As Telerik.WinControls.UI.RadButton
End Class
