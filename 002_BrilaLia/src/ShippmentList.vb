Imports BrilaLia.BrilaLia.Models.DB
Imports BrilaLia.MerchantUltimate.Carriers
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports BrilaLia.MerchantUltimate.Entities.Carriers

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Integer fields start at 0, and the constructor sets none of these.
    ''' </summary>
    Private Folio As Integer
    Private folioredpack As Integer
    Private guia As wsRedPack.Guia
    Private modelofedex As clsFedex

    ''' <summary>
    ''' These strings start as Nothing, not as empty strings, until code assigns them.
    ''' </summary>
    Private _idRate As String
    Private _carrierName As String
    Private _serviceType As String
    Private _amount As String
    ''' <summary>
    ''' A single quote stored as a string array, so it starts as Nothing; _quoteList holds arrays of
    ''' the same shape.
    ''' </summary>
    Private _quote As String()
    ''' <summary>
    ''' ReadOnly keeps the same list instances for the form's lifetime. Their contents can still
    ''' change.
    ''' </summary>
    Private ReadOnly _quoteList As New List(Of String())
    ''' <summary>
    ''' These references start as Nothing because neither the constructor nor the designer code sets
    ''' them.
    ''' </summary>
    Private _order As RequiredCarriersProps
    Private _sender As TableWarehouse
    Private _transientDT As DataTable
    ''' <summary>
    ''' Field initializers run before the constructor body, so this instance exists before
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Private ReadOnly _iEnviame As New IEnviame
    Private _SelectedCarrier As IGeneralCarrier
    Private ReadOnly _carrierList As New List(Of IGeneralCarrier)

    ''' <summary>
    ''' The controls and their WithEvents fields are Nothing until InitializeComponent runs, so this
    ''' call must come first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block disposes the base form even when disposing the component container
        ' throws.
        Try
            ' InitializeComponent never assigns components, so this check avoids calling Dispose
            ' on Nothing.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container also disposes every component that was added to it.
                components.Dispose()
            End If
        Finally
            ' Windows Forms disposes a control's children with it, so this also releases every
            ' control placed on the form.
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
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShippmentList))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.cbototalguias = New Telerik.WinControls.UI.RadDropDownList()
        Me.SourceLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ProductIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.WarehouseIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipmentFormCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.btnCreateLabel = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewSrEnvios = New System.Windows.Forms.DataGridView()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.provider = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.service_level_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.days = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_pricing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbototalguias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCreateLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadLabel1)
        Me.GroupBox1.Controls.Add(Me.cbototalguias)
        Me.GroupBox1.Controls.Add(Me.SourceLbl)
        Me.GroupBox1.Controls.Add(Me.ProductIdLbl)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdLbl)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdLbl)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ShipmentFormCB)
        Me.GroupBox1.Controls.Add(Me.btnCreateLabel)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 47)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(252, 16)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(70, 18)
        Me.RadLabel1.TabIndex = 8
        Me.RadLabel1.Text = "Total a Crear"
        Me.RadLabel1.ThemeName = "Fluent"
        '
        'cbototalguias
        '
        Me.cbototalguias.DropDownAnimationEnabled = True
        Me.cbototalguias.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "1"
        RadListDataItem2.Text = "2"
        RadListDataItem3.Text = "3"
        RadListDataItem4.Text = "4"
        RadListDataItem5.Text = "5"
        RadListDataItem6.Text = "6"
        RadListDataItem7.Text = "7"
        RadListDataItem8.Text = "8"
        RadListDataItem9.Text = "9"
        RadListDataItem10.Text = "10"
        RadListDataItem11.Text = "11"
        RadListDataItem12.Text = "12"
        RadListDataItem13.Text = "13"
        RadListDataItem14.Text = "14"
        RadListDataItem15.Text = "15"
        RadListDataItem16.Text = "16"
        RadListDataItem17.Text = "17"
        RadListDataItem18.Text = "18"
        RadListDataItem19.Text = "19"
        RadListDataItem20.Text = "20"
        RadListDataItem19.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbototalguias.Items.Add(RadListDataItem1)
        Me.cbototalguias.Items.Add(RadListDataItem2)
        Me.cbototalguias.Items.Add(RadListDataItem3)
        Me.cbototalguias.Items.Add(RadListDataItem4)
        Me.cbototalguias.Items.Add(RadListDataItem5)
        Me.cbototalguias.Items.Add(RadListDataItem6)
        Me.cbototalguias.Items.Add(RadListDataItem7)
        Me.cbototalguias.Items.Add(RadListDataItem8)
        Me.cbototalguias.Items.Add(RadListDataItem9)
        Me.cbototalguias.Items.Add(RadListDataItem10)
        Me.cbototalguias.Items.Add(RadListDataItem11)
        Me.cbototalguias.Items.Add(RadListDataItem12)
        Me.cbototalguias.Items.Add(RadListDataItem13)
        Me.cbototalguias.Items.Add(RadListDataItem14)
        Me.cbototalguias.Items.Add(RadListDataItem15)
        Me.cbototalguias.Items.Add(RadListDataItem16)
        Me.cbototalguias.Items.Add(RadListDataItem17)
        Me.cbototalguias.Items.Add(RadListDataItem18)
        Me.cbototalguias.Items.Add(RadListDataItem19)
        Me.cbototalguias.Items.Add(RadListDataItem20)
        Me.cbototalguias.Location = New System.Drawing.Point(326, 15)
        Me.cbototalguias.Name = "cbototalguias"
        Me.cbototalguias.Size = New System.Drawing.Size(37, 24)
        Me.cbototalguias.TabIndex = 8
        Me.cbototalguias.ThemeName = "Fluent"
        '
        'SourceLbl
        '
        Me.SourceLbl.Location = New System.Drawing.Point(231, 23)
        Me.SourceLbl.Name = "SourceLbl"
        Me.SourceLbl.Size = New System.Drawing.Size(12, 18)
        Me.SourceLbl.TabIndex = 7
        Me.SourceLbl.Text = "0"
        Me.SourceLbl.ThemeName = "Fluent"
        '
        'ProductIdLbl
        '
        Me.ProductIdLbl.Location = New System.Drawing.Point(213, 24)
        Me.ProductIdLbl.Name = "ProductIdLbl"
        Me.ProductIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.ProductIdLbl.TabIndex = 6
        Me.ProductIdLbl.Text = "0"
        Me.ProductIdLbl.ThemeName = "Fluent"
        Me.ProductIdLbl.Visible = False
        '
        'WarehouseIdLbl
        '
        Me.WarehouseIdLbl.Location = New System.Drawing.Point(194, 24)
        Me.WarehouseIdLbl.Name = "WarehouseIdLbl"
        Me.WarehouseIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.WarehouseIdLbl.TabIndex = 5
        Me.WarehouseIdLbl.Text = "0"
        Me.WarehouseIdLbl.ThemeName = "Fluent"
        Me.WarehouseIdLbl.Visible = False
        '
        'SaleOrderIdLbl
        '
        Me.SaleOrderIdLbl.Location = New System.Drawing.Point(175, 24)
        Me.SaleOrderIdLbl.Name = "SaleOrderIdLbl"
        Me.SaleOrderIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.SaleOrderIdLbl.TabIndex = 4
        Me.SaleOrderIdLbl.Text = "0"
        Me.SaleOrderIdLbl.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Origen:"
        Me.Label1.ThemeName = "Fluent"
        '
        'ShipmentFormCB
        '
        Me.ShipmentFormCB.DropDownAnimationEnabled = True
        Me.ShipmentFormCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ShipmentFormCB.Location = New System.Drawing.Point(53, 14)
        Me.ShipmentFormCB.Name = "ShipmentFormCB"
        Me.ShipmentFormCB.Size = New System.Drawing.Size(121, 24)
        Me.ShipmentFormCB.TabIndex = 2
        Me.ShipmentFormCB.ThemeName = "Fluent"
        '
        'btnCreateLabel
        '
        Me.btnCreateLabel.Location = New System.Drawing.Point(457, 12)
        Me.btnCreateLabel.Name = "btnCreateLabel"
        Me.btnCreateLabel.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateLabel.TabIndex = 1
        Me.btnCreateLabel.Text = "Crear Guia"
        Me.btnCreateLabel.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(376, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Cotizar"
        Me.Button1.ThemeName = "Fluent"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridViewSrEnvios)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(544, 181)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados: 0"
        '
        'DataGridViewSrEnvios
        '
        Me.DataGridViewSrEnvios.AllowUserToAddRows = False
        Me.DataGridViewSrEnvios.AllowUserToDeleteRows = False
        Me.DataGridViewSrEnvios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSrEnvios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.provider, Me.service_level_name, Me.days, Me.total_pricing, Me.id_rate})
        Me.DataGridViewSrEnvios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewSrEnvios.Location = New System.Drawing.Point(3, 20)
        Me.DataGridViewSrEnvios.Name = "DataGridViewSrEnvios"
        Me.DataGridViewSrEnvios.Size = New System.Drawing.Size(538, 158)
        Me.DataGridViewSrEnvios.TabIndex = 0
        '
        'chk
        '
        Me.chk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.chk.HeaderText = "chk"
        Me.chk.Name = "chk"
        Me.chk.Width = 33
        '
        'provider
        '
        Me.provider.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.provider.HeaderText = "Proveedor"
        Me.provider.Name = "provider"
        Me.provider.ReadOnly = True
        Me.provider.Width = 94
        '
        'service_level_name
        '
        Me.service_level_name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.service_level_name.HeaderText = "Servicio"
        Me.service_level_name.Name = "service_level_name"
        Me.service_level_name.ReadOnly = True
        Me.service_level_name.Width = 78
        '
        'days
        '
        Me.days.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.days.HeaderText = "Dias"
        Me.days.Name = "days"
        Me.days.ReadOnly = True
        Me.days.Width = 58
        '
        'total_pricing
        '
        Me.total_pricing.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.total_pricing.HeaderText = "Precio"
        Me.total_pricing.Name = "total_pricing"
        Me.total_pricing.ReadOnly = True
        Me.total_pricing.Width = 69
        '
        'id_rate
        '
        Me.id_rate.HeaderText = "id_rate"
        Me.id_rate.Name = "id_rate"
        Me.id_rate.ReadOnly = True
        '
        'ShippmentList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(544, 228)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ShippmentList"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Creacion de Envios"
        Me.ThemeName = "Fluent"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbototalguias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCreateLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new control to one of
    ''' these fields moves its handlers to that control.
    ''' </summary>
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnCreateLabel As Telerik.WinControls.UI.RadButton
    ''' <summary>
    ''' The button labeled "Cotizar", placed next to btnCreateLabel ("Crear Guia").
    ''' </summary>
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox2 As GroupBox
    ''' <summary>
    ''' Because AllowUserToAddRows is False, the grid has no blank new row, so every row in it was
    ''' added by code. Columns sit in AddRange order, with chk at index 0 and id_rate at index 5.
    ''' </summary>
    Friend WithEvents DataGridViewSrEnvios As DataGridView
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShipmentFormCB As Telerik.WinControls.UI.RadDropDownList
    ''' <summary>
    ''' This label and WarehouseIdLbl are hidden and hold "0" by default. SourceLbl and
    ''' SaleOrderIdLbl show their values.
    ''' </summary>
    Friend WithEvents ProductIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarehouseIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderIdLbl As Telerik.WinControls.UI.RadLabel
    ''' <summary>
    ''' The check-box column is the only grid column that is not ReadOnly.
    ''' </summary>
    Friend WithEvents chk As DataGridViewCheckBoxColumn
    Friend WithEvents provider As DataGridViewTextBoxColumn
    Friend WithEvents service_level_name As DataGridViewTextBoxColumn
    Friend WithEvents days As DataGridViewTextBoxColumn
    Friend WithEvents total_pricing As DataGridViewTextBoxColumn
    Friend WithEvents id_rate As DataGridViewTextBoxColumn
    Friend WithEvents SourceLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    ''' <summary>
    ''' The DropDownList style allows only the listed counts and no typed value.
    ''' </summary>
    Friend WithEvents cbototalguias As Telerik.WinControls.UI.RadDropDownList
End Class
