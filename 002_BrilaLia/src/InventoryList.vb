' Looks up one inventory capture by the folio typed in, restricted to warehouse 11, and lists each
' captured line with its location, seller SKU, product name and counted total. The search handler
' fills the list and writes the summed total and the line count. The clear handler empties the
' list and the three text boxes and puts focus back on the folio box.
Imports MySqlConnector

Public Class InventoryList
    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        Lista.Items.Clear()
        Dim Com As New MySqlCommand

        ' The left joins keep a header that has no detail rows, so an empty capture still returns
        ' one row whose total is 0 through ifnull.
        Com.CommandText = "select c.location as ubicacion, seller_sku, product_name, ifnull(b.total,0) as total from inventories_capture_header as a left join inventories_capture_detail as b on a.Capture_ID=b.Capture_ID left join inventories_locations_sydarex as c on b.inventories_location_id=c.inventoriers_locations_Id left join product as d on d.product_id=b.product_id  where a.folio = @folio and a.warehouse_id = 11 order by Capture_detail_ID;"
        Com.Parameters.AddWithValue("@folio", TexFolio.Text)
        Dim ds As DataTable = ModelMain._GetDataTable(Com)
        Dim Conttotals As Integer
        Dim ContLineas As Integer
        ' An empty table that is not Nothing skips the loop and goes on to report a sum of 0.
        If IsNothing(ds) Then
            MsgBox("Sin registros encontrados", MsgBoxStyle.Information)
            TexSumLineas.Text = ""
            TexTotal.Text = ""
            TexFolio.Text = ""
            TexFolio.Focus()
            Exit Sub
        Else
            For Each row As DataRow In ds.Rows
                Dim idn As New ListViewItem(row("ubicacion").ToString())
                idn.SubItems.Add(row("seller_sku").ToString())
                idn.SubItems.Add(row("product_name").ToString())
                idn.SubItems.Add(row("total").ToString())
                Me.Lista.Items.Add(idn)

                Conttotals += row("total").ToString()
                ContLineas = ContLineas + 1

            Next
            ' A zero sum covers both a blank capture and a folio whose lines all counted 0.
            If Conttotals = 0 Then
                MsgBox("Folio Capturado en Blanco", MsgBoxStyle.Information)
            End If
            TexTotal.Text = Conttotals
            TexSumLineas.Text = ContLineas
        End If
    End Sub

    Private Sub BtnLimpiar_Click(sender As Object, e As EventArgs) Handles BtnLimpiar.Click
        Lista.Items.Clear()
        TexSumLineas.Text = ""
        TexTotal.Text = ""
        TexFolio.Text = ""
        TexFolio.Focus()
    End Sub
End Class
