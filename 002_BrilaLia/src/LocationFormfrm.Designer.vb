<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocationFormfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LocationFormfrm))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.RadioButton2 = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadioButton1 = New Telerik.WinControls.UI.RadRadioButton()
        Me.ZTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.YTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.XTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.LocationTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.WarehouseIDCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.PasilloTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.LocationNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.RadioButton2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIDCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasilloTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(483, 254)
        Me.TabControl1.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RadioButton2)
        Me.TabPage1.Controls.Add(Me.RadioButton1)
        Me.TabPage1.Controls.Add(Me.ZTxt)
        Me.TabPage1.Controls.Add(Me.YTxt)
        Me.TabPage1.Controls.Add(Me.XTxt)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.LocationTypeCB)
        Me.TabPage1.Controls.Add(Me.WarehouseIDCB)
        Me.TabPage1.Controls.Add(Me.PasilloTxt)
        Me.TabPage1.Controls.Add(Me.LocationNameTxt)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(475, 228)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Informacion"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(92, 121)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(88, 18)
        Me.RadioButton2.TabIndex = 25
        Me.RadioButton2.Text = "Devoluciones"
        Me.RadioButton2.ThemeName = "Fluent"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(92, 98)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(49, 18)
        Me.RadioButton1.TabIndex = 24
        Me.RadioButton1.Text = "Scrap"
        Me.RadioButton1.ThemeName = "Fluent"
        '
        'ZTxt
        '
        Me.ZTxt.Location = New System.Drawing.Point(287, 95)
        Me.ZTxt.Name = "ZTxt"
        Me.ZTxt.Size = New System.Drawing.Size(100, 24)
        Me.ZTxt.TabIndex = 21
        Me.ZTxt.ThemeName = "Fluent"
        '
        'YTxt
        '
        Me.YTxt.Location = New System.Drawing.Point(287, 67)
        Me.YTxt.Name = "YTxt"
        Me.YTxt.Size = New System.Drawing.Size(100, 24)
        Me.YTxt.TabIndex = 20
        Me.YTxt.ThemeName = "Fluent"
        '
        'XTxt
        '
        Me.XTxt.Location = New System.Drawing.Point(287, 41)
        Me.XTxt.Name = "XTxt"
        Me.XTxt.Size = New System.Drawing.Size(100, 24)
        Me.XTxt.TabIndex = 19
        Me.XTxt.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(246, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 18)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Eje Z:"
        Me.Label7.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(246, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 18)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Eje Y:"
        Me.Label6.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(246, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 18)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Eje X:"
        Me.Label5.ThemeName = "Fluent"
        '
        'LocationTypeCB
        '
        Me.LocationTypeCB.DropDownAnimationEnabled = True
        Me.LocationTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.LocationTypeCB.Location = New System.Drawing.Point(92, 68)
        Me.LocationTypeCB.Name = "LocationTypeCB"
        Me.LocationTypeCB.Size = New System.Drawing.Size(121, 24)
        Me.LocationTypeCB.TabIndex = 15
        Me.LocationTypeCB.ThemeName = "Fluent"
        '
        'WarehouseIDCB
        '
        Me.WarehouseIDCB.DropDownAnimationEnabled = True
        Me.WarehouseIDCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.WarehouseIDCB.Location = New System.Drawing.Point(92, 41)
        Me.WarehouseIDCB.Name = "WarehouseIDCB"
        Me.WarehouseIDCB.Size = New System.Drawing.Size(121, 24)
        Me.WarehouseIDCB.TabIndex = 14
        Me.WarehouseIDCB.ThemeName = "Fluent"
        '
        'PasilloTxt
        '
        Me.PasilloTxt.Location = New System.Drawing.Point(287, 15)
        Me.PasilloTxt.Name = "PasilloTxt"
        Me.PasilloTxt.Size = New System.Drawing.Size(100, 24)
        Me.PasilloTxt.TabIndex = 13
        Me.PasilloTxt.ThemeName = "Fluent"
        '
        'LocationNameTxt
        '
        Me.LocationNameTxt.Location = New System.Drawing.Point(92, 15)
        Me.LocationNameTxt.Name = "LocationNameTxt"
        Me.LocationNameTxt.Size = New System.Drawing.Size(121, 24)
        Me.LocationNameTxt.TabIndex = 10
        Me.LocationNameTxt.ThemeName = "Fluent"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(39, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nombre:"
        Me.Label1.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Almacen:"
        Me.Label2.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Tipo Ubicación:"
        Me.Label3.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(241, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Pasillo:"
        Me.Label4.ThemeName = "Fluent"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 254)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(483, 57)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 22)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancelar"
        Me.Button2.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(396, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Crear"
        Me.Button1.ThemeName = "Fluent"
        '
        'LocationFormfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(483, 311)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LocationFormfrm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Locaciones"
        Me.ThemeName = "Fluent"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.RadioButton2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIDCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasilloTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents LocationTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents WarehouseIDCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents PasilloTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LocationNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ZTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents YTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents XTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadioButton2 As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadioButton1 As Telerik.WinControls.UI.RadRadioButton
End Class
