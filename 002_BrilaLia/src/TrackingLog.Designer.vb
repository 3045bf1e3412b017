<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrackingLog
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TrackingLog))
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.DataGridView1 = New System.Windows.Forms.DataGridView()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.LBaccion = New Telerik.WinControls.UI.RadListControl()
    Me.Label6 = New Telerik.WinControls.UI.RadLabel()
    Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
    Me.CustomerIdLB = New Telerik.WinControls.UI.RadListControl()
    Me.chb_FilterByDate = New Telerik.WinControls.UI.RadCheckBox()
    Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
    Me.Label7 = New Telerik.WinControls.UI.RadLabel()
    Me.Label8 = New Telerik.WinControls.UI.RadLabel()
    Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
    Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
    Me.Label1 = New Telerik.WinControls.UI.RadLabel()
    Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
    Me.Button3 = New Telerik.WinControls.UI.RadButton()
    Me.GroupBox2.SuspendLayout()
    CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    CType(Me.LBaccion, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.GroupBox2.TabIndex = 13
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
    Me.GroupBox1.Controls.Add(Me.GroupBox3)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
    Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(1136, 132)
    Me.GroupBox1.TabIndex = 12
    Me.GroupBox1.TabStop = False
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.LBaccion)
    Me.GroupBox3.Controls.Add(Me.Label6)
    Me.GroupBox3.Controls.Add(Me.RadLabel2)
    Me.GroupBox3.Controls.Add(Me.CustomerIdLB)
    Me.GroupBox3.Controls.Add(Me.chb_FilterByDate)
    Me.GroupBox3.Controls.Add(Me.DateTimePicker2)
    Me.GroupBox3.Controls.Add(Me.Label7)
    Me.GroupBox3.Controls.Add(Me.Label8)
    Me.GroupBox3.Controls.Add(Me.DateTimePicker1)
    Me.GroupBox3.Controls.Add(Me.LoadFlagLbl)
    Me.GroupBox3.Controls.Add(Me.Label1)
    Me.GroupBox3.Controls.Add(Me.SearchTxt)
    Me.GroupBox3.Controls.Add(Me.Button3)
    Me.GroupBox3.Location = New System.Drawing.Point(6, 12)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(991, 114)
    Me.GroupBox3.TabIndex = 11
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Busqueda"
    '
    'LBaccion
    '
    Me.LBaccion.ItemHeight = 24
    Me.LBaccion.Location = New System.Drawing.Point(323, 25)
    Me.LBaccion.Name = "LBaccion"
    Me.LBaccion.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.LBaccion.Size = New System.Drawing.Size(120, 82)
    Me.LBaccion.TabIndex = 41
    Me.LBaccion.ThemeName = "Fluent"
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(328, 9)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(42, 18)
    Me.Label6.TabIndex = 40
    Me.Label6.Text = "Accion:"
    Me.Label6.ThemeName = "Fluent"
    '
    'RadLabel2
    '
    Me.RadLabel2.Location = New System.Drawing.Point(189, 8)
    Me.RadLabel2.Name = "RadLabel2"
    Me.RadLabel2.Size = New System.Drawing.Size(43, 18)
    Me.RadLabel2.TabIndex = 8
    Me.RadLabel2.Text = "Cliente:"
    Me.RadLabel2.ThemeName = "Fluent"
    '
    'CustomerIdLB
    '
    Me.CustomerIdLB.ItemHeight = 24
    Me.CustomerIdLB.Location = New System.Drawing.Point(186, 26)
    Me.CustomerIdLB.Name = "CustomerIdLB"
    Me.CustomerIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.CustomerIdLB.Size = New System.Drawing.Size(119, 82)
    Me.CustomerIdLB.TabIndex = 33
    Me.CustomerIdLB.ThemeName = "Fluent"
    '
    'chb_FilterByDate
    '
    Me.chb_FilterByDate.Location = New System.Drawing.Point(674, 23)
    Me.chb_FilterByDate.Name = "chb_FilterByDate"
    Me.chb_FilterByDate.Size = New System.Drawing.Size(18, 18)
    Me.chb_FilterByDate.TabIndex = 24
    Me.chb_FilterByDate.ThemeName = "Fluent"
    '
    'DateTimePicker2
    '
    Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.DateTimePicker2.Location = New System.Drawing.Point(742, 47)
    Me.DateTimePicker2.Name = "DateTimePicker2"
    Me.DateTimePicker2.Size = New System.Drawing.Size(97, 20)
    Me.DateTimePicker2.TabIndex = 23
    Me.DateTimePicker2.Value = New Date(2022, 6, 2, 0, 0, 0, 0)
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(698, 49)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(37, 18)
    Me.Label7.TabIndex = 22
    Me.Label7.Text = "Hasta:"
    Me.Label7.ThemeName = "Fluent"
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(695, 24)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(40, 18)
    Me.Label8.TabIndex = 21
    Me.Label8.Text = "Desde:"
    Me.Label8.ThemeName = "Fluent"
    '
    'DateTimePicker1
    '
    Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.DateTimePicker1.Location = New System.Drawing.Point(742, 21)
    Me.DateTimePicker1.Name = "DateTimePicker1"
    Me.DateTimePicker1.Size = New System.Drawing.Size(97, 20)
    Me.DateTimePicker1.TabIndex = 20
    Me.DateTimePicker1.Value = New Date(2022, 6, 2, 0, 0, 0, 0)
    '
    'LoadFlagLbl
    '
    Me.LoadFlagLbl.Location = New System.Drawing.Point(890, 47)
    Me.LoadFlagLbl.Name = "LoadFlagLbl"
    Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
    Me.LoadFlagLbl.TabIndex = 10
    Me.LoadFlagLbl.Text = "0"
    Me.LoadFlagLbl.ThemeName = "Fluent"
    Me.LoadFlagLbl.Visible = False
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
    Me.Button3.Location = New System.Drawing.Point(851, 21)
    Me.Button3.Name = "Button3"
    Me.Button3.Size = New System.Drawing.Size(52, 21)
    Me.Button3.TabIndex = 6
    Me.Button3.Text = "Buscar"
    Me.Button3.ThemeName = "Fluent"
    '
    'TrackingLog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(1136, 422)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "TrackingLog"
    Me.RootElement.ApplyShapeToControl = True
    Me.Text = "Log"
    Me.ThemeName = "Fluent"
    Me.GroupBox2.ResumeLayout(False)
    CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    CType(Me.LBaccion, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents GroupBox2 As GroupBox
  Friend WithEvents DataGridView1 As DataGridView
  Friend WithEvents GroupBox1 As GroupBox
  Friend WithEvents GroupBox3 As GroupBox
  Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
  Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
  Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
  Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
  Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
  Friend WithEvents DateTimePicker2 As DateTimePicker
  Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
  Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
  Friend WithEvents DateTimePicker1 As DateTimePicker
  Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
  Friend WithEvents CustomerIdLB As Telerik.WinControls.UI.RadListControl
  Friend WithEvents LBaccion As Telerik.WinControls.UI.RadListControl
  Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
End Class
