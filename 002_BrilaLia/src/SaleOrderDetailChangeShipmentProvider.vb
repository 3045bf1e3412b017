' Loads all carriers into the combo box on form load, and on click writes the chosen carrier's id
' and name onto one sale order header. It then shows the new name on the detail form and closes.
Imports MySqlConnector
Public Class SaleOrderDetailChangeShipmentProvider
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim cmd As New MySqlCommand
        ' CType throws on text that is not a whole number, so this conversion runs before the
        ' check below.
        Dim so_id As Integer = CType(SaleOrderIDTxt.Text, Integer)
        Dim new_shipment_provider_id As String = NewShipmentProvider.SelectedValue.ToString
        Dim new_shipment_provider_name As String = NewShipmentProvider.Text

        ' An Integer tests True only when nonzero, so an order id of 0 shows the notice instead.
        If so_id Then
            cmd.CommandText = "UPDATE sale_order_header SET carrier_id = @carrier_id," _
                + " shipment_provider = @shipment_provider " _
                + " WHERE sale_order_id = @sale_order_id"
            cmd.Parameters.AddWithValue("@carrier_id", new_shipment_provider_id)
            cmd.Parameters.AddWithValue("@shipment_provider", new_shipment_provider_name)
            cmd.Parameters.AddWithValue("@sale_order_id", so_id)

            ModelMain._InsertUpdateData(cmd)

            ' Sets the detail form's carrier box directly so it shows the saved name without
            ' reloading.
            SaleOrderDetailForm.CarrierTxt.Text = new_shipment_provider_name

            dispose()

        Else
            MsgBox("No se seleccino un pedido de venta",
           DirectCast(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle),
           "Aviso")
        End If


    End Sub

    Private Sub SaleOrderDetailChangeShipmentProvider_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As DataSet
        Dim mySqlCom As New MySqlCommand
        mySqlCom.CommandText = "SELECT carrier_id,carrier_name FROM carrier order by carrier_name"
        ds = ModelMain._GetDataSet(mySqlCom, "ds_list")

        With NewShipmentProvider
            .DataSource = ds.Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            ' Preselects the first carrier in name order, so the form opens with a carrier already
            ' chosen.
            .SelectedIndex = 0
        End With

    End Sub
End Class
