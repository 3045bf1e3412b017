<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WarehouseStockMoveChange
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseStockMoveChange))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblcomentarios = New Telerik.WinControls.UI.RadLabel()
        Me.txtComentarios = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.txtTotal = New Telerik.WinControls.UI.RadTextBox()
        Me.lblProducto = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.DestinationWHCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.SourceWHCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.MoveTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.btnAgregar = New Telerik.WinControls.UI.RadButton()
        Me.btnGuardar = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.user_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sellersku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.source_location_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OrigenDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.destination_location_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DestinoDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.move_type_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.movimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_created = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.comments = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3.SuspendLayout()
        CType(Me.lblcomentarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComentarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProducto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DestinationWHCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceWHCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoveTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAgregar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGuardar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblcomentarios)
        Me.GroupBox3.Controls.Add(Me.txtComentarios)
        Me.GroupBox3.Controls.Add(Me.RadLabel1)
        Me.GroupBox3.Controls.Add(Me.txtTotal)
        Me.GroupBox3.Controls.Add(Me.lblProducto)
        Me.GroupBox3.Controls.Add(Me.TxtSearchSellerSku)
        Me.GroupBox3.Controls.Add(Me.DestinationWHCB)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.SourceWHCB)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox3.Controls.Add(Me.MoveTypeCB)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox3.Controls.Add(Me.btnAgregar)
        Me.GroupBox3.Location = New System.Drawing.Point(2, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(671, 153)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos a registrar:"
        '
        'lblcomentarios
        '
        Me.lblcomentarios.Location = New System.Drawing.Point(14, 114)
        Me.lblcomentarios.Name = "lblcomentarios"
        Me.lblcomentarios.Size = New System.Drawing.Size(67, 18)
        Me.lblcomentarios.TabIndex = 23
        Me.lblcomentarios.Text = "Comentario:"
        Me.lblcomentarios.ThemeName = "Fluent"
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(87, 105)
        Me.txtComentarios.Multiline = True
        Me.txtComentarios.Name = "txtComentarios"
        '
        '
        '
        Me.txtComentarios.RootElement.StretchVertically = True
        Me.txtComentarios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComentarios.Size = New System.Drawing.Size(471, 42)
        Me.txtComentarios.TabIndex = 6
        Me.txtComentarios.ThemeName = "Fluent"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(564, 55)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(54, 18)
        Me.RadLabel1.TabIndex = 22
        Me.RadLabel1.Text = "Cantidad:"
        Me.RadLabel1.ThemeName = "Fluent"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(621, 52)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(44, 24)
        Me.txtTotal.TabIndex = 5
        Me.txtTotal.ThemeName = "Fluent"
        '
        'lblProducto
        '
        Me.lblProducto.Location = New System.Drawing.Point(9, 23)
        Me.lblProducto.Name = "lblProducto"
        Me.lblProducto.Size = New System.Drawing.Size(54, 18)
        Me.lblProducto.TabIndex = 4
        Me.lblProducto.Text = "Producto:"
        Me.lblProducto.ThemeName = "Fluent"
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(67, 21)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(598, 24)
        Me.TxtSearchSellerSku.TabIndex = 0
        Me.TxtSearchSellerSku.ThemeName = "Fluent"
        '
        'DestinationWHCB
        '
        Me.DestinationWHCB.DropDownAnimationEnabled = True
        Me.DestinationWHCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DestinationWHCB.Enabled = False
        Me.DestinationWHCB.Location = New System.Drawing.Point(67, 78)
        Me.DestinationWHCB.Name = "DestinationWHCB"
        Me.DestinationWHCB.Size = New System.Drawing.Size(254, 24)
        Me.DestinationWHCB.TabIndex = 2
        Me.DestinationWHCB.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(14, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 18)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Destino:"
        Me.Label4.ThemeName = "Fluent"
        '
        'SourceWHCB
        '
        Me.SourceWHCB.DropDownAnimationEnabled = True
        Me.SourceWHCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.SourceWHCB.Location = New System.Drawing.Point(67, 51)
        Me.SourceWHCB.Name = "SourceWHCB"
        Me.SourceWHCB.Size = New System.Drawing.Size(254, 24)
        Me.SourceWHCB.TabIndex = 1
        Me.SourceWHCB.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(18, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 18)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Origen:"
        Me.Label3.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(335, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Fecha:"
        Me.Label8.ThemeName = "Fluent"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(376, 53)
        Me.DateTimePicker1.MinDate = New Date(2022, 1, 1, 0, 0, 0, 0)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(178, 20)
        Me.DateTimePicker1.TabIndex = 3
        Me.DateTimePicker1.Value = New Date(2022, 8, 15, 10, 2, 14, 0)
        '
        'MoveTypeCB
        '
        Me.MoveTypeCB.DropDownAnimationEnabled = True
        Me.MoveTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.MoveTypeCB.Location = New System.Drawing.Point(376, 77)
        Me.MoveTypeCB.Name = "MoveTypeCB"
        Me.MoveTypeCB.Size = New System.Drawing.Size(178, 24)
        Me.MoveTypeCB.TabIndex = 4
        Me.MoveTypeCB.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(341, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 18)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tipo:"
        Me.Label5.ThemeName = "Fluent"
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.Location = New System.Drawing.Point(564, 116)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(588, 114)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(75, 21)
        Me.btnAgregar.TabIndex = 7
        Me.btnAgregar.Text = "Agregar"
        Me.btnAgregar.ThemeName = "Fluent"
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(590, 304)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(77, 21)
        Me.btnGuardar.TabIndex = 8
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.ThemeName = "Fluent"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 163)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(673, 135)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detalle de registros a agregar"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.user_id, Me.product_id, Me.sellersku, Me.source_location_id, Me.OrigenDescripcion, Me.destination_location_id, Me.DestinoDescripcion, Me.status_id, Me.move_type_id, Me.movimiento, Me.quantity, Me.date_created, Me.comments})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.Size = New System.Drawing.Size(667, 112)
        Me.DataGridView1.TabIndex = 1
        '
        'user_id
        '
        Me.user_id.HeaderText = "usuario"
        Me.user_id.Name = "user_id"
        Me.user_id.Visible = False
        Me.user_id.Width = 76
        '
        'product_id
        '
        Me.product_id.HeaderText = "Product_ID"
        Me.product_id.Name = "product_id"
        Me.product_id.Visible = False
        Me.product_id.Width = 95
        '
        'sellersku
        '
        Me.sellersku.HeaderText = "Producto"
        Me.sellersku.Name = "sellersku"
        Me.sellersku.Width = 86
        '
        'source_location_id
        '
        Me.source_location_id.HeaderText = "source_location_id"
        Me.source_location_id.Name = "source_location_id"
        Me.source_location_id.Visible = False
        Me.source_location_id.Width = 139
        '
        'OrigenDescripcion
        '
        Me.OrigenDescripcion.HeaderText = "Origen"
        Me.OrigenDescripcion.Name = "OrigenDescripcion"
        Me.OrigenDescripcion.Width = 73
        '
        'destination_location_id
        '
        Me.destination_location_id.HeaderText = "destination_location_id"
        Me.destination_location_id.Name = "destination_location_id"
        Me.destination_location_id.Visible = False
        Me.destination_location_id.Width = 164
        '
        'DestinoDescripcion
        '
        Me.DestinoDescripcion.HeaderText = "Destino"
        Me.DestinoDescripcion.Name = "DestinoDescripcion"
        Me.DestinoDescripcion.Width = 77
        '
        'status_id
        '
        Me.status_id.HeaderText = "status_id"
        Me.status_id.Name = "status_id"
        Me.status_id.Visible = False
        Me.status_id.Width = 83
        '
        'move_type_id
        '
        Me.move_type_id.HeaderText = "move_type_id"
        Me.move_type_id.Name = "move_type_id"
        Me.move_type_id.Visible = False
        Me.move_type_id.Width = 111
        '
        'movimiento
        '
        Me.movimiento.HeaderText = "Movimiento"
        Me.movimiento.Name = "movimiento"
        Me.movimiento.Width = 102
        '
        'quantity
        '
        Me.quantity.HeaderText = "Cantidad"
        Me.quantity.Name = "quantity"
        Me.quantity.Width = 85
        '
        'date_created
        '
        Me.date_created.HeaderText = "Fecha"
        Me.date_created.Name = "date_created"
        Me.date_created.Width = 66
        '
        'comments
        '
        Me.comments.HeaderText = "Comentarios"
        Me.comments.Name = "comments"
        Me.comments.Width = 107
        '
        'WarehouseStockMoveChange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(676, 335)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "WarehouseStockMoveChange"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nuevo registro de trazabilidad"
        Me.ThemeName = "Fluent"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.lblcomentarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComentarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProducto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DestinationWHCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceWHCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoveTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAgregar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGuardar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DestinationWHCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SourceWHCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents MoveTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnAgregar As Telerik.WinControls.UI.RadButton
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblProducto As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtTotal As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnGuardar As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblcomentarios As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtComentarios As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents user_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sellersku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents source_location_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrigenDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents destination_location_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DestinoDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents move_type_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents movimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents date_created As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents comments As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
