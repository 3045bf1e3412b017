<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Reembolsos1
    Inherits System.Windows.Forms.Form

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
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem22 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem23 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem24 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem25 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem26 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem27 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem28 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem29 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem30 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem31 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem32 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem33 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem34 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem35 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem36 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem37 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem38 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SearchTxt = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Btnbuscar = New System.Windows.Forms.Button()
        Me.Datos = New System.Windows.Forms.GroupBox()
        Me.TxtNit = New System.Windows.Forms.TextBox()
        Me.BtnCrear = New System.Windows.Forms.Button()
        Me.TxtPedido = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel14 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtPrecio = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel12 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtCantidad = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel11 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtProducto = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtPlataforma = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtCliente = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtFechaVta = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupReembolso = New System.Windows.Forms.GroupBox()
        Me.LbCelular = New System.Windows.Forms.Label()
        Me.TxtCelular = New System.Windows.Forms.TextBox()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.BtnGuardar = New System.Windows.Forms.Button()
        Me.ChbNombre = New Telerik.WinControls.UI.RadCheckBox()
        Me.LabelCorreo = New Telerik.WinControls.UI.RadLabel()
        Me.TexCorreo = New Telerik.WinControls.UI.RadTextBox()
        Me.CmbTipoCuenta = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel10 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        Me.TexRut = New Telerik.WinControls.UI.RadTextBox()
        Me.CmbBanco = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel15 = New Telerik.WinControls.UI.RadLabel()
        Me.TexNombre = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel18 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel19 = New Telerik.WinControls.UI.RadLabel()
        Me.TexCuentaBancaria = New Telerik.WinControls.UI.RadTextBox()
        Me.DwCantidadDevolver = New System.Windows.Forms.DomainUpDown()
        Me.RadLabel13 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.FechaBusqueda = New System.Windows.Forms.DateTimePicker()
        Me.TxtObservaciones = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.CmbDevolucion = New Telerik.WinControls.UI.RadDropDownList()
        Me.CmbReembolso = New Telerik.WinControls.UI.RadDropDownList()
        Me.TxtCantidadDev = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox1.SuspendLayout()
        Me.Datos.SuspendLayout()
        CType(Me.TxtPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCantidad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtProducto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPlataforma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtFechaVta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupReembolso.SuspendLayout()
        CType(Me.ChbNombre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelCorreo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexCorreo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbTipoCuenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexRut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbBanco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexNombre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexCuentaBancaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtObservaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbDevolucion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbReembolso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCantidadDev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.SearchTxt)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Btnbuscar)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(340, 40)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Busqueda"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Pedido Merch"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(93, 14)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(169, 20)
        Me.SearchTxt.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.arrow_undo
        Me.Button2.Location = New System.Drawing.Point(299, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(35, 22)
        Me.Button2.TabIndex = 1
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Btnbuscar
        '
        Me.Btnbuscar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Btnbuscar.Image = My.Resources.Resources.if_Find_132785
        Me.Btnbuscar.Location = New System.Drawing.Point(268, 10)
        Me.Btnbuscar.Name = "Btnbuscar"
        Me.Btnbuscar.Size = New System.Drawing.Size(25, 24)
        Me.Btnbuscar.TabIndex = 0
        Me.Btnbuscar.UseVisualStyleBackColor = True
        '
        'Datos
        '
        Me.Datos.Controls.Add(Me.TxtNit)
        Me.Datos.Controls.Add(Me.BtnCrear)
        Me.Datos.Controls.Add(Me.TxtPedido)
        Me.Datos.Controls.Add(Me.RadLabel14)
        Me.Datos.Controls.Add(Me.TxtPrecio)
        Me.Datos.Controls.Add(Me.RadLabel12)
        Me.Datos.Controls.Add(Me.TxtCantidad)
        Me.Datos.Controls.Add(Me.RadLabel11)
        Me.Datos.Controls.Add(Me.TxtProducto)
        Me.Datos.Controls.Add(Me.RadLabel6)
        Me.Datos.Controls.Add(Me.TxtPlataforma)
        Me.Datos.Controls.Add(Me.TxtCliente)
        Me.Datos.Controls.Add(Me.TxtFechaVta)
        Me.Datos.Controls.Add(Me.RadLabel3)
        Me.Datos.Controls.Add(Me.RadLabel2)
        Me.Datos.Controls.Add(Me.RadLabel1)
        Me.Datos.Location = New System.Drawing.Point(12, 62)
        Me.Datos.Name = "Datos"
        Me.Datos.Size = New System.Drawing.Size(340, 335)
        Me.Datos.TabIndex = 1
        Me.Datos.TabStop = False
        Me.Datos.Text = "DatosPedido"
        '
        'TxtNit
        '
        Me.TxtNit.Location = New System.Drawing.Point(119, 257)
        Me.TxtNit.Name = "TxtNit"
        Me.TxtNit.Size = New System.Drawing.Size(192, 20)
        Me.TxtNit.TabIndex = 91
        Me.TxtNit.Visible = False
        '
        'BtnCrear
        '
        Me.BtnCrear.Image = My.Resources.Resources.page_add
        Me.BtnCrear.Location = New System.Drawing.Point(186, 284)
        Me.BtnCrear.Name = "BtnCrear"
        Me.BtnCrear.Size = New System.Drawing.Size(47, 36)
        Me.BtnCrear.TabIndex = 90
        Me.BtnCrear.UseVisualStyleBackColor = True
        '
        'TxtPedido
        '
        Me.TxtPedido.Enabled = False
        Me.TxtPedido.Location = New System.Drawing.Point(120, 50)
        Me.TxtPedido.Name = "TxtPedido"
        Me.TxtPedido.ReadOnly = True
        Me.TxtPedido.Size = New System.Drawing.Size(192, 20)
        Me.TxtPedido.TabIndex = 89
        Me.TxtPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel14
        '
        Me.RadLabel14.Location = New System.Drawing.Point(23, 51)
        Me.RadLabel14.Name = "RadLabel14"
        Me.RadLabel14.Size = New System.Drawing.Size(87, 18)
        Me.RadLabel14.TabIndex = 88
        Me.RadLabel14.Text = "Num de Pedido:"
        '
        'TxtPrecio
        '
        Me.TxtPrecio.Enabled = False
        Me.TxtPrecio.Location = New System.Drawing.Point(120, 168)
        Me.TxtPrecio.Name = "TxtPrecio"
        Me.TxtPrecio.ReadOnly = True
        Me.TxtPrecio.RootElement.StretchVertically = True
        Me.TxtPrecio.Size = New System.Drawing.Size(192, 20)
        Me.TxtPrecio.TabIndex = 87
        Me.TxtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel12
        '
        Me.RadLabel12.Location = New System.Drawing.Point(23, 169)
        Me.RadLabel12.Name = "RadLabel12"
        Me.RadLabel12.Size = New System.Drawing.Size(89, 18)
        Me.RadLabel12.TabIndex = 86
        Me.RadLabel12.Text = "Precio Unitario$:"
        '
        'TxtCantidad
        '
        Me.TxtCantidad.Enabled = False
        Me.TxtCantidad.Location = New System.Drawing.Point(120, 144)
        Me.TxtCantidad.Name = "TxtCantidad"
        Me.TxtCantidad.ReadOnly = True
        Me.TxtCantidad.Size = New System.Drawing.Size(192, 20)
        Me.TxtCantidad.TabIndex = 85
        Me.TxtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel11
        '
        Me.RadLabel11.Location = New System.Drawing.Point(23, 145)
        Me.RadLabel11.Name = "RadLabel11"
        Me.RadLabel11.Size = New System.Drawing.Size(54, 18)
        Me.RadLabel11.TabIndex = 84
        Me.RadLabel11.Text = "Cantidad:"
        '
        'TxtProducto
        '
        Me.TxtProducto.Enabled = False
        Me.TxtProducto.Location = New System.Drawing.Point(119, 192)
        Me.TxtProducto.Multiline = True
        Me.TxtProducto.Name = "TxtProducto"
        Me.TxtProducto.ReadOnly = True
        Me.TxtProducto.RootElement.StretchVertically = True
        Me.TxtProducto.Size = New System.Drawing.Size(192, 59)
        Me.TxtProducto.TabIndex = 83
        Me.TxtProducto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(22, 193)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(54, 18)
        Me.RadLabel6.TabIndex = 82
        Me.RadLabel6.Text = "Producto:"
        '
        'TxtPlataforma
        '
        Me.TxtPlataforma.Enabled = False
        Me.TxtPlataforma.Location = New System.Drawing.Point(120, 97)
        Me.TxtPlataforma.Name = "TxtPlataforma"
        Me.TxtPlataforma.ReadOnly = True
        Me.TxtPlataforma.Size = New System.Drawing.Size(192, 20)
        Me.TxtPlataforma.TabIndex = 80
        Me.TxtPlataforma.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtCliente
        '
        Me.TxtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCliente.Enabled = False
        Me.TxtCliente.Location = New System.Drawing.Point(120, 120)
        Me.TxtCliente.Name = "TxtCliente"
        Me.TxtCliente.ReadOnly = True
        Me.TxtCliente.Size = New System.Drawing.Size(192, 20)
        Me.TxtCliente.TabIndex = 81
        Me.TxtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtFechaVta
        '
        Me.TxtFechaVta.Enabled = False
        Me.TxtFechaVta.Location = New System.Drawing.Point(120, 74)
        Me.TxtFechaVta.Name = "TxtFechaVta"
        Me.TxtFechaVta.ReadOnly = True
        Me.TxtFechaVta.Size = New System.Drawing.Size(192, 20)
        Me.TxtFechaVta.TabIndex = 79
        Me.TxtFechaVta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(23, 121)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(88, 18)
        Me.RadLabel3.TabIndex = 78
        Me.RadLabel3.Text = "Nombre Cliente:"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(23, 98)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(63, 18)
        Me.RadLabel2.TabIndex = 77
        Me.RadLabel2.Text = "Plataforma:"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(23, 75)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(85, 18)
        Me.RadLabel1.TabIndex = 76
        Me.RadLabel1.Text = "Fecha de Venta:"
        '
        'GroupReembolso
        '
        Me.GroupReembolso.Controls.Add(Me.LbCelular)
        Me.GroupReembolso.Controls.Add(Me.TxtCelular)
        Me.GroupReembolso.Controls.Add(Me.BtnCancelar)
        Me.GroupReembolso.Controls.Add(Me.BtnGuardar)
        Me.GroupReembolso.Controls.Add(Me.ChbNombre)
        Me.GroupReembolso.Controls.Add(Me.LabelCorreo)
        Me.GroupReembolso.Controls.Add(Me.TexCorreo)
        Me.GroupReembolso.Controls.Add(Me.CmbTipoCuenta)
        Me.GroupReembolso.Controls.Add(Me.RadLabel10)
        Me.GroupReembolso.Controls.Add(Me.RadLabel9)
        Me.GroupReembolso.Controls.Add(Me.TexRut)
        Me.GroupReembolso.Controls.Add(Me.CmbBanco)
        Me.GroupReembolso.Controls.Add(Me.RadLabel15)
        Me.GroupReembolso.Controls.Add(Me.TexNombre)
        Me.GroupReembolso.Controls.Add(Me.RadLabel18)
        Me.GroupReembolso.Controls.Add(Me.RadLabel19)
        Me.GroupReembolso.Controls.Add(Me.TexCuentaBancaria)
        Me.GroupReembolso.Controls.Add(Me.DwCantidadDevolver)
        Me.GroupReembolso.Controls.Add(Me.RadLabel13)
        Me.GroupReembolso.Controls.Add(Me.Label8)
        Me.GroupReembolso.Controls.Add(Me.FechaBusqueda)
        Me.GroupReembolso.Controls.Add(Me.TxtObservaciones)
        Me.GroupReembolso.Controls.Add(Me.RadLabel8)
        Me.GroupReembolso.Controls.Add(Me.CmbDevolucion)
        Me.GroupReembolso.Controls.Add(Me.CmbReembolso)
        Me.GroupReembolso.Controls.Add(Me.TxtCantidadDev)
        Me.GroupReembolso.Controls.Add(Me.RadLabel7)
        Me.GroupReembolso.Controls.Add(Me.RadLabel4)
        Me.GroupReembolso.Controls.Add(Me.RadLabel5)
        Me.GroupReembolso.Enabled = False
        Me.GroupReembolso.Location = New System.Drawing.Point(385, 22)
        Me.GroupReembolso.Name = "GroupReembolso"
        Me.GroupReembolso.Size = New System.Drawing.Size(657, 375)
        Me.GroupReembolso.TabIndex = 2
        Me.GroupReembolso.TabStop = False
        Me.GroupReembolso.Text = "Datos del Reembolso"
        '
        'LbCelular
        '
        Me.LbCelular.AutoSize = True
        Me.LbCelular.Location = New System.Drawing.Point(303, 291)
        Me.LbCelular.Name = "LbCelular"
        Me.LbCelular.Size = New System.Drawing.Size(82, 13)
        Me.LbCelular.TabIndex = 121
        Me.LbCelular.Text = "Num Telefonico"
        Me.LbCelular.Visible = False
        '
        'TxtCelular
        '
        Me.TxtCelular.Location = New System.Drawing.Point(404, 288)
        Me.TxtCelular.Name = "TxtCelular"
        Me.TxtCelular.Size = New System.Drawing.Size(224, 20)
        Me.TxtCelular.TabIndex = 120
        Me.TxtCelular.Visible = False
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Image = My.Resources.Resources.cancel_16px
        Me.BtnCancelar.Location = New System.Drawing.Point(430, 323)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(55, 38)
        Me.BtnCancelar.TabIndex = 119
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'BtnGuardar
        '
        Me.BtnGuardar.Image = My.Resources.Resources.disk
        Me.BtnGuardar.Location = New System.Drawing.Point(508, 322)
        Me.BtnGuardar.Name = "BtnGuardar"
        Me.BtnGuardar.Size = New System.Drawing.Size(60, 38)
        Me.BtnGuardar.TabIndex = 118
        Me.BtnGuardar.UseVisualStyleBackColor = True
        '
        'ChbNombre
        '
        Me.ChbNombre.Location = New System.Drawing.Point(487, 40)
        Me.ChbNombre.Name = "ChbNombre"
        Me.ChbNombre.Size = New System.Drawing.Size(141, 18)
        Me.ChbNombre.TabIndex = 117
        Me.ChbNombre.Text = "Usar nombre del Pedido"
        Me.ChbNombre.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCorreo
        '
        Me.LabelCorreo.Location = New System.Drawing.Point(305, 253)
        Me.LabelCorreo.Name = "LabelCorreo"
        Me.LabelCorreo.Size = New System.Drawing.Size(101, 18)
        Me.LabelCorreo.TabIndex = 116
        Me.LabelCorreo.Text = "Correo electronico:"
        Me.LabelCorreo.Visible = False
        '
        'TexCorreo
        '
        Me.TexCorreo.EmbeddedLabelText = "Solo numeros, sin espacios"
        Me.TexCorreo.Location = New System.Drawing.Point(404, 252)
        Me.TexCorreo.MaxLength = 50
        Me.TexCorreo.Name = "TexCorreo"
        Me.TexCorreo.Size = New System.Drawing.Size(224, 20)
        Me.TexCorreo.TabIndex = 115
        Me.TexCorreo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TexCorreo.Visible = False
        '
        'CmbTipoCuenta
        '
        Me.CmbTipoCuenta.DropDownAnimationEnabled = True
        Me.CmbTipoCuenta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "CC-Cuenta Corriente"
        RadListDataItem2.Text = "CH-Cuenta Ahorros"
        RadListDataItem3.Text = "OT-Otro"
        Me.CmbTipoCuenta.Items.Add(RadListDataItem1)
        Me.CmbTipoCuenta.Items.Add(RadListDataItem2)
        Me.CmbTipoCuenta.Items.Add(RadListDataItem3)
        Me.CmbTipoCuenta.Location = New System.Drawing.Point(404, 140)
        Me.CmbTipoCuenta.Name = "CmbTipoCuenta"
        Me.CmbTipoCuenta.Size = New System.Drawing.Size(224, 20)
        Me.CmbTipoCuenta.TabIndex = 106
        '
        'RadLabel10
        '
        Me.RadLabel10.Location = New System.Drawing.Point(306, 142)
        Me.RadLabel10.Name = "RadLabel10"
        Me.RadLabel10.Size = New System.Drawing.Size(69, 18)
        Me.RadLabel10.TabIndex = 114
        Me.RadLabel10.Text = "Tipo Cuenta:"
        '
        'RadLabel9
        '
        Me.RadLabel9.Location = New System.Drawing.Point(306, 101)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(64, 18)
        Me.RadLabel9.TabIndex = 113
        Me.RadLabel9.Text = "NIT Cliente:"
        '
        'TexRut
        '
        Me.TexRut.EmbeddedLabelText = "Solo numeros, sin espacios"
        Me.TexRut.Location = New System.Drawing.Point(404, 101)
        Me.TexRut.MaxLength = 18
        Me.TexRut.Name = "TexRut"
        Me.TexRut.Size = New System.Drawing.Size(224, 20)
        Me.TexRut.TabIndex = 105
        Me.TexRut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmbBanco
        '
        Me.CmbBanco.DropDownAnimationEnabled = True
        Me.CmbBanco.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem4.Text = " 040-Banco Agrario"
        RadListDataItem5.Text = " 052-Banco AV Villas"
        RadListDataItem6.Text = " 013-BBVA"
        RadListDataItem7.Text = " 061-Bancoomeva"
        RadListDataItem8.Text = " 032-Banco Caja Social"
        RadListDataItem9.Text = " 062-Banco Falabella S. A."
        RadListDataItem10.Text = " 059-Bancamía"
        RadListDataItem11.Text = " 023-Banco de Occidente"
        RadListDataItem12.Text = " 001-Banco de Bogotá"
        RadListDataItem12.TextAlignment = System.Drawing.ContentAlignment.BottomLeft
        RadListDataItem13.Text = " 065-Banco Santander de Negocios"
        RadListDataItem14.Text = " 053-Banco W S. A."
        RadListDataItem15.Text = " 009-Banco Citibank Colombia"
        RadListDataItem16.Text = " 007-Bancolombia"
        RadListDataItem17.Text = " 066-Banco Cooperativo Coopcentral"
        RadListDataItem18.Text = " 058-Banco Credifinanciera S. A."
        RadListDataItem19.Text = " 051-Banco Davivienda S.A."
        RadListDataItem20.Text = " 063-Banco Finandina S. A."
        RadListDataItem21.Text = " 012-Banco GNB Sudameris"
        RadListDataItem22.Text = " 006-Banco Itaú"
        RadListDataItem23.Text = " 067-Mibanco S. A."
        RadListDataItem24.Text = "060-Banco Pichincha S. A."
        RadListDataItem25.Text = " 002-Banco Popular"
        RadListDataItem26.Text = "019-Scotiabank - Red Multibanca Colpatria"
        RadListDataItem27.Text = " 069-Banco Serfinanza"
        RadListDataItem28.Text = "073-Banco Unión"
        RadListDataItem29.Text = "999-Sin Banco"
        RadListDataItem29.TextOrientation = System.Windows.Forms.Orientation.Vertical
        Me.CmbBanco.Items.Add(RadListDataItem4)
        Me.CmbBanco.Items.Add(RadListDataItem5)
        Me.CmbBanco.Items.Add(RadListDataItem6)
        Me.CmbBanco.Items.Add(RadListDataItem7)
        Me.CmbBanco.Items.Add(RadListDataItem8)
        Me.CmbBanco.Items.Add(RadListDataItem9)
        Me.CmbBanco.Items.Add(RadListDataItem10)
        Me.CmbBanco.Items.Add(RadListDataItem11)
        Me.CmbBanco.Items.Add(RadListDataItem12)
        Me.CmbBanco.Items.Add(RadListDataItem13)
        Me.CmbBanco.Items.Add(RadListDataItem14)
        Me.CmbBanco.Items.Add(RadListDataItem15)
        Me.CmbBanco.Items.Add(RadListDataItem16)
        Me.CmbBanco.Items.Add(RadListDataItem17)
        Me.CmbBanco.Items.Add(RadListDataItem18)
        Me.CmbBanco.Items.Add(RadListDataItem19)
        Me.CmbBanco.Items.Add(RadListDataItem20)
        Me.CmbBanco.Items.Add(RadListDataItem21)
        Me.CmbBanco.Items.Add(RadListDataItem22)
        Me.CmbBanco.Items.Add(RadListDataItem23)
        Me.CmbBanco.Items.Add(RadListDataItem24)
        Me.CmbBanco.Items.Add(RadListDataItem25)
        Me.CmbBanco.Items.Add(RadListDataItem26)
        Me.CmbBanco.Items.Add(RadListDataItem27)
        Me.CmbBanco.Items.Add(RadListDataItem28)
        Me.CmbBanco.Items.Add(RadListDataItem29)
        Me.CmbBanco.Location = New System.Drawing.Point(404, 177)
        Me.CmbBanco.Name = "CmbBanco"
        Me.CmbBanco.Size = New System.Drawing.Size(224, 20)
        Me.CmbBanco.TabIndex = 107
        '
        'RadLabel15
        '
        Me.RadLabel15.Location = New System.Drawing.Point(306, 177)
        Me.RadLabel15.Name = "RadLabel15"
        Me.RadLabel15.Size = New System.Drawing.Size(39, 18)
        Me.RadLabel15.TabIndex = 112
        Me.RadLabel15.Text = "Banco:"
        '
        'TexNombre
        '
        Me.TexNombre.Location = New System.Drawing.Point(404, 69)
        Me.TexNombre.Name = "TexNombre"
        Me.TexNombre.Size = New System.Drawing.Size(224, 20)
        Me.TexNombre.TabIndex = 104
        Me.TexNombre.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadLabel18
        '
        Me.RadLabel18.Location = New System.Drawing.Point(306, 69)
        Me.RadLabel18.Name = "RadLabel18"
        Me.RadLabel18.Size = New System.Drawing.Size(50, 18)
        Me.RadLabel18.TabIndex = 110
        Me.RadLabel18.Text = "Nombre:"
        '
        'RadLabel19
        '
        Me.RadLabel19.Location = New System.Drawing.Point(305, 214)
        Me.RadLabel19.Name = "RadLabel19"
        Me.RadLabel19.Size = New System.Drawing.Size(89, 18)
        Me.RadLabel19.TabIndex = 111
        Me.RadLabel19.Text = "Cuenta bancaria:"
        '
        'TexCuentaBancaria
        '
        Me.TexCuentaBancaria.EmbeddedLabelText = "Solo numeros, sin espacios"
        Me.TexCuentaBancaria.Location = New System.Drawing.Point(404, 213)
        Me.TexCuentaBancaria.MaxLength = 18
        Me.TexCuentaBancaria.Name = "TexCuentaBancaria"
        Me.TexCuentaBancaria.Size = New System.Drawing.Size(224, 20)
        Me.TexCuentaBancaria.TabIndex = 108
        Me.TexCuentaBancaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DwCantidadDevolver
        '
        Me.DwCantidadDevolver.Location = New System.Drawing.Point(129, 140)
        Me.DwCantidadDevolver.Name = "DwCantidadDevolver"
        Me.DwCantidadDevolver.ReadOnly = True
        Me.DwCantidadDevolver.Size = New System.Drawing.Size(161, 20)
        Me.DwCantidadDevolver.TabIndex = 100
        Me.DwCantidadDevolver.Text = "----------"
        Me.DwCantidadDevolver.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DwCantidadDevolver.Wrap = True
        '
        'RadLabel13
        '
        Me.RadLabel13.Location = New System.Drawing.Point(16, 140)
        Me.RadLabel13.Name = "RadLabel13"
        Me.RadLabel13.Size = New System.Drawing.Size(89, 18)
        Me.RadLabel13.TabIndex = 109
        Me.RadLabel13.Text = "Piezas Devolver :"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(15, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 18)
        Me.Label8.TabIndex = 94
        Me.Label8.Text = "Fecha de Solicitud:"
        '
        'FechaBusqueda
        '
        Me.FechaBusqueda.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaBusqueda.Enabled = False
        Me.FechaBusqueda.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.FechaBusqueda.Location = New System.Drawing.Point(129, 40)
        Me.FechaBusqueda.Name = "FechaBusqueda"
        Me.FechaBusqueda.Size = New System.Drawing.Size(161, 20)
        Me.FechaBusqueda.TabIndex = 93
        Me.FechaBusqueda.Value = New Date(2023, 2, 14, 11, 44, 56, 0)
        '
        'TxtObservaciones
        '
        Me.TxtObservaciones.Location = New System.Drawing.Point(129, 209)
        Me.TxtObservaciones.Multiline = True
        Me.TxtObservaciones.Name = "TxtObservaciones"
        Me.TxtObservaciones.RootElement.StretchVertically = True
        Me.TxtObservaciones.Size = New System.Drawing.Size(162, 88)
        Me.TxtObservaciones.TabIndex = 103
        Me.TxtObservaciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadLabel8
        '
        Me.RadLabel8.Location = New System.Drawing.Point(15, 228)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(81, 18)
        Me.RadLabel8.TabIndex = 102
        Me.RadLabel8.Text = "Observaciones:"
        '
        'CmbDevolucion
        '
        Me.CmbDevolucion.DropDownAnimationEnabled = True
        Me.CmbDevolucion.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem30.Text = "T-TOTAL"
        RadListDataItem31.Text = "P-PARCIAL"
        RadListDataItem32.Text = "C-COMPENSACION"
        RadListDataItem33.Text = "E-ENVIO"
        RadListDataItem34.Text = "O-OTRO"
        Me.CmbDevolucion.Items.Add(RadListDataItem30)
        Me.CmbDevolucion.Items.Add(RadListDataItem31)
        Me.CmbDevolucion.Items.Add(RadListDataItem32)
        Me.CmbDevolucion.Items.Add(RadListDataItem33)
        Me.CmbDevolucion.Items.Add(RadListDataItem34)
        Me.CmbDevolucion.Location = New System.Drawing.Point(129, 69)
        Me.CmbDevolucion.Name = "CmbDevolucion"
        Me.CmbDevolucion.Size = New System.Drawing.Size(162, 20)
        Me.CmbDevolucion.TabIndex = 97
        '
        'CmbReembolso
        '
        Me.CmbReembolso.DropDownAnimationEnabled = True
        Me.CmbReembolso.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem35.Text = "01-MERCADO PAGO"
        RadListDataItem36.Text = "02-NEQUI"
        RadListDataItem37.Text = "03-DAVIPLATA"
        RadListDataItem38.Text = "04-Tranferencia"
        Me.CmbReembolso.Items.Add(RadListDataItem35)
        Me.CmbReembolso.Items.Add(RadListDataItem36)
        Me.CmbReembolso.Items.Add(RadListDataItem37)
        Me.CmbReembolso.Items.Add(RadListDataItem38)
        Me.CmbReembolso.Location = New System.Drawing.Point(129, 177)
        Me.CmbReembolso.Name = "CmbReembolso"
        Me.CmbReembolso.Size = New System.Drawing.Size(162, 20)
        Me.CmbReembolso.TabIndex = 101
        '
        'TxtCantidadDev
        '
        Me.TxtCantidadDev.Enabled = False
        Me.TxtCantidadDev.Location = New System.Drawing.Point(129, 100)
        Me.TxtCantidadDev.Name = "TxtCantidadDev"
        Me.TxtCantidadDev.Size = New System.Drawing.Size(162, 20)
        Me.TxtCantidadDev.TabIndex = 99
        Me.TxtCantidadDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadLabel7
        '
        Me.RadLabel7.Location = New System.Drawing.Point(15, 101)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(107, 18)
        Me.RadLabel7.TabIndex = 98
        Me.RadLabel7.Text = "Monto a Devolver $:"
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(15, 177)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(107, 18)
        Me.RadLabel4.TabIndex = 95
        Me.RadLabel4.Text = "Método Reembolso:"
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(15, 69)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(90, 18)
        Me.RadLabel5.TabIndex = 96
        Me.RadLabel5.Text = "Tipo Devolución:"
        '
        'Reembolsos1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1166, 447)
        Me.Controls.Add(Me.GroupReembolso)
        Me.Controls.Add(Me.Datos)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Reembolsos1"
        Me.Text = "Reembolsos1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Datos.ResumeLayout(False)
        Me.Datos.PerformLayout()
        CType(Me.TxtPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCantidad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtProducto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPlataforma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtFechaVta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupReembolso.ResumeLayout(False)
        Me.GroupReembolso.PerformLayout()
        CType(Me.ChbNombre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelCorreo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexCorreo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbTipoCuenta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexRut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbBanco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexNombre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexCuentaBancaria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtObservaciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbDevolucion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbReembolso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCantidadDev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Datos As GroupBox
    Friend WithEvents GroupReembolso As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents SearchTxt As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Btnbuscar As Button
    Friend WithEvents TxtPedido As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtPrecio As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtCantidad As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtProducto As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtPlataforma As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtCliente As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtFechaVta As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnCrear As Button
    Friend WithEvents BtnCancelar As Button
    Friend WithEvents BtnGuardar As Button
    Friend WithEvents ChbNombre As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents LabelCorreo As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexCorreo As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents CmbTipoCuenta As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexRut As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents CmbBanco As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel15 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexNombre As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel18 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel19 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexCuentaBancaria As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents DwCantidadDevolver As DomainUpDown
    Friend WithEvents RadLabel13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FechaBusqueda As DateTimePicker
    Friend WithEvents TxtObservaciones As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbDevolucion As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents CmbReembolso As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents TxtCantidadDev As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtNit As TextBox
    Friend WithEvents LbCelular As Label
    Friend WithEvents TxtCelular As TextBox
End Class
