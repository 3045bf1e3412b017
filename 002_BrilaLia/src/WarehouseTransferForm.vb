Imports MySqlConnector
Imports Telerik.WinControls
Public Class WarehouseTransferForm
    ''' <summary>
    ''' An inventory transfer between two locations (transfer_header / transfer_detail, listed by
    ''' WarehouseTransferList through mu_v_transferheaderinfo). SourceLBL "1" starts a new one; "0"
    ''' opens the transfer whose id is in TransferIDTxt. Both are set before Show.
    ''' </summary>
    Private Sub WarehouseTransferForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each dropdown gets its own query result. Row id 0 is the placeholder that Button2
        ' rejects as "no location chosen".
        For Each cb In {SourceCB, DestinationCB}
            Dim cmd As New MySqlCommand
            cmd.CommandText = "SELECT 0 AS location_id, '--Elija una opcion--' AS location_label UNION SELECT location_id, CONCAT(warehouse_name, ' - ', location_name) FROM mu_v_locationinfo WHERE active = 1 ORDER BY 2"
            With cb
                .DataSource = _GetDataTable(cmd)
                .DisplayMember = "location_label"
                .ValueMember = "location_id"
                .SelectedIndex = 0
            End With
        Next
        ' With "1" the form stays empty for a new transfer.
        If CStr(SourceLBL.Text) = "0" Then _LoadTransfer(CInt(TransferIDTxt.Text))
    End Sub

    ''' <summary>
    ''' Visible keeps this from firing before Load. At that point the dropdowns have no DataSource
    ''' yet, and _SelectLocation would fail.
    ''' </summary>
    Private Sub TransferIDTxt_TextChanged(sender As Object, e As EventArgs) Handles TransferIDTxt.TextChanged
        ' The list sets another id on the open default instance: reload it.
        If Visible AndAlso CStr(SourceLBL.Text) = "0" Then _LoadTransfer(CInt(TransferIDTxt.Text))
    End Sub

    ''' <summary>
    ''' The ids are compared as strings, so numeric types from the view and the table still match.
    ''' If no row matches, the selection is left as it was, for example when the stored location is
    ''' no longer active and so is not listed.
    ''' </summary>
    Private Sub _SelectLocation(cb As Telerik.WinControls.UI.RadDropDownList, location_id As Object)
        Dim t As DataTable = cb.DataSource
        For i As Integer = 0 To t.Rows.Count - 1
            If CStr(t.Rows(i)("location_id")) = CStr(location_id) Then cb.SelectedIndex = i
        Next
    End Sub

    Private Sub _LoadTransfer(transfer_id As Integer)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT * FROM mu_v_transferheaderinfo WHERE transfer_id = @transfer_id"
        cmd.Parameters.AddWithValue("@transfer_id", transfer_id)
        Dim header As DataTable = _GetDataTable(cmd)
        ' An unknown id changes nothing on the form.
        If header.Rows.Count = 0 Then Return
        Dim h As DataRow = header.Rows(0)
        ReferenceTxt.Text = If(IsDBNull(h("reference")), "", h("reference"))
        CommentsTxt.Text = If(IsDBNull(h("comments")), "", h("comments"))
        _SelectLocation(SourceCB, h("source_location_id"))
        _SelectLocation(DestinationCB, h("destination_location_id"))
        StatusLBL.Text = "Estatus: " & If(IsDBNull(h("status_name")), "", h("status_name"))
        Dim det As New MySqlCommand
        det.CommandText = "SELECT d.product_id, p.seller_sku, p.product_name, d.quantity FROM transfer_detail d LEFT JOIN product p ON p.product_id = d.product_id WHERE d.transfer_id = @transfer_id ORDER BY d.id"
        det.Parameters.AddWithValue("@transfer_id", transfer_id)
        ' Clearing first makes a reload replace the lines instead of appending them. The values
        ' are added in the grid's column order: product_id, SKU, name, quantity.
        DataGridView1.Rows.Clear()
        For Each r As DataRow In _GetDataTable(det).Rows
            DataGridView1.Rows.Add(r("product_id"), r("seller_sku"), r("product_name"), r("quantity"))
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The product is found by seller SKU, barcode or id; its quantity adds to a line already listed.
        Dim qty As Integer
        ' Only a whole positive number passes. "0", "-1" and "3.5" are all rejected.
        If Not Integer.TryParse(QtyTxt.Text, qty) OrElse qty <= 0 Then
            RadMessageBox.Show("La cantidad no es valida.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            Return
        End If
        Dim cmd As New MySqlCommand
        ' LIMIT 1 means that when a code fits several products, for example a SKU equal to another
        ' product's id, only the first row returned is used.
        cmd.CommandText = "SELECT product_id, seller_sku, product_name FROM product WHERE seller_sku = @code OR codebar = @code OR CAST(product_id AS CHAR) = @code LIMIT 1"
        cmd.Parameters.AddWithValue("@code", SkuTxt.Text.Trim())
        Dim found As DataTable = _GetDataTable(cmd)
        If found.Rows.Count = 0 Then
            RadMessageBox.Show("No se encontro el producto.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            Return
        End If
        Dim p As DataRow = found.Rows(0)
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' A product already listed is merged instead of duplicated. For example, a line of 4
            ' plus a new 3 becomes 7. QtyTxt is kept for the next scan.
            If CInt(row.Cells("product_id").Value) = CInt(p("product_id")) Then
                row.Cells("quantity").Value = CInt(row.Cells("quantity").Value) + qty
                SkuTxt.Text = ""
                Return
            End If
        Next
        DataGridView1.Rows.Add(p("product_id"), p("seller_sku"), p("product_name"), qty)
        SkuTxt.Text = ""
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim source_id As Integer = CInt(SourceCB.SelectedValue)
        Dim destination_id As Integer = CInt(DestinationCB.SelectedValue)
        ' Both locations must be real choices and must differ. Saving is refused for the
        ' placeholder or when source and destination are the same.
        If source_id = 0 OrElse destination_id = 0 OrElse source_id = destination_id Then
            RadMessageBox.Show("Seleccione una ubicacion de origen y una de destino distintas.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            Return
        End If
        If DataGridView1.Rows.Count = 0 Then
            RadMessageBox.Show("Agregue al menos un producto.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            Return
        End If
        Dim cmd As New MySqlCommand
        ' A new transfer gets status 1 and the current user. LAST_INSERT_ID in the same command
        ' returns its id. An edit keeps status and user, deletes every detail line, and returns
        ' the existing id, so the lines are rewritten below from the grid.
        If CStr(SourceLBL.Text) = "1" Then
            cmd.CommandText = "INSERT INTO transfer_header (reference, source_location_id, destination_location_id, status_id, comments, user_id, date_created) VALUES (@reference, @source, @destination, 1, @comments, @user_id, NOW()); SELECT LAST_INSERT_ID()"
            cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        Else
            cmd.CommandText = "UPDATE transfer_header SET reference = @reference, source_location_id = @source, destination_location_id = @destination, comments = @comments WHERE transfer_id = @transfer_id; DELETE FROM transfer_detail WHERE transfer_id = @transfer_id; SELECT @transfer_id"
            cmd.Parameters.AddWithValue("@transfer_id", CInt(TransferIDTxt.Text))
        End If
        cmd.Parameters.AddWithValue("@reference", ReferenceTxt.Text)
        cmd.Parameters.AddWithValue("@source", source_id)
        cmd.Parameters.AddWithValue("@destination", destination_id)
        cmd.Parameters.AddWithValue("@comments", CommentsTxt.Text)
        Dim transfer_id As Integer = CInt(_execScalar(cmd))
        ' Each line is inserted by its own command, only after the header has been saved and its
        ' id is known.
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim det As New MySqlCommand
            det.CommandText = "INSERT INTO transfer_detail (transfer_id, product_id, quantity) VALUES (@transfer_id, @product_id, @quantity)"
            det.Parameters.AddWithValue("@transfer_id", transfer_id)
            det.Parameters.AddWithValue("@product_id", row.Cells("product_id").Value)
            det.Parameters.AddWithValue("@quantity", row.Cells("quantity").Value)
            _InsertUpdateData(det)
        Next
        ' This switches the form into edit mode, so saving again updates instead of inserting.
        ' When this text changes, SourceLBL is still "1", so TextChanged does not reload. The
        ' explicit reload below does it once.
        TransferIDTxt.Text = transfer_id
        SourceLBL.Text = 0
        ' The reload shows what was stored, including the status name from the view.
        _LoadTransfer(transfer_id)
        RadMessageBox.Show("Transferencia " & transfer_id & " guardada.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
    End Sub
End Class
