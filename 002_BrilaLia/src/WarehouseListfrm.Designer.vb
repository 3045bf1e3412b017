<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseListfrm
    Inherits ListScreenForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        ' A catalogue list: no dates.
        Me.Label3.Visible = False
        Me.DateTimePicker1.Visible = False
        Me.Label5.Visible = False
        Me.DateTimePicker2.Visible = False
        Me.SearchTxt.Size = New System.Drawing.Size(320, 24)
        Me.Name = "WarehouseListfrm"
        Me.Text = "Almacenes"
        Me.ResumeLayout(False)
    End Sub
End Class
