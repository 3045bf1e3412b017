<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductStockUpdateCSV2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductStockUpdateCSV2))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.WarehouseTypeIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.LocationNameCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.ReasonCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.BySellerSkuRB = New Telerik.WinControls.UI.RadRadioButton()
        Me.ByProductIDRB = New Telerik.WinControls.UI.RadRadioButton()
        Me.CSVFileNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.BatchNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.WarehouseTypeIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationNameCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReasonCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BySellerSkuRB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ByProductIDRB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CSVFileNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BatchNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 101)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(713, 238)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Items:"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(707, 215)
        Me.DataGridView1.TabIndex = 8
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.WarehouseTypeIdCB)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.LocationNameCB)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.CommentsTXT)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.ReasonCB)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.BySellerSkuRB)
        Me.GroupBox3.Controls.Add(Me.ByProductIDRB)
        Me.GroupBox3.Controls.Add(Me.CSVFileNameTxt)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.BatchNameTxt)
        Me.GroupBox3.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(713, 101)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        '
        'WarehouseTypeIdCB
        '
        Me.WarehouseTypeIdCB.DropDownAnimationEnabled = True
        Me.WarehouseTypeIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.WarehouseTypeIdCB.Location = New System.Drawing.Point(105, 13)
        Me.WarehouseTypeIdCB.Name = "WarehouseTypeIdCB"
        Me.WarehouseTypeIdCB.Size = New System.Drawing.Size(121, 24)
        Me.WarehouseTypeIdCB.TabIndex = 31
        Me.WarehouseTypeIdCB.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(27, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 18)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "TipoAlmacen:"
        Me.Label4.ThemeName = "Fluent"
        '
        'LocationNameCB
        '
        Me.LocationNameCB.DropDownAnimationEnabled = True
        Me.LocationNameCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.LocationNameCB.Location = New System.Drawing.Point(105, 46)
        Me.LocationNameCB.Name = "LocationNameCB"
        Me.LocationNameCB.Size = New System.Drawing.Size(121, 24)
        Me.LocationNameCB.TabIndex = 18
        Me.LocationNameCB.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 18)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Almacen Destino:"
        Me.Label2.ThemeName = "Fluent"
        '
        'CommentsTXT
        '
        Me.CommentsTXT.Location = New System.Drawing.Point(580, 44)
        Me.CommentsTXT.Multiline = True
        Me.CommentsTXT.Name = "CommentsTXT"
        '
        '
        '
        Me.CommentsTXT.RootElement.StretchVertically = True
        Me.CommentsTXT.Size = New System.Drawing.Size(121, 41)
        Me.CommentsTXT.TabIndex = 7
        Me.CommentsTXT.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(536, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 18)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Notas:"
        Me.Label7.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(533, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 18)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Razon:"
        Me.Label6.ThemeName = "Fluent"
        '
        'ReasonCB
        '
        Me.ReasonCB.DropDownAnimationEnabled = True
        Me.ReasonCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ReasonCB.Location = New System.Drawing.Point(580, 16)
        Me.ReasonCB.Name = "ReasonCB"
        Me.ReasonCB.Size = New System.Drawing.Size(121, 24)
        Me.ReasonCB.TabIndex = 6
        Me.ReasonCB.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(236, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 18)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Coincidencia:"
        Me.Label5.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(237, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Archivo Excel:"
        Me.Label1.ThemeName = "Fluent"
        '
        'BySellerSkuRB
        '
        Me.BySellerSkuRB.Location = New System.Drawing.Point(353, 19)
        Me.BySellerSkuRB.Name = "BySellerSkuRB"
        Me.BySellerSkuRB.Size = New System.Drawing.Size(67, 18)
        Me.BySellerSkuRB.TabIndex = 3
        Me.BySellerSkuRB.Text = "SellerSku"
        Me.BySellerSkuRB.ThemeName = "Fluent"
        '
        'ByProductIDRB
        '
        Me.ByProductIDRB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ByProductIDRB.Location = New System.Drawing.Point(312, 19)
        Me.ByProductIDRB.Name = "ByProductIDRB"
        Me.ByProductIDRB.Size = New System.Drawing.Size(39, 18)
        Me.ByProductIDRB.TabIndex = 2
        Me.ByProductIDRB.Text = "Sku"
        Me.ByProductIDRB.ThemeName = "Fluent"
        Me.ByProductIDRB.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'CSVFileNameTxt
        '
        Me.CSVFileNameTxt.Location = New System.Drawing.Point(313, 42)
        Me.CSVFileNameTxt.Name = "CSVFileNameTxt"
        Me.CSVFileNameTxt.ReadOnly = True
        Me.CSVFileNameTxt.Size = New System.Drawing.Size(119, 24)
        Me.CSVFileNameTxt.TabIndex = 2
        Me.CSVFileNameTxt.ThemeName = "Fluent"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(438, 40)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(49, 23)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Buscar"
        Me.Button3.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(269, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Batch:"
        Me.Label3.ThemeName = "Fluent"
        '
        'BatchNameTxt
        '
        Me.BatchNameTxt.Location = New System.Drawing.Point(313, 68)
        Me.BatchNameTxt.Name = "BatchNameTxt"
        Me.BatchNameTxt.ReadOnly = True
        Me.BatchNameTxt.Size = New System.Drawing.Size(75, 24)
        Me.BatchNameTxt.TabIndex = 8
        Me.BatchNameTxt.ThemeName = "Fluent"
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.Location = New System.Drawing.Point(453, 16)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.ThemeName = "Fluent"
        Me.LoadFlagLbl.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(0, 339)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(713, 48)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(12, 11)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Cerrar"
        Me.Button2.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(626, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Aplicar"
        Me.Button1.ThemeName = "Fluent"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ProductStockUpdateCSV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(713, 387)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProductStockUpdateCSV2"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Actualiza Stock Masivo 2"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.WarehouseTypeIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationNameCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReasonCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BySellerSkuRB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ByProductIDRB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CSVFileNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BatchNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CommentsTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReasonCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BySellerSkuRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents ByProductIDRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents CSVFileNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BatchNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LocationNameCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarehouseTypeIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
End Class
