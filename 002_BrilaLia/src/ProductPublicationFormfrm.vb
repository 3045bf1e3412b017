' Lets the user link a product to a sales channel: on load it fills the channel combo box, and on
' save it checks the first reference, inserts a product_to_publication row stamped with the
' current user and server time, refreshes the product form's publication list, then disposes
' itself.
Imports MySqlConnector
Public Class ProductPublicationFormfrm

    Private Sub ProductPublicationFormfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmd As MySqlCommand = New MySqlCommand
        ' ORDER BY 2 sorts by channel_name, so index 0 below preselects the alphabetically first
        ' channel.
        cmd.CommandText = "SELECT channel_id, channel_name FROM channel ORDER BY 2"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_channel_list")
        With CBChannel_id
            .DataSource = ds.Tables(0)
            .DisplayMember = "channel_name"
            .ValueMember = "channel_id"
            .SelectedIndex = 0
        End With

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim reference1, reference2 As String
        Dim productID, channelID As Integer

        Dim cmd As MySqlCommand = New MySqlCommand

        ' CType throws if the label text is not a valid integer.
        productID = CType(ProductIDLBL.Text, Integer)
        channelID = CType(CBChannel_id.SelectedValue.ToString, Integer)
        reference1 = Reference1Txt.Text
        reference2 = Reference2Txt.Text

        ' Len returns 0 for Nothing, so a reference must have at least three characters; "AB" is
        ' rejected, and reference2 is not checked.
        If Len(reference1) <= 2 Or IsNothing(reference1) Then
            MsgBox("Debe ingresar la referencia para esta publicacion", vbCritical, "Error")
            Reference1Txt.Focus()
            Exit Sub
        End If

        cmd.CommandText = "INSERT INTO `product_to_publication` (`product_id`, `reference1`, `reference2`, `channel_id`, `date_created`, user_id) VALUES (@product_id, @reference1, @reference2, @channel_id, NOW(), @user_id);"
        cmd.Parameters.AddWithValue("@product_id", productID)
        cmd.Parameters.AddWithValue("@reference1", reference1)
        cmd.Parameters.AddWithValue("@reference2", reference2)
        cmd.Parameters.AddWithValue("@channel_id", channelID)
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(cmd)

        ' Reloads the product form's list before this form is disposed, so the new row shows at
        ' once.
        ProductFormfrm._loadPublicationInfo()

        MsgBox("Se agrego publicacion correctamente")
        Me.Dispose()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub
End Class
