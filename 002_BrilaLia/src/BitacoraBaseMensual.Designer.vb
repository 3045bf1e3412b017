<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BitacoraBaseMensual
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BitacoraBaseMensual))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.OptTimbrado = New System.Windows.Forms.RadioButton()
        Me.optPedido = New System.Windows.Forms.RadioButton()
        Me.CustomerIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.TXTTotalAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.chb_FilterByDate = New Telerik.WinControls.UI.RadCheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cmdImportarExcel = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.BtnFacListoCS_SR = New Telerik.WinControls.UI.RadButton()
        Me.cmdImportarAF = New Telerik.WinControls.UI.RadButton()
        Me.btnFacturaListo = New Telerik.WinControls.UI.RadButton()
        Me.btnExportarListo = New Telerik.WinControls.UI.RadButton()
        Me.BtnEnviarListo = New Telerik.WinControls.UI.RadButton()
        Me.ChannelStatusLB = New Telerik.WinControls.UI.RadListControl()
        Me.LinkUnselectAll = New System.Windows.Forms.LinkLabel()
        Me.LinkSelectAll = New System.Windows.Forms.LinkLabel()
        Me.MediationStatusLB = New Telerik.WinControls.UI.RadListControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTTotalAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.cmdImportarExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnFacListoCS_SR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdImportarAF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnFacturaListo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportarListo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnEnviarListo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationStatusLB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 147)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1064, 275)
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
        Me.DataGridView1.Location = New System.Drawing.Point(3, 22)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.Size = New System.Drawing.Size(1058, 250)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.OptTimbrado)
        Me.GroupBox3.Controls.Add(Me.optPedido)
        Me.GroupBox3.Controls.Add(Me.CustomerIdLB)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TXTTotalAmount)
        Me.GroupBox3.Controls.Add(Me.chb_FilterByDate)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox3.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SearchTxt)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(791, 130)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Busqueda"
        '
        'OptTimbrado
        '
        Me.OptTimbrado.AutoSize = True
        Me.OptTimbrado.Location = New System.Drawing.Point(672, 19)
        Me.OptTimbrado.Name = "OptTimbrado"
        Me.OptTimbrado.Size = New System.Drawing.Size(131, 23)
        Me.OptTimbrado.TabIndex = 40
        Me.OptTimbrado.Text = " Fecha Timbrado"
        Me.OptTimbrado.UseVisualStyleBackColor = True
        Me.OptTimbrado.Visible = False
        '
        'optPedido
        '
        Me.optPedido.AutoSize = True
        Me.optPedido.Checked = True
        Me.optPedido.Location = New System.Drawing.Point(554, 19)
        Me.optPedido.Name = "optPedido"
        Me.optPedido.Size = New System.Drawing.Size(114, 23)
        Me.optPedido.TabIndex = 39
        Me.optPedido.TabStop = True
        Me.optPedido.Text = " Fecha Pedido"
        Me.optPedido.UseVisualStyleBackColor = True
        '
        'CustomerIdLB
        '
        Me.CustomerIdLB.Location = New System.Drawing.Point(232, 20)
        Me.CustomerIdLB.Name = "CustomerIdLB"
        Me.CustomerIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CustomerIdLB.Size = New System.Drawing.Size(162, 95)
        Me.CustomerIdLB.TabIndex = 25
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(233, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 18)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Cliente:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(561, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 18)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "V.Totales:"
        '
        'TXTTotalAmount
        '
        Me.TXTTotalAmount.Location = New System.Drawing.Point(622, 93)
        Me.TXTTotalAmount.Name = "TXTTotalAmount"
        Me.TXTTotalAmount.ReadOnly = True
        Me.TXTTotalAmount.Size = New System.Drawing.Size(161, 24)
        Me.TXTTotalAmount.TabIndex = 26
        Me.TXTTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chb_FilterByDate
        '
        Me.chb_FilterByDate.Location = New System.Drawing.Point(554, 44)
        Me.chb_FilterByDate.Name = "chb_FilterByDate"
        Me.chb_FilterByDate.Size = New System.Drawing.Size(15, 15)
        Me.chb_FilterByDate.TabIndex = 24
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(622, 68)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(97, 22)
        Me.DateTimePicker2.TabIndex = 23
        Me.DateTimePicker2.Value = New Date(2018, 2, 12, 13, 58, 14, 0)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(578, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 18)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Hasta:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(575, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Desde:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(622, 42)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(97, 22)
        Me.DateTimePicker1.TabIndex = 20
        Me.DateTimePicker1.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.Location = New System.Drawing.Point(767, 68)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(58, 19)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(165, 24)
        Me.SearchTxt.TabIndex = 4
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(731, 42)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(52, 21)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Buscar"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Yellow
        Me.Button5.Location = New System.Drawing.Point(64, 45)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(86, 23)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "Exportar"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cmdImportarExcel)
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.BtnFacListoCS_SR)
        Me.GroupBox5.Controls.Add(Me.cmdImportarAF)
        Me.GroupBox5.Controls.Add(Me.btnFacturaListo)
        Me.GroupBox5.Controls.Add(Me.btnExportarListo)
        Me.GroupBox5.Controls.Add(Me.BtnEnviarListo)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.ChannelStatusLB)
        Me.GroupBox5.Controls.Add(Me.LinkUnselectAll)
        Me.GroupBox5.Controls.Add(Me.LinkSelectAll)
        Me.GroupBox5.Controls.Add(Me.MediationStatusLB)
        Me.GroupBox5.Location = New System.Drawing.Point(805, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(253, 129)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciones"
        '
        'cmdImportarExcel
        '
        Me.cmdImportarExcel.Enabled = False
        Me.cmdImportarExcel.Location = New System.Drawing.Point(139, 102)
        Me.cmdImportarExcel.Name = "cmdImportarExcel"
        Me.cmdImportarExcel.Size = New System.Drawing.Size(21, 18)
        Me.cmdImportarExcel.TabIndex = 19
        Me.cmdImportarExcel.Text = "Impo. Excel"
        Me.cmdImportarExcel.Visible = False
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(34, 102)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 18)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Enviar AF"
        Me.Button1.Visible = False
        '
        'BtnFacListoCS_SR
        '
        Me.BtnFacListoCS_SR.Enabled = False
        Me.BtnFacListoCS_SR.Location = New System.Drawing.Point(55, 102)
        Me.BtnFacListoCS_SR.Name = "BtnFacListoCS_SR"
        Me.BtnFacListoCS_SR.Size = New System.Drawing.Size(21, 18)
        Me.BtnFacListoCS_SR.TabIndex = 21
        Me.BtnFacListoCS_SR.Text = "Fac. Listo CS/SR"
        Me.BtnFacListoCS_SR.Visible = False
        '
        'cmdImportarAF
        '
        Me.cmdImportarAF.Enabled = False
        Me.cmdImportarAF.Location = New System.Drawing.Point(76, 102)
        Me.cmdImportarAF.Name = "cmdImportarAF"
        Me.cmdImportarAF.Size = New System.Drawing.Size(21, 18)
        Me.cmdImportarAF.TabIndex = 38
        Me.cmdImportarAF.Text = "Env. Exc. AF"
        Me.cmdImportarAF.Visible = False
        '
        'btnFacturaListo
        '
        Me.btnFacturaListo.Enabled = False
        Me.btnFacturaListo.Location = New System.Drawing.Point(97, 102)
        Me.btnFacturaListo.Name = "btnFacturaListo"
        Me.btnFacturaListo.Size = New System.Drawing.Size(21, 18)
        Me.btnFacturaListo.TabIndex = 19
        Me.btnFacturaListo.Text = "Fac. Listo Global"
        Me.btnFacturaListo.Visible = False
        '
        'btnExportarListo
        '
        Me.btnExportarListo.Enabled = False
        Me.btnExportarListo.Location = New System.Drawing.Point(118, 102)
        Me.btnExportarListo.Name = "btnExportarListo"
        Me.btnExportarListo.Size = New System.Drawing.Size(21, 18)
        Me.btnExportarListo.TabIndex = 18
        Me.btnExportarListo.Text = "Excel Listo"
        Me.btnExportarListo.Visible = False
        '
        'BtnEnviarListo
        '
        Me.BtnEnviarListo.Enabled = False
        Me.BtnEnviarListo.Location = New System.Drawing.Point(13, 102)
        Me.BtnEnviarListo.Name = "BtnEnviarListo"
        Me.BtnEnviarListo.Size = New System.Drawing.Size(21, 18)
        Me.BtnEnviarListo.TabIndex = 20
        Me.BtnEnviarListo.Text = "Enviar Listo"
        Me.BtnEnviarListo.Visible = False
        '
        'ChannelStatusLB
        '
        Me.ChannelStatusLB.Location = New System.Drawing.Point(121, 89)
        Me.ChannelStatusLB.Name = "ChannelStatusLB"
        Me.ChannelStatusLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ChannelStatusLB.Size = New System.Drawing.Size(19, 19)
        Me.ChannelStatusLB.TabIndex = 30
        Me.ChannelStatusLB.Visible = False
        '
        'LinkUnselectAll
        '
        Me.LinkUnselectAll.AutoSize = True
        Me.LinkUnselectAll.Location = New System.Drawing.Point(50, 15)
        Me.LinkUnselectAll.Name = "LinkUnselectAll"
        Me.LinkUnselectAll.Size = New System.Drawing.Size(62, 19)
        Me.LinkUnselectAll.TabIndex = 14
        Me.LinkUnselectAll.TabStop = True
        Me.LinkUnselectAll.Text = "Ninguno"
        Me.LinkUnselectAll.Visible = False
        '
        'LinkSelectAll
        '
        Me.LinkSelectAll.AutoSize = True
        Me.LinkSelectAll.Location = New System.Drawing.Point(6, 15)
        Me.LinkSelectAll.Name = "LinkSelectAll"
        Me.LinkSelectAll.Size = New System.Drawing.Size(45, 19)
        Me.LinkSelectAll.TabIndex = 13
        Me.LinkSelectAll.TabStop = True
        Me.LinkSelectAll.Text = "Todos"
        Me.LinkSelectAll.Visible = False
        '
        'MediationStatusLB
        '
        Me.MediationStatusLB.Location = New System.Drawing.Point(146, 89)
        Me.MediationStatusLB.Name = "MediationStatusLB"
        Me.MediationStatusLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.MediationStatusLB.Size = New System.Drawing.Size(20, 19)
        Me.MediationStatusLB.TabIndex = 32
        Me.MediationStatusLB.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1064, 147)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'BitacoraBaseMensual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1064, 422)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BitacoraBaseMensual"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = " Bitacora Base Mensual"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTTotalAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.cmdImportarExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnFacListoCS_SR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdImportarAF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnFacturaListo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportarListo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnEnviarListo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationStatusLB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents CustomerIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTTotalAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents cmdImportarExcel As Telerik.WinControls.UI.RadButton

    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnFacListoCS_SR As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmdImportarAF As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnFacturaListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnExportarListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnEnviarListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ChannelStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LinkUnselectAll As LinkLabel
    Friend WithEvents LinkSelectAll As LinkLabel
    Friend WithEvents MediationStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents OptTimbrado As RadioButton
    Friend WithEvents optPedido As RadioButton
End Class
