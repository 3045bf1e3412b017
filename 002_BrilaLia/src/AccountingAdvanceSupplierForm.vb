' Shows one supplier advance: the supplier's name, the advance amount, how much of it paynote
' payments have already used, and what remains. It then lists those payments in a grid. The load
' handler reads the advance id from AdvanceIdTXT, so that box must hold a number before the form
' loads. Both queries run on one shared command and its single parameter. Double-clicking a
' paynote id in the grid opens the paynote form for that id.
Imports MySqlConnector

Public Class AccountingAdvanceSupplierForm

    Private Sub AccountingAdvanceSupplierForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1
        Dim DataC As New MySqlCommand
        Dim ds As New DataSet
        Dim i As Integer

        ' The Text is converted to Integer implicitly, so non-numeric text throws here.
        i = AdvanceIdTXT.Text
        ' SUM over the LEFT JOIN is NULL when no payment matches, so tied becomes 0 and rest
        ' becomes the full amount. Example: an advance of 1000 with payments of 300 and 200 gives
        ' tied 500 and rest 500.
        DataC.CommandText = "SELECT
	                        b.supplier_name,
	                        a.amount,
                            CASE WHEN SUM( c.amount ) IS NULL THEN
                            0 ELSE SUM( c.amount ) 
                            END AS tied,
                            CASE WHEN SUM(c.amount) IS NULL THEN
                            a.amount
                            ELSE a.amount - SUM(c.amount)
                            END AS rest
                            FROM
	                        advance_supplier AS a
	                        LEFT JOIN supplier AS b ON b.supplier_id = a.supplier_id 
	                        LEFT JOIN paynote_payment AS c ON c.advance_supplier_id = a.advance_supplier_id
                            WHERE
	                        a.advance_supplier_id = @advance_supplier_id"
        ' This parameter stays on DataC and is reused by the second query below.
        DataC.Parameters.AddWithValue("@advance_supplier_id", i)
        ds = _GetDataSet(DataC, "ds")

        ' An aggregate query without GROUP BY returns exactly one row, so Rows(0) exists even when
        ' no payment matches.
        SupplierNameTXT.Text = ds.Tables(0).Rows(0).Item("supplier_name")
        TotalAmountAdvanceTXT.Text = ds.Tables(0).Rows(0).Item("amount")
        TotalAmountInvoiceTXT.Text = ds.Tables(0).Rows(0).Item("tied")
        TotalAmountRestTXT.Text = ds.Tables(0).Rows(0).Item("rest")

        ' This replaces the text on the same command, keeping the @advance_supplier_id value
        ' already added.
        DataC.CommandText = "SELECT
	                        a.paynote_id,
	                        a.amount,
	                        b.bank_name
                            FROM
	                        paynote_payment AS a
	                        LEFT JOIN bank_name AS b ON b.bank_id = a.bank_id
                            WHERE
	                        a.advance_supplier_id = @advance_supplier_id"
        ds = _GetDataSet(DataC, "ds")
        Dim recordcount As Integer

        recordcount = ds.Tables(0).Rows.Count
        If recordcount > 0 Then
            GroupBox2.Text = "Resultado: " & recordcount & " registros"
            ' With auto-generation off, only the three columns defined below appear, each bound
            ' through its DataPropertyName.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 3

            DataGridView1.Columns(0).Name = "paynote_id"
            DataGridView1.Columns(0).HeaderText = "#NotaPago"
            DataGridView1.Columns(0).DataPropertyName() = "paynote_id"
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(0).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(1).Name = "amount"
            DataGridView1.Columns(1).HeaderText = "Monto"
            DataGridView1.Columns(1).DataPropertyName() = "amount"
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(1).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(2).Name = "bank_name"
            DataGridView1.Columns(2).HeaderText = "Banco"
            DataGridView1.Columns(2).DataPropertyName() = "bank_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

            DataGridView1.DataSource = ds.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."
        Else
            GroupBox2.Text = "Resultado: 0"
            ' 0 + 16 shows an OK button with the critical icon.
            MsgBox("Sin resultados en la busqueda", 0 + 16, "Sin resultados")
            Exit Sub
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only double-clicks in the paynote id column react.
        If e.ColumnIndex = 0 Then
            Dim i As Integer = DataGridView1.CurrentRow.Cells("paynote_id").Value
            ' The id goes onto the form's default instance before Show.
            AccountingPaynoteForm.PaynoteInfoTXT.Text = i
            AccountingPaynoteForm.Show()
        End If
    End Sub
End Class
