' Lists supplier advances together with how much of each has been tied to paynote payments and how
' much remains. On load, a supplier combo is filled with a placeholder row of id 0 above the
' active suppliers. The search button builds one SELECT from the text box, the optional date range
' and the selected supplier, and runs it through _GetDataSet. It then binds the rows to a grid
' with seven hand-built columns and shades fully tied advances grey. Double-clicking an id cell
' hands that id to AccountingAdvanceSupplierForm and shows it, and the create button opens
' AccountingAdvanceSupplier modally.
Imports MySqlConnector
Public Class AccountingAdvanceSupplierList
	Private Sub AccountingAdvanceSupplierList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Dim _MySqlCommand As New MySqlCommand
		' ORDER BY 2 sorts the whole union by the name column, placeholder included. Id 0 is the
		' value _Search treats as "no supplier filter".
		_MySqlCommand.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
		Dim _DataSet As DataSet = _GetDataSet(_MySqlCommand, "ds_supplier_list")
		With SupplierIdCBX
			.DataSource = _DataSet.Tables(0)
			.DisplayMember = "supplier_name"
			.ValueMember = "supplier_id"
			' Selects the first row in sorted order.
			.SelectedIndex = 0
		End With
	End Sub

	Private Sub SearchBTN_Click(sender As System.Object, e As System.EventArgs) Handles SearchBTN.Click
		Call _Search()
	End Sub

	Private Sub _Search()
		' Both dates are rendered as fixed-width yyyy-MM-dd strings, so the string comparison
		' further down orders them the same way as the dates themselves.
		Dim Date1 As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
		Dim _Date1 As String = String.Format("{0:yyyy-MM-dd}", Date1)
		Dim Date2 As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
		Dim _Date2 As String = String.Format("{0:yyyy-MM-dd}", Date2)
		' A selected value of 0 means the placeholder is chosen and no supplier filter is added.
		Dim _SupplierId As Integer = CInt(SupplierIdCBX.SelectedValue.ToString)
		Dim SearchValue As String = SearchTXT.Text
		Dim _MySqlCommand As New MySqlCommand
		Dim _Records As Integer
		Dim _DataSet As DataSet
		' Columns are rebuilt on every search that returns rows, so the old ones are removed
		' first.
		DataGridView1.Columns.Clear()
		DataGridView1.DataSource = Nothing
		MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
		' tied is the SUM of paynote_payment amounts for the advance, and the CASE turns the NULL
		' that SUM gives for no payments into 0. rest is amount minus that sum; for example,
		' amount 1000 with payments of 300 and 200 gives tied 500 and rest 500.
		_MySqlCommand.CommandText = ("SELECT
	                        a.advance_supplier_id,
	                        b.supplier_name,
	                        a.amount,
	                        a.date_created,
	                        a.date_payed,
	                        c.user_name,
	                        CASE 
	                        WHEN (SELECT sum(z.amount) FROM paynote_payment as z WHERE z.advance_supplier_id = a.advance_supplier_id limit 1) IS NULL THEN
		                    0
	                        ELSE
		                    (SELECT sum(z.amount) FROM paynote_payment as z WHERE z.advance_supplier_id = a.advance_supplier_id limit 1)
                            END AS tied,
                            CASE 
	                        WHEN (SELECT sum(z.amount) FROM paynote_payment as z WHERE z.advance_supplier_id = a.advance_supplier_id limit 1) IS NULL THEN
		                    a.amount
	                        ELSE
		                    a.amount - (SELECT sum(z.amount) FROM paynote_payment as z WHERE z.advance_supplier_id = a.advance_supplier_id limit 1)
                            END AS rest
                            FROM
	                        advance_supplier AS a
	                        LEFT JOIN supplier AS b ON b.supplier_id = a.supplier_id
	                        LEFT JOIN `user` AS c ON c.user_id = a.user_id")
		' The always-true condition lets every later filter start with AND, whichever ones apply.
		_MySqlCommand.CommandText += " WHERE 1 = 1"
		' Text of four or more characters is matched anywhere inside the advance id, so "1234"
		' also matches 11234.
		If Len(SearchValue) > 3 Then
			_MySqlCommand.CommandText += " And (a.advance_supplier_id like @SearchValue )"
			_MySqlCommand.Parameters.AddWithValue("@SearchValue", "%" & SearchValue & "%")
		End If
		If FilterByDateCHB.Checked = True Then
			' If the start date is after the end date, both pickers are reset to today and the
			' search stops before any query runs.
			If _Date1 > _Date2 Then
				DateTimePicker1.Value = Today
				DateTimePicker2.Value = Today
				MsgBox("La fecha final debe ser posterior a la inicial.", MsgBoxStyle.Critical, "Aviso")
				Exit Sub
			End If
		Else
			' "0" acts as a marker so the date filter below is skipped when the checkbox is off.
			_Date1 = "0"
			_Date2 = "0"
		End If
		If _SupplierId <> 0 Then
			_MySqlCommand.CommandText += " AND (a.supplier_id = " & _SupplierId & ")"
		End If
		If _Date1 <> "0" And _Date2 <> "0" Then
			' For a single day, date_payed is matched by text containing that date; otherwise
			' BETWEEN takes an inclusive range.
			If _Date1 = _Date2 Then
				_MySqlCommand.CommandText += " AND (a.date_payed like '%" & _Date1 & "%')"
			Else
				_MySqlCommand.CommandText += " AND (a.date_payed between '" & _Date1 & "' AND '" & _Date2 & "')"
			End If
		End If
		_MySqlCommand.CommandText += " ORDER BY a.advance_supplier_id DESC"
		_DataSet = _GetDataSet(_MySqlCommand, "ds_orderlist")
		_Records = _DataSet.Tables(0).Rows.Count
		' With no rows, only the count and a message are shown, and the grid stays empty.
		If _Records = 0 Then
			GroupBox2.Text = "Resultado: 0"
			MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
		Else
			GroupBox2.Text = "Resultado: " & (_Records) & " registros"
			' Only these seven columns appear, each bound by DataPropertyName, so date_created
			' from the query is not displayed.
			DataGridView1.AutoGenerateColumns = False
			DataGridView1.ColumnCount = 7

			DataGridView1.Columns(0).Name = "advance_supplier_id"
			DataGridView1.Columns(0).HeaderText = "#Anticipo"
			DataGridView1.Columns(0).DataPropertyName = "advance_supplier_id"
			DataGridView1.Columns(0).ReadOnly = True
			DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(0).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(1).Name = "supplier_name"
			DataGridView1.Columns(1).HeaderText = "Proveedor"
			DataGridView1.Columns(1).DataPropertyName = "supplier_name"
			DataGridView1.Columns(1).ReadOnly = True
			DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(1).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(2).Name = "date_payed"
			DataGridView1.Columns(2).HeaderText = "DiaPago"
			DataGridView1.Columns(2).DataPropertyName = "date_payed"
			DataGridView1.Columns(2).ReadOnly = True
			DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(3).Name = "user_name"
			DataGridView1.Columns(3).HeaderText = "Usuario"
			DataGridView1.Columns(3).DataPropertyName = "user_name"
			DataGridView1.Columns(3).ReadOnly = True
			DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(4).Name = "amount"
			DataGridView1.Columns(4).HeaderText = "Monto"
			DataGridView1.Columns(4).DataPropertyName = "amount"
			DataGridView1.Columns(4).ReadOnly = True
			DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(5).Name = "tied"
			DataGridView1.Columns(5).HeaderText = "Comprobado"
			DataGridView1.Columns(5).DataPropertyName = "tied"
			DataGridView1.Columns(5).ReadOnly = True
			DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(5).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(6).Name = "rest"
			DataGridView1.Columns(6).HeaderText = "Restante"
			DataGridView1.Columns(6).DataPropertyName = "rest"
			DataGridView1.Columns(6).ReadOnly = True
			DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(6).Resizable = DataGridViewTriState.True
			DataGridView1.DataSource = _DataSet.Tables(0)
			' Rows whose remaining balance compares equal to "0" get a grey background.
			Dim r As Integer = DataGridView1.Rows.Count - 1
			Dim i As Integer = 0
			Do While i <= r
				If DataGridView1.Rows(i).Cells("rest").Value = "0" Then
					DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer))
				End If
				i += 1
			Loop
			' The status label is reset only on the path that returns rows.
			MDIParent1.MDIMessage_lbl.Text = "..."
		End If
	End Sub

	Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
		' Only a double-click in the id column opens the detail form, using the id of the current
		' row.
		If e.ColumnIndex = 0 Then
			Dim _Row As String = DataGridView1.CurrentRow.Cells("advance_supplier_id").Value
			' The id is written into the form before Show, so the form already has it when it
			' appears.
			AccountingAdvanceSupplierForm.AdvanceIdTXT.Text = _Row
			AccountingAdvanceSupplierForm.Show()
		End If
	End Sub

	Private Sub CreateAdvanceSupplierBTN_Click(sender As Object, e As EventArgs) Handles CreateAdvanceSupplierBTN.Click
		' ShowDialog blocks until the dialog closes, and the list is not searched again
		' afterwards.
		AccountingAdvanceSupplier.ShowDialog()
	End Sub
End Class
