' Form for setting a product's stock on hand at one location. On load it fills the location and
' reason combo boxes from the database. The save handler reads those selections with the product
' id and new quantity, validates them, and passes them to ModelStock._ProductStockUpdate. On
' success it refreshes ProductFormfrm and closes itself.
Imports MySqlConnector
Imports Telerik.WinControls
Public Class ProductStockUpdatefrm
    Private Sub ProductStockUpdatefrm_Load(sender As Object, e As EventArgs) Handles Me.Load
        'LOAD location list
        Dim L_ocMysqlcmd As New MySqlCommand
        L_ocMysqlcmd.CommandText = "SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo ORDER BY 2"
        ' The same command object is reused for the reason query by replacing its CommandText.
        Dim L_OdsLocationList As DataSet = ModelMain._GetDataSet(L_ocMysqlcmd, "ds_location_list")
        Dim L_OdsReasonList As DataSet
        With LocationNameCB
            .DataSource = L_OdsLocationList.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
        End With

        ' The UNION adds a placeholder row with id 0, selected by default below, so the save
        ' handler can detect that no reason was chosen.
        L_ocMysqlcmd.CommandText = "SELECT 0 as 'reason_id', '--Elija una opcion--' as 'reason_description' UNION SELECT reason_id, reason_description FROM move_reason ORDER BY 1"
        L_OdsReasonList = ModelMain._GetDataSet(L_ocMysqlcmd, "ds_reason_list")
        With ReasonCB
            .DataSource = L_OdsReasonList.Tables(0)
            .DisplayMember = "reason_description"
            .ValueMember = "reason_id"
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'deben selecionar razon
        'deben colocar un comentario
        Try
            ' These Int32 assignments convert text implicitly; non-numeric input throws and is
            ' reported by the Catch block.
            Dim L_intProductID As Int32 = Me.ProductIDLBL.Text
            Dim L_intNewStock As Int32 = Me.NewStockOnHandTXT.Text
            Dim L_intLocation As Int32 = Me.LocationNameCB.SelectedValue.ToString
            Dim L_intReason As Int32 = Me.ReasonCB.SelectedValue.ToString
            Dim L_chaComments As String = Me.CommentsTXT.Text

            If L_intReason = 0 Then
                MsgBox("Seleccione la razon de este ajuste", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            ' Comments shorter than five characters, such as "ok", are rejected.
            If Len(L_chaComments) < 5 Then
                MsgBox("Escriba la razon del ajuste", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If


            ' The selected location is passed twice, as both location arguments.
            If ModelStock._ProductStockUpdate(L_intProductID, L_intNewStock, 4, "0", L_chaComments, L_intLocation, L_intLocation) = False Then
                MsgBox("UPS! algo salio mal... pero no te preocupes, un ejercito de simios voladores ya fue alertado y pronto lo resolveran.", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            ProductFormfrm._LoadProductInfo(L_intProductID)
            ProductFormfrm._loadStockInfo()
            ' The form is disposed only after the product form has been reloaded.
            Me.Dispose()
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", Windows.Forms.MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes without saving.
        Me.Dispose()
    End Sub
End Class
