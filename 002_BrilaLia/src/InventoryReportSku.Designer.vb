<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventoryReportSku
    Inherits ListScreenForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Label1.Text = "SKU:"
        Me.Name = "InventoryReportSku"
        Me.Text = "Reporte por SKU"
        Me.ResumeLayout(False)
    End Sub
End Class
