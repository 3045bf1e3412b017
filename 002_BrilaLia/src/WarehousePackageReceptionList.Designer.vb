<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehousePackageReceptionList
    Inherits ListScreenForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Name = "WarehousePackageReceptionList"
        Me.Text = "Recepcion de Paquetes - Listado"
        Me.ResumeLayout(False)
    End Sub
End Class
