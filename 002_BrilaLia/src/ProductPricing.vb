Imports MySqlConnector
Imports Telerik.WinControls
''' <summary>
''' Each time the window is shown, it clears the price box, reads the product name for the id in
''' ProductIDLbl and reloads the history grid, newest first. Saving a valid price writes the history
''' row and the product's price in one command, then reloads the grid.
''' </summary>
Public Class ProductPricing
    ''' <summary>
    ''' Price history (product_pricing) of the product whose id ProductFormfrm puts in ProductIDLbl.
    ''' A new price is added as a row and becomes the product's default_price.
    ''' </summary>
    Private Sub ProductPricing_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Hiding the window also raises VisibleChanged, so this return skips the queries on close.
        If Not Visible Then Return
        PriceTxt.Text = ""
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT product_name FROM product WHERE product_id = @product_id"
        cmd.Parameters.AddWithValue("@product_id", ProductIDLbl.Text)
        ProductNameLbl.Text = CStr(If(_execScalar(cmd), ""))
        _LoadPricing()
    End Sub

    Private Sub _LoadPricing()
        Dim cmd As New MySqlCommand
        ' Ordering by id after date keeps the latest insert first when two prices share the same
        ' second.
        cmd.CommandText = "SELECT pp.cost AS Precio, pp.date_created AS Fecha, u.user_fullname AS Usuario FROM product_pricing pp LEFT JOIN `user` u ON u.user_id = pp.user_id WHERE pp.product_id = @product_id ORDER BY pp.date_created DESC, pp.id DESC"
        cmd.Parameters.AddWithValue("@product_id", ProductIDLbl.Text)
        DataGridView1.DataSource = _GetDataTable(cmd)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim price As Decimal
        ' Text that doesn't parse, zero and negatives, e.g. "abc" or "-5", stop here before
        ' anything is written.
        If Not Decimal.TryParse(PriceTxt.Text, price) OrElse price <= 0 Then
            RadMessageBox.Show("El valor del precio de venta no es valido.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            Return
        End If
        Dim cmd As New MySqlCommand
        ' Both statements share @cost and @product_id, so the history row and default_price get
        ' the same value.
        cmd.CommandText = "INSERT INTO product_pricing (product_id, cost, date_created, user_id) VALUES (@product_id, @cost, NOW(), @user_id); UPDATE product SET default_price = @cost WHERE product_id = @product_id"
        cmd.Parameters.AddWithValue("@product_id", ProductIDLbl.Text)
        cmd.Parameters.AddWithValue("@cost", price)
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(cmd)
        PriceTxt.Text = ""
        ' The reload puts the new price at the top of the grid.
        _LoadPricing()
    End Sub
End Class
