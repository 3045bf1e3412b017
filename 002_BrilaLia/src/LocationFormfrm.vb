' Lets a user register a new storage location. On load, two combo boxes are filled from the
' warehouse and location_type tables through ModelMain._GetDataSet, and each starts on its first
' row. On save, the chosen ids, two radio-button flags and the typed name, aisle and X/Y/Z values
' are checked and joined into a barcode. They are then inserted as an active location row through
' ModelMain._InsertUpdateData. After the insert the location list grid is reloaded and this form
' is disposed, while the other button disposes it without saving.
Imports MerchantBLLWPF
Imports MySqlConnector

Public Class LocationFormfrm
    Private Sub LocationFormfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim cmd1 As New MySqlConnector.MySqlCommand
        Dim ds, ds1 As DataSet
        Dim sql As String
        ' ORDER BY 2 sorts warehouses by reference, the text shown in the list, while location
        ' types below are sorted by their id.
        sql = "SELECT warehouse_id, reference FROM warehouse ORDER BY 2"

        cmd.CommandText = sql
        ds = ModelMain._GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIDCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            ' Starting on index 0 gives SelectedValue a value before the save handler reads it.
            .SelectedIndex = 0
        End With

        sql = "SELECT location_type_id,location_type_name FROM location_type ORDER BY 1"
        cmd1.CommandText = sql
        ds1 = ModelMain._GetDataSet(cmd1, "ds_locationtype_list")
        With LocationTypeCB
            .DataSource = ds1.Tables(0)
            .DisplayMember = "location_type_name"
            .ValueMember = "location_type_id"
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim locationname As String
        Dim warehouseid As String
        Dim locationtypeid As String
        Dim isscrap As Integer = 0
        Dim isreturn As Integer = 0
        Dim pasillo As String
        Dim eje_x As String
        Dim eje_y As String
        Dim eje_z As String
        Dim barcode As String
        Dim sql As String
        locationname = LocationNameTxt.Text
        ' SelectedValue holds the id column set as ValueMember, not the shown text, and is sent as
        ' a string.
        warehouseid = WarehouseIDCB.SelectedValue.ToString
        locationtypeid = LocationTypeCB.SelectedValue.ToString
        isscrap = 0
        isreturn = 0
        ' Each flag becomes 1 only when its own radio button is checked, and is 0 otherwise.
        If RadioButton1.IsChecked Then
            isscrap = 1
        Else
            isscrap = 0
        End If


        If RadioButton2.IsChecked Then
            isreturn = 1
        Else
            isreturn = 0
        End If


        pasillo = PasilloTxt.Text
        eje_x = XTxt.Text
        eje_y = YTxt.Text
        eje_z = ZTxt.Text

        ' Checks run in order (name, aisle, X, Y, Z), and the first failure shows the message,
        ' focuses that box and saves nothing. A name needs at least three characters, so "A1" is
        ' rejected and "A01" passes.
        If Len(locationname) <= 2 Or IsNothing(locationname) Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            LocationNameTxt.Select()
            Exit Sub
        End If
        If Len(pasillo) <= 0 Or IsNothing(pasillo) Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            PasilloTxt.Select()
            Exit Sub
        End If
        ' IsNumeric accepts forms such as "1.5" or " 2", which then go into both the row and the
        ' barcode exactly as typed.
        If Len(eje_x) <= 0 Or IsNothing(eje_x) Or IsNumeric(eje_x) = False Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            XTxt.Select()
            Exit Sub
        End If
        If Len(eje_y) <= 0 Or IsNothing(eje_y) Or IsNumeric(eje_y) = False Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            YTxt.Select()
            Exit Sub
        End If
        If Len(eje_z) <= 0 Or IsNothing(eje_z) Or IsNumeric(eje_z) = False Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            ZTxt.Select()
            Exit Sub
        End If

        ' A dash separates the parts, so X 1 / Y 23 and X 12 / Y 3 get different barcodes. Example:
        ' aisle "a" with X 1, Y 2, Z 3 gives "a-1-2-3", which is stored as "A-1-2-3".
        barcode = pasillo + "-" + eje_x + "-" + eje_y + "-" + eje_z
        ' All values are bound as parameters, and active is always written as 1.
        sql = $"INSERT INTO `location` (`location_type_id`, `warehouse_id`, `location_name`, `is_scrap`, `is_return`, `pasillo`, `x`, `y`, `z`, `barcode`, `active`) VALUES (@location_type_id, @warehouse_id, @location_name, @is_scrap, @is_return, @pasillo, @x, @y, @z, @barcode, 1);"
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@location_type_id", locationtypeid)
        cmd.Parameters.AddWithValue("@warehouse_id", warehouseid)
        cmd.Parameters.AddWithValue("@location_name", locationname)
        cmd.Parameters.AddWithValue("@is_scrap", isscrap)
        cmd.Parameters.AddWithValue("@is_return", isreturn)
        ' The aisle is stored uppercased, like the barcode, so the two match in case.
        cmd.Parameters.AddWithValue("@pasillo", UCase(pasillo))
        cmd.Parameters.AddWithValue("@x", eje_x)
        cmd.Parameters.AddWithValue("@y", eje_y)
        cmd.Parameters.AddWithValue("@z", eje_z)
        cmd.Parameters.AddWithValue("@barcode", UCase(barcode))
        ModelMain._InsertUpdateData(cmd)
        LocationListfrm.LoadDataGridViewLocationList("Todos")
        Dispose()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dispose()
    End Sub
End Class
