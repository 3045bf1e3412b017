<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountingPurchaseOrderList
    Inherits ListScreenForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Name = "AccountingPurchaseOrderList"
        Me.Text = "Listado de Compras Drop"
        Me.ResumeLayout(False)
    End Sub
End Class
