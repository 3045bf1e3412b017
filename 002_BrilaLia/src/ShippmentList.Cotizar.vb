' Quotes shipping for one sale order with every carrier in _carrierList and shows the offers in a
' grid sorted by price. The click handler loads the order through a stored procedure and the
' warehouse chosen in ShipmentFormCB, reusing _transientDT for both and keeping the results in
' _order and _sender. It then calls UpdateProps and QuoteListAsync for each carrier, waits for
' every quote, adds the rows through AddQuoteRow, re-sorts the grid and calls _getCheaper.
Imports System.Net.Mail
Imports System.Threading
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports BrilaLia.BrilaLia.Models
Imports BrilaLia.BrilaLia.Models.DB
Imports BrilaLia.BrilaLia.Models.Logistic
Imports BrilaLia.BrilaLia.Models.Cache.Catalogs
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI.Localization

Partial Public Class ShippmentList
    Inherits RadForm


    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The grid is emptied and both buttons are disabled up front, and each exit path below,
        ' including the failures, calls UnlockButtons.
        DataGridViewSrEnvios.Rows.Clear()
        Button1.Enabled = False
        btnCreateLabel.Enabled = False
        Dim scdata As New List(Of String())
        Dim scdata1 As New List(Of String())
        Dim orderCommand As New MySqlConnector.MySqlCommand("CALL SP_Merch_Get_Shippment_Info(@saleOrderId)")
        orderCommand.Parameters.AddWithValue("@saleOrderId", SaleOrderIdLbl.Text)
        ' A Nothing table from _GetDataTable counts as a failed load and ends the handler before
        ' any carrier is quoted.
        _transientDT = _GetDataTable(orderCommand)
        If _transientDT Is Nothing Then
            RadMessageBox.Show("No se pud\o cargar la información del pedido, intentelo de nuevo.", "Error al cargar la orden", MessageBoxButtons.OK, RadMessageIcon.Error)
            UnlockButtons()
            Exit Sub
        Else
            _order = New RequiredCarriersProps(_transientDT)
        End If


        Dim warehouseCommand As New MySqlConnector.MySqlCommand("SELECT * FROM warehouse WHERE warehouse_id = @warehouseId")
        warehouseCommand.Parameters.AddWithValue("@warehouseId", ShipmentFormCB.SelectedValue)
        _transientDT = _GetDataTable(warehouseCommand)
        If _transientDT Is Nothing Then
            RadMessageBox.Show("No se pudo cargar la información del almacen, intentelo de nuevo.", "Error al cargar almacen", MessageBoxButtons.OK, RadMessageIcon.Error)
            UnlockButtons()
            Exit Sub
        End If
        _sender = New TableWarehouse(_transientDT)
        ' _order and _sender are assigned before the carrier loop, so both are set by the time
        ' UpdateProps runs for each carrier.
        _quoteList.Clear()
        Dim tasks As New List(Of Task(Of List(Of String())))

        For Each Carrier As IGeneralCarrier In _carrierList
            UpdateProps(Carrier)
            tasks.Add(Carrier.QuoteListAsync)
        Next

        ' Every carrier is quoted concurrently, and the results come back in the same order as
        ' _carrierList. If any quote task throws, the error is reported and no rows are added.
        Dim Restuls() As List(Of String())
        Try
            Restuls = Await Task.WhenAll(tasks)
        Catch ex As Exception
            RadMessageBox.Show("No se pudieron obtener las cotizaciones, intentelo de nuevo.", "Error al cotizar", MessageBoxButtons.OK, RadMessageIcon.Error)
            UnlockButtons()
            Exit Sub
        End Try

        scdata.Clear()
        For Each res As List(Of String()) In Restuls
            ' A carrier that returns Nothing or an empty list adds no rows, so only carriers with
            ' quotes appear in the grid.
            If res Is Nothing Then Continue For
            If res.Count = 0 Then
                Continue For
            Else
                For Each val As String() In res
                    scdata.Add(val)
                Next
            End If
        Next

        scdata.ForEach(Sub(quote) AddQuoteRow(quote))

        ' An empty grid at this point means no carrier returned a quote.
        If DataGridViewSrEnvios.Rows.Count = 0 Then
            RadMessageBox.Show("No se encontro cobertura en ninguna paquetera.", "Pedido sin cobertura", MessageBoxButtons.OK, RadMessageIcon.Error)
        Else
            ' Sorts rows from lowest to highest by cell 4 parsed as a Double and skips the grid's
            ' new-row placeholder; for example, rows with 250.5 and 180 end up with 180 first. A
            ' cell 4 value that does not parse as a Double throws.
            Dim orderDetail As List(Of DataGridViewRow) = DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow).
                Where(Function(row) Not row.IsNewRow).
                OrderBy(Function(row) Double.Parse(row.Cells(4).Value)).
                ToList

            DataGridViewSrEnvios.Rows.Clear()

            For Each row As DataGridViewRow In orderDetail
                ' DataGridViewRow.Clone copies the row's structure but not its cell values, so the
                ' loop below copies each value by hand.
                DataGridViewSrEnvios.Rows.Add(row.Clone)
                'add row cell data'
                For i As Integer = 0 To row.Cells.Count - 1
                    ' Add cell data manually.
                    DataGridViewSrEnvios.Rows(DataGridViewSrEnvios.Rows.Count - 1).Cells(i).Value = row.Cells(i).Value
                Next
            Next

            _getCheaper()
        End If
        ' _getCheaper also runs on the no-coverage branch, when the grid is empty.
        _getCheaper()
        UnlockButtons()

    End Sub

End Class
