<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupplierListfrm
    Inherits ListScreenForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.SuspendLayout()
        ' A catalogue list: no dates.
        Me.Label3.Visible = False
        Me.DateTimePicker1.Visible = False
        Me.Label5.Visible = False
        Me.DateTimePicker2.Visible = False
        Me.SearchTxt.Size = New System.Drawing.Size(320, 24)
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(6, 17)
        Me.Button1.Size = New System.Drawing.Size(95, 23)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Nuevo"
        Me.Button1.ThemeName = "Fluent"
        Me.Name = "SupplierListfrm"
        Me.Text = "Proveedores"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
End Class
