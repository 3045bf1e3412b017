''' <summary>
''' The purchase order cancel reasons. The pick goes to ex_cancel_type_id of the open PurchaseOrderList
''' and the comment (or the reason's name when none is written) to ex_cancel_reason.
''' </summary>
Public Class PurchaseOrderCancelList
    Inherits PickerDialog
    Friend CommentsTxt As New Telerik.WinControls.UI.RadTextBox With {.Name = "CommentsTxt", .Location = New Point(96, 213), .Size = New Size(312, 20)}

    Public Sub New()
        Setup("PurchaseOrderCancelList", "Cancelar orden de compra", "Razon de cancelacion", "Seleccione una razon",
              "SELECT cancel_type_id, cancel_type_name AS Razon FROM purchase_order_cancel_type WHERE active = 1 ORDER BY cancel_type_name", AddressOf _SetPick)
        GroupBox1.Height = 200
        Controls.Add(New Telerik.WinControls.UI.RadLabel With {.Text = "Comentarios", .Location = New Point(12, 215)})
        Controls.Add(CommentsTxt)
    End Sub

    Private Sub _SetPick(id As Integer)
        If id = 0 Then CommentsTxt.Text = ""
        Dim reason As String = CommentsTxt.Text.Trim()
        If reason = "" AndAlso id <> 0 Then reason = CStr(DataGridView1.CurrentRow.Cells("Razon").Value)
        For Each f In Application.OpenForms.OfType(Of PurchaseOrderList)().ToList()
            f.ex_cancel_type_id = id
            f.ex_cancel_reason = reason
        Next
    End Sub
End Class
