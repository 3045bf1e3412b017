<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BitacoraCierreVentas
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
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BitacoraCierreVentas))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.LinkUnselectAll = New System.Windows.Forms.LinkLabel()
        Me.LinkSelectAll = New System.Windows.Forms.LinkLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadDropPeriodAAAA = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadDropPeriodMM = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.ChannelStatusLB = New Telerik.WinControls.UI.RadListControl()
        Me.StatusIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.SupplierIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.TXTTotalAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.CustomerIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.OrderTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadDropPeriodAAAA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadDropPeriodMM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTTotalAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1136, 290)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 20)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1130, 267)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1136, 132)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.LinkUnselectAll)
        Me.GroupBox5.Controls.Add(Me.LinkSelectAll)
        Me.GroupBox5.Location = New System.Drawing.Point(971, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(153, 114)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciones"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(42, 54)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "Exportar"
        Me.Button5.ThemeName = "Fluent"
        '
        'LinkUnselectAll
        '
        Me.LinkUnselectAll.AutoSize = True
        Me.LinkUnselectAll.Location = New System.Drawing.Point(89, 29)
        Me.LinkUnselectAll.Name = "LinkUnselectAll"
        Me.LinkUnselectAll.Size = New System.Drawing.Size(58, 17)
        Me.LinkUnselectAll.TabIndex = 14
        Me.LinkUnselectAll.TabStop = True
        Me.LinkUnselectAll.Text = "Ninguno"
        '
        'LinkSelectAll
        '
        Me.LinkSelectAll.AutoSize = True
        Me.LinkSelectAll.Location = New System.Drawing.Point(17, 28)
        Me.LinkSelectAll.Name = "LinkSelectAll"
        Me.LinkSelectAll.Size = New System.Drawing.Size(44, 17)
        Me.LinkSelectAll.TabIndex = 13
        Me.LinkSelectAll.TabStop = True
        Me.LinkSelectAll.Text = "Todos"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.RadLabel2)
        Me.GroupBox3.Controls.Add(Me.RadLabel1)
        Me.GroupBox3.Controls.Add(Me.RadDropPeriodAAAA)
        Me.GroupBox3.Controls.Add(Me.RadDropPeriodMM)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.ChannelStatusLB)
        Me.GroupBox3.Controls.Add(Me.StatusIdLB)
        Me.GroupBox3.Controls.Add(Me.SupplierIdLB)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TXTTotalAmount)
        Me.GroupBox3.Controls.Add(Me.CustomerIdLB)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.OrderTypeCB)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SearchTxt)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(959, 114)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Busqueda"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(839, 47)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(26, 18)
        Me.RadLabel2.TabIndex = 35
        Me.RadLabel2.Text = "mm"
        Me.RadLabel2.ThemeName = "Fluent"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(770, 47)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(29, 18)
        Me.RadLabel1.TabIndex = 34
        Me.RadLabel1.Text = "aaaa"
        Me.RadLabel1.ThemeName = "Fluent"
        '
        'RadDropPeriodAAAA
        '
        Me.RadDropPeriodAAAA.DropDownAnimationEnabled = True
        Me.RadDropPeriodAAAA.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.RadDropPeriodAAAA.Location = New System.Drawing.Point(757, 21)
        Me.RadDropPeriodAAAA.Name = "RadDropPeriodAAAA"
        Me.RadDropPeriodAAAA.Size = New System.Drawing.Size(61, 24)
        Me.RadDropPeriodAAAA.TabIndex = 33
        Me.RadDropPeriodAAAA.ThemeName = "Fluent"
        '
        'RadDropPeriodMM
        '
        Me.RadDropPeriodMM.DropDownAnimationEnabled = True
        Me.RadDropPeriodMM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "01"
        RadListDataItem2.Text = "02"
        RadListDataItem3.Text = "03"
        RadListDataItem4.Text = "04"
        RadListDataItem5.Text = "05"
        RadListDataItem6.Text = "06"
        RadListDataItem7.Text = "07"
        RadListDataItem8.Text = "08"
        RadListDataItem9.Text = "09"
        RadListDataItem10.Text = "10"
        RadListDataItem11.Text = "11"
        RadListDataItem12.Text = "12"
        Me.RadDropPeriodMM.Items.Add(RadListDataItem1)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem2)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem3)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem4)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem5)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem6)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem7)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem8)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem9)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem10)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem11)
        Me.RadDropPeriodMM.Items.Add(RadListDataItem12)
        Me.RadDropPeriodMM.Location = New System.Drawing.Point(824, 21)
        Me.RadDropPeriodMM.Name = "RadDropPeriodMM"
        Me.RadDropPeriodMM.Size = New System.Drawing.Size(58, 24)
        Me.RadDropPeriodMM.TabIndex = 32
        Me.RadDropPeriodMM.ThemeName = "Fluent"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(307, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 18)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Cliente:"
        Me.Label9.ThemeName = "Fluent"
        '
        'ChannelStatusLB
        '
        Me.ChannelStatusLB.ItemHeight = 24
        Me.ChannelStatusLB.Location = New System.Drawing.Point(561, 26)
        Me.ChannelStatusLB.Name = "ChannelStatusLB"
        Me.ChannelStatusLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ChannelStatusLB.Size = New System.Drawing.Size(120, 82)
        Me.ChannelStatusLB.TabIndex = 30
        Me.ChannelStatusLB.ThemeName = "Fluent"
        '
        'StatusIdLB
        '
        Me.StatusIdLB.ItemHeight = 24
        Me.StatusIdLB.Location = New System.Drawing.Point(435, 26)
        Me.StatusIdLB.Name = "StatusIdLB"
        Me.StatusIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.StatusIdLB.Size = New System.Drawing.Size(120, 82)
        Me.StatusIdLB.TabIndex = 29
        Me.StatusIdLB.ThemeName = "Fluent"
        '
        'SupplierIdLB
        '
        Me.SupplierIdLB.ItemHeight = 24
        Me.SupplierIdLB.Location = New System.Drawing.Point(184, 26)
        Me.SupplierIdLB.Name = "SupplierIdLB"
        Me.SupplierIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SupplierIdLB.Size = New System.Drawing.Size(120, 82)
        Me.SupplierIdLB.TabIndex = 28
        Me.SupplierIdLB.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(696, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 18)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "V.Totales:"
        Me.Label3.ThemeName = "Fluent"
        '
        'TXTTotalAmount
        '
        Me.TXTTotalAmount.Location = New System.Drawing.Point(757, 83)
        Me.TXTTotalAmount.Name = "TXTTotalAmount"
        Me.TXTTotalAmount.ReadOnly = True
        Me.TXTTotalAmount.Size = New System.Drawing.Size(161, 24)
        Me.TXTTotalAmount.TabIndex = 26
        Me.TXTTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXTTotalAmount.ThemeName = "Fluent"
        '
        'CustomerIdLB
        '
        Me.CustomerIdLB.ItemHeight = 24
        Me.CustomerIdLB.Location = New System.Drawing.Point(310, 26)
        Me.CustomerIdLB.Name = "CustomerIdLB"
        Me.CustomerIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CustomerIdLB.Size = New System.Drawing.Size(119, 82)
        Me.CustomerIdLB.TabIndex = 25
        Me.CustomerIdLB.ThemeName = "Fluent"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(696, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Periodo:"
        Me.Label8.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(558, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 18)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Estatus MKP:"
        Me.Label6.ThemeName = "Fluent"
        '
        'OrderTypeCB
        '
        Me.OrderTypeCB.DropDownAnimationEnabled = True
        Me.OrderTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.OrderTypeCB.Location = New System.Drawing.Point(57, 51)
        Me.OrderTypeCB.Name = "OrderTypeCB"
        Me.OrderTypeCB.Size = New System.Drawing.Size(121, 24)
        Me.OrderTypeCB.TabIndex = 14
        Me.OrderTypeCB.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(20, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 18)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tipo:"
        Me.Label5.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(432, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Estatus Merch:"
        Me.Label4.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        Me.Label1.ThemeName = "Fluent"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(57, 25)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(121, 24)
        Me.SearchTxt.TabIndex = 4
        Me.SearchTxt.ThemeName = "Fluent"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(901, 23)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(52, 21)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Buscar"
        Me.Button3.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(181, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Proveedor:"
        Me.Label2.ThemeName = "Fluent"
        '
        'BitacoraCierreVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1136, 422)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BitacoraCierreVentas"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Bitacora Cierre Ventas"
        Me.ThemeName = "Fluent"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadDropPeriodAAAA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadDropPeriodMM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTTotalAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As Windows.Forms.GroupBox
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkUnselectAll As Windows.Forms.LinkLabel
    Friend WithEvents LinkSelectAll As Windows.Forms.LinkLabel
    Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ChannelStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents StatusIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents SupplierIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTTotalAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents CustomerIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents OrderTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadDropPeriodAAAA As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadDropPeriodMM As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
End Class
