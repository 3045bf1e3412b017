' Shows the latest tracking events of one shipment in a read-only grid. Callers set
' tracking_number before the form loads. The Load handler then calls _loadShippmentTracking, which
' queries sale_order_tracking_history and binds the rows to five fixed columns, or shows a message
' when nothing is found.
Imports MySqlConnector

Public Class ShippmentTracking

    ''' <summary>
    ''' Must be assigned before the form is shown so the Load handler sees it; it is the query's
    ''' only parameter.
    ''' </summary>
    Public tracking_number As String

    Public Sub ShimppmentTracking_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only a value of exactly one space skips the query; Nothing compares as an empty string
        ' here, so an unset number still runs the search.
        If tracking_number <> " " Then
            _loadShippmentTracking()
        End If
    End Sub

    Public Sub _loadShippmentTracking()
        Dim CMD As New MySqlCommand

        ' Clearing the columns and the binding first lets the method run again without adding a
        ' second set of five columns.
        DGTracking.Columns.Clear()
        DGTracking.DataSource = Nothing

        ' Keeping only the newest row of each status_name returns one row per status, listed newest date first.
        CMD.CommandText = "SELECT h.* FROM `sale_order_tracking_history` h where h.tracking_number = @tracking_number " &
            vbTab & "AND h.date_tracking = (SELECT MAX(h2.date_tracking) FROM `sale_order_tracking_history` h2 " &
            vbTab & "WHERE h2.tracking_number = h.tracking_number AND h2.status_name <=> h.status_name) " &
            vbTab & "ORDER BY h.date_tracking DESC"
        ' The <=> null-safe comparison lets rows with a NULL status_name match each other, and
        ' rows tied on a status's newest date all come back.
        CMD.Parameters.AddWithValue("@tracking_number", tracking_number)

        Dim dsData As DataSet = _GetDataSet(CMD, "ds_tracking")
        Dim tot As Integer = dsData.Tables(0).Rows.Count

        If tot > 0 Then
            ' With auto-generation off, only the five columns defined below appear, even though
            ' h.* returns every table column.
            Me.DGTracking.AutoGenerateColumns = False
            Me.DGTracking.ColumnCount = 5
            Me.DGTracking.Columns(0).Name = "sale_order_id"
            Me.DGTracking.Columns(0).HeaderText = "#SO_ID"
            Me.DGTracking.Columns(0).DataPropertyName = "sale_order_id"
            Me.DGTracking.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DGTracking.Columns(0).ReadOnly = True

            Me.DGTracking.Columns(1).Name = "carrier_name"
            Me.DGTracking.Columns(1).HeaderText = "Paqueteria"
            Me.DGTracking.Columns(1).DataPropertyName = "carrier_name"
            Me.DGTracking.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DGTracking.Columns(1).ReadOnly = True

            Me.DGTracking.Columns(2).Name = "tracking_number"
            Me.DGTracking.Columns(2).HeaderText = "TrackingNumber"
            Me.DGTracking.Columns(2).DataPropertyName = "tracking_number"
            Me.DGTracking.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DGTracking.Columns(2).ReadOnly = True

            Me.DGTracking.Columns(3).Name = "status_name"
            Me.DGTracking.Columns(3).HeaderText = "Status"
            Me.DGTracking.Columns(3).DataPropertyName = "status_name"
            Me.DGTracking.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DGTracking.Columns(3).ReadOnly = True

            Me.DGTracking.Columns(4).Name = "date_tracking"
            Me.DGTracking.Columns(4).HeaderText = "Fecha"
            Me.DGTracking.Columns(4).DataPropertyName = "date_tracking"
            Me.DGTracking.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DGTracking.Columns(4).ReadOnly = True

            Me.DGTracking.DataSource = dsData.Tables(0)

        Else
            ' When there are no rows, the grid stays empty from the earlier clear.
            MsgBox("Sin resultados en la Búsqueda")
        End If


    End Sub


End Class
