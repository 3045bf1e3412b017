<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BalanceMK
    Inherits ListScreenForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Label1.Text = "Cliente:"
        Me.Name = "BalanceMK"
        Me.Text = "Balance por Marketplace"
        Me.ResumeLayout(False)
    End Sub
End Class
