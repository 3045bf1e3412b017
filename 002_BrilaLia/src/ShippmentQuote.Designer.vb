<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShippmentQuote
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShippmentQuote))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ShippmentQuoteDataGridView = New System.Windows.Forms.DataGridView()
        Me.api = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.provider = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.servicetype = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.days = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label18 = New Telerik.WinControls.UI.RadLabel()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingCity = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingPostalcode = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingState = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnShippmentQuote = New Telerik.WinControls.UI.RadButton()
        Me.Label26 = New Telerik.WinControls.UI.RadLabel()
        Me.WeightTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.HeightTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.LenghtTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.WidthTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label30 = New Telerik.WinControls.UI.RadLabel()
        Me.Label29 = New Telerik.WinControls.UI.RadLabel()
        Me.Label28 = New Telerik.WinControls.UI.RadLabel()
        Me.Label27 = New Telerik.WinControls.UI.RadLabel()
        Me.StateCodeLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipmentFormCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ShippmentQuoteDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingPostalcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnShippmentQuote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WeightTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeightTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LenghtTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WidthTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ShippmentQuoteDataGridView)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(194, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(487, 347)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados"
        '
        'ShippmentQuoteDataGridView
        '
        Me.ShippmentQuoteDataGridView.AllowUserToAddRows = False
        Me.ShippmentQuoteDataGridView.AllowUserToDeleteRows = False
        Me.ShippmentQuoteDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ShippmentQuoteDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.api, Me.provider, Me.servicetype, Me.days, Me.amount})
        Me.ShippmentQuoteDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShippmentQuoteDataGridView.Location = New System.Drawing.Point(3, 20)
        Me.ShippmentQuoteDataGridView.Name = "ShippmentQuoteDataGridView"
        Me.ShippmentQuoteDataGridView.ReadOnly = True
        Me.ShippmentQuoteDataGridView.Size = New System.Drawing.Size(481, 324)
        Me.ShippmentQuoteDataGridView.TabIndex = 0
        '
        'api
        '
        Me.api.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.api.HeaderText = "Proveedor"
        Me.api.Name = "api"
        Me.api.ReadOnly = True
        Me.api.Width = 94
        '
        'provider
        '
        Me.provider.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.provider.HeaderText = "Paqueteria"
        Me.provider.Name = "provider"
        Me.provider.ReadOnly = True
        Me.provider.Width = 95
        '
        'servicetype
        '
        Me.servicetype.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.servicetype.HeaderText = "TipoServicio"
        Me.servicetype.Name = "servicetype"
        Me.servicetype.ReadOnly = True
        Me.servicetype.Width = 104
        '
        'days
        '
        Me.days.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.days.HeaderText = "Dias"
        Me.days.Name = "days"
        Me.days.ReadOnly = True
        Me.days.Width = 58
        '
        'amount
        '
        Me.amount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.amount.HeaderText = "Monto"
        Me.amount.Name = "amount"
        Me.amount.ReadOnly = True
        Me.amount.Width = 72
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(33, 110)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 18)
        Me.Label18.TabIndex = 76
        Me.Label18.Text = "Ciudad:"
        Me.Label18.ThemeName = "Fluent"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(51, 84)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 18)
        Me.Label14.TabIndex = 77
        Me.Label14.Text = "Zip:"
        Me.Label14.ThemeName = "Fluent"
        '
        'TxtShippingCity
        '
        Me.TxtShippingCity.Location = New System.Drawing.Point(82, 107)
        Me.TxtShippingCity.Name = "TxtShippingCity"
        Me.TxtShippingCity.ReadOnly = True
        Me.TxtShippingCity.Size = New System.Drawing.Size(80, 24)
        Me.TxtShippingCity.TabIndex = 5
        Me.TxtShippingCity.ThemeName = "Fluent"
        '
        'TxtShippingPostalcode
        '
        Me.TxtShippingPostalcode.Location = New System.Drawing.Point(82, 81)
        Me.TxtShippingPostalcode.Name = "TxtShippingPostalcode"
        Me.TxtShippingPostalcode.Size = New System.Drawing.Size(80, 24)
        Me.TxtShippingPostalcode.TabIndex = 4
        Me.TxtShippingPostalcode.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(33, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Estado:"
        Me.Label2.ThemeName = "Fluent"
        '
        'TxtShippingState
        '
        Me.TxtShippingState.Location = New System.Drawing.Point(82, 133)
        Me.TxtShippingState.Name = "TxtShippingState"
        Me.TxtShippingState.ReadOnly = True
        Me.TxtShippingState.Size = New System.Drawing.Size(80, 24)
        Me.TxtShippingState.TabIndex = 6
        Me.TxtShippingState.ThemeName = "Fluent"
        '
        'BtnShippmentQuote
        '
        Me.BtnShippmentQuote.Location = New System.Drawing.Point(82, 318)
        Me.BtnShippmentQuote.Name = "BtnShippmentQuote"
        Me.BtnShippmentQuote.Size = New System.Drawing.Size(80, 23)
        Me.BtnShippmentQuote.TabIndex = 12
        Me.BtnShippmentQuote.Text = "Cotizar"
        Me.BtnShippmentQuote.ThemeName = "Fluent"
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(6, 184)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(114, 23)
        Me.Label26.TabIndex = 82
        Me.Label26.Text = "Dimensiones:"
        Me.Label26.ThemeName = "Fluent"
        '
        'WeightTXT
        '
        Me.WeightTXT.Location = New System.Drawing.Point(82, 285)
        Me.WeightTXT.Name = "WeightTXT"
        Me.WeightTXT.Size = New System.Drawing.Size(80, 24)
        Me.WeightTXT.TabIndex = 11
        Me.WeightTXT.ThemeName = "Fluent"
        '
        'HeightTXT
        '
        Me.HeightTXT.Location = New System.Drawing.Point(82, 259)
        Me.HeightTXT.Name = "HeightTXT"
        Me.HeightTXT.Size = New System.Drawing.Size(80, 24)
        Me.HeightTXT.TabIndex = 10
        Me.HeightTXT.ThemeName = "Fluent"
        '
        'LenghtTXT
        '
        Me.LenghtTXT.Location = New System.Drawing.Point(82, 207)
        Me.LenghtTXT.Name = "LenghtTXT"
        Me.LenghtTXT.Size = New System.Drawing.Size(80, 24)
        Me.LenghtTXT.TabIndex = 8
        Me.LenghtTXT.ThemeName = "Fluent"
        '
        'WidthTXT
        '
        Me.WidthTXT.Location = New System.Drawing.Point(82, 233)
        Me.WidthTXT.Name = "WidthTXT"
        Me.WidthTXT.Size = New System.Drawing.Size(80, 24)
        Me.WidthTXT.TabIndex = 9
        Me.WidthTXT.ThemeName = "Fluent"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(42, 288)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(32, 18)
        Me.Label30.TabIndex = 83
        Me.Label30.Text = "Peso:"
        Me.Label30.ThemeName = "Fluent"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(48, 262)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(29, 18)
        Me.Label29.TabIndex = 84
        Me.Label29.Text = "Alto:"
        Me.Label29.ThemeName = "Fluent"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(39, 210)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(37, 18)
        Me.Label28.TabIndex = 85
        Me.Label28.Text = "Largo:"
        Me.Label28.ThemeName = "Fluent"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(39, 236)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 18)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "Ancho:"
        Me.Label27.ThemeName = "Fluent"
        '
        'StateCodeLBL
        '
        Me.StateCodeLBL.Location = New System.Drawing.Point(79, 156)
        Me.StateCodeLBL.Name = "StateCodeLBL"
        Me.StateCodeLBL.Size = New System.Drawing.Size(12, 18)
        Me.StateCodeLBL.TabIndex = 87
        Me.StateCodeLBL.Text = "0"
        Me.StateCodeLBL.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Destino:"
        Me.Label1.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(9, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 23)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Origen:"
        '
        'ShipmentFormCB
        '
        Me.ShipmentFormCB.DropDownAnimationEnabled = True
        Me.ShipmentFormCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ShipmentFormCB.Location = New System.Drawing.Point(82, 34)
        Me.ShipmentFormCB.Name = "ShipmentFormCB"
        Me.ShipmentFormCB.Size = New System.Drawing.Size(80, 24)
        Me.ShipmentFormCB.TabIndex = 0
        Me.ShipmentFormCB.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(35, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 18)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Origen:"
        Me.Label4.ThemeName = "Fluent"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ShipmentFormCB)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.StateCodeLBL)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.WidthTXT)
        Me.GroupBox1.Controls.Add(Me.LenghtTXT)
        Me.GroupBox1.Controls.Add(Me.HeightTXT)
        Me.GroupBox1.Controls.Add(Me.WeightTXT)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.BtnShippmentQuote)
        Me.GroupBox1.Controls.Add(Me.TxtShippingState)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtShippingPostalcode)
        Me.GroupBox1.Controls.Add(Me.TxtShippingCity)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 347)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'ShippmentQuote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(681, 347)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ShippmentQuote"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Cotiza Envios"
        Me.ThemeName = "Fluent"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.ShippmentQuoteDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingPostalcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnShippmentQuote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WeightTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeightTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LenghtTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WidthTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ShippmentQuoteDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents api As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents provider As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents servicetype As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents days As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label18 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingCity As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtShippingPostalcode As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingState As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnShippmentQuote As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label26 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WeightTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents HeightTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LenghtTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents WidthTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label30 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label29 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label28 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label27 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StateCodeLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShipmentFormCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
