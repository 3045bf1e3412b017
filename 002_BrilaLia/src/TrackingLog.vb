Imports MySqlConnector

Public Class TrackingLog

    Private Sub TrackingLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Dim mySqlCommand As New MySqlCommand


    ' ORDER BY 2 sorts the whole union by name, including the id 0 row, and SelectedIndex 0 then
    ' picks whatever row sorts first.
    mySqlCommand.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) GROUP BY customer_id,customer_name ORDER BY 2;"
    Dim ds_customer_list As DataSet = _GetDataSet(mySqlCommand, "ds_customer_list")
    With CustomerIdLB
      .DataSource = ds_customer_list.Tables(0)
      .DisplayMember = "customer_name"
      .ValueMember = "customer_id"
      .SelectedIndex = 0
    End With

    Dim MySqlCommand1 As New MySqlCommand

    MySqlCommand1.CommandText = "	SELECT 0 AS 'comment_type_id', '--Todos--' AS 'comment_type' UNION select comment_type_id, comment_type from comment_type where comment_type_id in (12,13)"
    Dim ds_type_action As DataSet = _GetDataSet(MySqlCommand1, "ds_type_action")
    With LBaccion
      .DataSource = ds_type_action.Tables(0)
      .DisplayMember = "comment_type"
      .ValueMember = "comment_type_id"
      .SelectedIndex = 0
    End With

  End Sub

  Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()

    End Sub


    Public Sub _SearchWarehouseDeliveryOrderList()


        ' The picker text is parsed and reformatted as yyyy-MM-dd, which drops any time part and
        ' gives strings that compare in date order as plain text.
        Dim dateDesde As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim dateHasta As Date = Convert.ToDateTime(DateTimePicker2.Text)

        Dim fechaD As String = String.Format("{0:yyyy-MM-dd}", dateDesde)
        Dim fechaH As String = String.Format("{0:yyyy-MM-dd}", dateHasta)

        Dim Dlist As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = CustomerIdLB.SelectedItems
        ' Joins the customer_id of each selected item with a trailing comma: ids 4 and 9 give
        ' '4,9,', which the next step trims to '4,9'. With nothing selected, the string stays
        ' empty.
        Dim Cadenadocustomer = Dlist.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        If Cadenadocustomer.Length > 0 Then
            Cadenadocustomer = Cadenadocustomer.Substring(0, Cadenadocustomer.Length - 1)
        End If

        Dim ListAccion As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = LBaccion.SelectedItems
        Dim CadenadoAccion = ListAccion.Aggregate("", Function(current1, SelectItems1) current1 + (SelectItems1("comment_type_id") & ","))
        If CadenadoAccion.Length > 0 Then
            CadenadoAccion = CadenadoAccion.Substring(0, CadenadoAccion.Length - 1)
        End If

        Dim searchString As String

        searchString = SearchTxt.Text



        Dim mySqlCommand1 As New MySqlConnector.MySqlCommand

        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' The parent form's status label is set back to '...' on the date error, results and
        ' no-results paths below.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query...."


        mySqlCommand1.CommandText = "SELECT
	                sale_order_id,
	                carrier_name,
	                tracking_number,
	                status_name,
	                date_created,
	                c.customer_name,
	                ct.comment_type 
                FROM
	                sale_order_tracking_Log AS a
	                INNER JOIN customer AS c ON a.Customer_id = c.customer_id
	                INNER JOIN comment_type AS ct ON a.id_type_comment = ct.comment_type_id
                     WHERE
                    1 = 1 
                    "
        ' Only search text longer than three characters filters. The whole text is bound as
        ' @search for the tracking number LIKE, and it is also split on commas into @so0, @so1 and
        ' so on, so '1234,5678' matches orders 1234 or 5678.
        If (Strings.Len(searchString) > 3) Then
      mySqlCommand1.Parameters.AddWithValue("@search", searchString)
      mySqlCommand1.CommandText &= "AND (a.sale_order_id in(" & AddListParameters(mySqlCommand1, "so", searchString) & ") Or a.tracking_number Like CONCAT('%', @search, '%') )"
    End If

    'in  filtorar por fechas
    Dim SDateD As String
    Dim SDateH As String

    If chb_FilterByDate.Checked = True Then

      SDateD = fechaD
      SDateH = fechaH


      ' Both strings are yyyy-MM-dd, so text order is date order. A start after the end resets
      ' both pickers to today and leaves before any query runs.
      If SDateD > SDateH Then
        DateTimePicker1.Value = Today
        DateTimePicker2.Value = Today
        Telerik.WinControls.RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha Incorrecta", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        MDIParent1.MDIMessage_lbl.Text = "..."
        Exit Sub
      End If
    Else
      ' '0' marks that no date filter was chosen, which sends the date step below to its two-month
      ' default.
      SDateD = "0"
      SDateH = "0"
    End If


    If Strings.Len(Cadenadocustomer) > 0 And Cadenadocustomer <> "0" Then

      mySqlCommand1.CommandText &= " AND a.Customer_id  in(" & AddListParameters(mySqlCommand1, "customer", Cadenadocustomer) & ")"

    End If

    If Strings.Len(CadenadoAccion) > 0 And CadenadoAccion <> "0" Then
      ' The 'action' prefix keeps these parameter names apart from the '@so' and '@customer' ones
      ' already on this command.
      mySqlCommand1.CommandText &= "AND comment_type_id in(" & AddListParameters(mySqlCommand1, "action", CadenadoAccion) & ")"

    End If

    If SDateD <> "0" And SDateH <> "0" Then
      ' A single day matches date_created text that holds the date followed by a space. A range
      ' makes the end day inclusive by comparing below the day after it.
      If SDateD = SDateH Then
        mySqlCommand1.CommandText &= "	AND date_created like'%" & SDateD & " %'"
      Else
            mySqlCommand1.CommandText &= " AND date_created >= '" & SDateD & "' AND date_created < DATE_ADD('" & SDateH & "', INTERVAL 1 DAY)"
    End If
    Else
        mySqlCommand1.CommandText &= " AND date_created >=(DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"

    End If

    mySqlCommand1.CommandText &= "order by sale_order_id"
    Dim ds_orderlist As DataSet = ModelMain._GetDataSet(mySqlCommand1, "ds_orderlist")

    Dim orderCount As Integer = ds_orderlist.Tables.Item(0).Rows.Count

    If (orderCount > 0) Then

      GroupBox2.Text = "Resultado: " & orderCount & "registros"
      Me.DataGridView1.AutoGenerateColumns = False

      ' On the cleared grid this creates seven plain columns, which are then bound by
      ' DataPropertyName. The names given here are the ones CellFormatting looks up.
      DataGridView1.ColumnCount = 7

      DataGridView1.Columns(0).Name = "sale_order_id"
      DataGridView1.Columns(0).HeaderText = "#SO_iD"
      DataGridView1.Columns(0).DataPropertyName = "sale_order_id"
      DataGridView1.Columns(0).Width = 60
      DataGridView1.Columns(0).ReadOnly = True

      DataGridView1.Columns(1).Name = "carrier_name"
      DataGridView1.Columns(1).HeaderText = "Paqueteria"
      DataGridView1.Columns(1).DataPropertyName = "carrier_name"
      DataGridView1.Columns(1).Width = 60
      DataGridView1.Columns(1).ReadOnly = True

      DataGridView1.Columns(2).Name = "tracking_number"
      DataGridView1.Columns(2).HeaderText = "TrackingNumber"
      DataGridView1.Columns(2).DataPropertyName = "tracking_number"
      DataGridView1.Columns(2).Width = 60
      DataGridView1.Columns(2).ReadOnly = True

      DataGridView1.Columns(3).Name = "status_name"
      DataGridView1.Columns(3).HeaderText = "Estatus"
      DataGridView1.Columns(3).DataPropertyName = "status_name"
      DataGridView1.Columns(3).Width = 10
      DataGridView1.Columns(3).ReadOnly = True

      DataGridView1.Columns(4).Name = "date_created"
      DataGridView1.Columns(4).HeaderText = "FechaCreacion"
      DataGridView1.Columns(4).DataPropertyName = "date_created"
      DataGridView1.Columns(4).Width = 60
      DataGridView1.Columns(4).ReadOnly = True

      DataGridView1.Columns(5).Name = "comment_type"
      DataGridView1.Columns(5).HeaderText = "Tipo"
      DataGridView1.Columns(5).DataPropertyName = "comment_type"
      DataGridView1.Columns(5).Width = 10
      DataGridView1.Columns(5).ReadOnly = True

      DataGridView1.Columns(6).Name = "customer_name"
      DataGridView1.Columns(6).HeaderText = "Cliente"
      DataGridView1.Columns(6).DataPropertyName = "customer_name"
      DataGridView1.Columns(6).Width = 60
      DataGridView1.Columns(6).ReadOnly = True


      DataGridView1.DataSource = ds_orderlist.Tables(0)

      MDIParent1.MDIMessage_lbl.Text = "..."

    Else

      GroupBox2.Text = "Resultado:0"
      MDIParent1.MDIMessage_lbl.Text = "..."

      MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "sin resultados")

    End If

  End Sub

  Private Function AddListParameters(command As MySqlCommand, prefix As String, values As String) As String
    Dim names As New List(Of String)
    Dim parts() As String = values.Split(","c)
    For index As Integer = 0 To parts.Length - 1
      Dim parameterName As String = "@" & prefix & index
      command.Parameters.AddWithValue(parameterName, parts(index))
      names.Add(parameterName)
    Next
    Return String.Join(",", names)
  End Function

  Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

    'This condition format a cell based on the value
    If e.RowIndex < 0 Then
      Exit Sub
    End If

    If e.ColumnIndex = 1 Then
      ' The lookup returns before the named columns exist, when the grid can still raise
      ' formatting events.
      If DataGridView1.Columns("carrier_name") Is Nothing Then
        Exit Sub
      End If

      If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("carrier_name").Value) Then
        Exit Sub
      End If

      Dim status_name As String = DataGridView1.Rows(e.RowIndex).Cells("carrier_name").Value

      ' An empty carrier name turns the order id and status text red. A null value was already
      ' skipped above, so its row keeps its colors.
      If status_name = "" Then
        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.ForeColor = Color.Red
        DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.ForeColor = Color.Red
      Else
        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
      End If
    End If
  End Sub

End Class
