<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaleOrderDetailChangeMediationCS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaleOrderDetailChangeMediationCS))
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusCSCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.RealReasonTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.AreaCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.SaleOrderIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderNumberLbl = New Telerik.WinControls.UI.RadLabel()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusCSCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RealReasonTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AreaCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceOrderNumberLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(51, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Estatus:"
        Me.Label1.ThemeName = "Fluent"
        '
        'StatusCSCB
        '
        Me.StatusCSCB.DropDownAnimationEnabled = True
        Me.StatusCSCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "No afecta"
        RadListDataItem2.Text = "Pendiente"
        RadListDataItem3.Text = "Afecta"
        RadListDataItem4.Text = "Ya no afecta"
        Me.StatusCSCB.Items.Add(RadListDataItem1)
        Me.StatusCSCB.Items.Add(RadListDataItem2)
        Me.StatusCSCB.Items.Add(RadListDataItem3)
        Me.StatusCSCB.Items.Add(RadListDataItem4)
        Me.StatusCSCB.Location = New System.Drawing.Point(13, 25)
        Me.StatusCSCB.Name = "StatusCSCB"
        Me.StatusCSCB.Size = New System.Drawing.Size(121, 24)
        Me.StatusCSCB.TabIndex = 1
        Me.StatusCSCB.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Motivo Real:"
        Me.Label2.ThemeName = "Fluent"
        '
        'RealReasonTxt
        '
        Me.RealReasonTxt.Location = New System.Drawing.Point(13, 74)
        Me.RealReasonTxt.Name = "RealReasonTxt"
        Me.RealReasonTxt.Size = New System.Drawing.Size(121, 24)
        Me.RealReasonTxt.TabIndex = 3
        Me.RealReasonTxt.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(57, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Area:"
        Me.Label3.ThemeName = "Fluent"
        '
        'AreaCB
        '
        Me.AreaCB.DropDownAnimationEnabled = True
        Me.AreaCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem5.Text = "Full"
        RadListDataItem6.Text = "Operaciones"
        RadListDataItem7.Text = "Defecto de fábrica"
        RadListDataItem8.Text = "Otro"
        RadListDataItem9.Text = "Paquetería"
        RadListDataItem10.Text = "Proveedores"
        RadListDataItem11.Text = "Catálogo"
        RadListDataItem12.Text = "Atención a clientes"
        Me.AreaCB.Items.Add(RadListDataItem5)
        Me.AreaCB.Items.Add(RadListDataItem6)
        Me.AreaCB.Items.Add(RadListDataItem7)
        Me.AreaCB.Items.Add(RadListDataItem8)
        Me.AreaCB.Items.Add(RadListDataItem9)
        Me.AreaCB.Items.Add(RadListDataItem10)
        Me.AreaCB.Items.Add(RadListDataItem11)
        Me.AreaCB.Items.Add(RadListDataItem12)
        Me.AreaCB.Location = New System.Drawing.Point(13, 118)
        Me.AreaCB.Name = "AreaCB"
        Me.AreaCB.Size = New System.Drawing.Size(121, 24)
        Me.AreaCB.TabIndex = 5
        Me.AreaCB.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(36, 156)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Guardar"
        Me.Button1.ThemeName = "Fluent"
        '
        'SaleOrderIdLbl
        '
        Me.SaleOrderIdLbl.Location = New System.Drawing.Point(13, 146)
        Me.SaleOrderIdLbl.Name = "SaleOrderIdLbl"
        Me.SaleOrderIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.SaleOrderIdLbl.TabIndex = 7
        Me.SaleOrderIdLbl.Text = "0"
        Me.SaleOrderIdLbl.ThemeName = "Fluent"
        Me.SaleOrderIdLbl.Visible = False
        '
        'ReferenceOrderNumberLbl
        '
        Me.ReferenceOrderNumberLbl.Location = New System.Drawing.Point(13, 161)
        Me.ReferenceOrderNumberLbl.Name = "ReferenceOrderNumberLbl"
        Me.ReferenceOrderNumberLbl.Size = New System.Drawing.Size(12, 18)
        Me.ReferenceOrderNumberLbl.TabIndex = 8
        Me.ReferenceOrderNumberLbl.Text = "0"
        Me.ReferenceOrderNumberLbl.ThemeName = "Fluent"
        Me.ReferenceOrderNumberLbl.Visible = False
        '
        'SaleOrderDetailChangeMediationCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(22, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(149, 191)
        Me.Controls.Add(Me.ReferenceOrderNumberLbl)
        Me.Controls.Add(Me.SaleOrderIdLbl)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.AreaCB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RealReasonTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.StatusCSCB)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SaleOrderDetailChangeMediationCS"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Cambiar Informacion"
        Me.ThemeName = "Fluent"
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusCSCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RealReasonTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AreaCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceOrderNumberLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusCSCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RealReasonTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AreaCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents SaleOrderIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderNumberLbl As Telerik.WinControls.UI.RadLabel
End Class
