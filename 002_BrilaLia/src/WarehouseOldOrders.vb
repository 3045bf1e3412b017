' Turns scanned shipping-label codes into rows of an on-screen list of recent orders, and exports
' the checked rows to a text file. Pressing Enter in the tracking box normalises the scan, picks a
' carrier from its length and content, and looks the number up in MySQL. It first searches
' shipping_label_info and falls back to sale_order_header, then adds one grid row per number and
' recolours every row. The two link labels tick or untick every row, and the button writes the
' ticked rows to a semicolon-separated file. Every failure during a scan ends in the same catch
' block: an alarm sound, a message in ErrorLbl and an emptied input box.
Imports MySqlConnector
Imports System.IO

Public Class WarehouseOldOrders
    Private Sub WarehouseOldOrders_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Runs on every key press in TrackingNumberTXT but does work only for Enter. On Enter it fills
    ''' TrackingNumber and shipping_provider from the text, queries the database, checks the grid
    ''' for duplicates and appends a row. Every exception thrown here, including the Spanish
    ''' validation messages, is routed to the catch block at the end.
    ''' </summary>
    Private Sub TxtTrackingNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try

            Dim cmd As New MySqlCommand
            Dim TrackingNumber As String = ""
            Dim shipping_provider As String = ""

            ' Character 13 is carriage return. The scanner's Enter at the end of a scan triggers
            ' the lookup, and other keys just type into the box.
            If e.KeyChar = Convert.ToChar(13) Then
                Me.ErrorLbl.Text = ""
                ' Spaces are stripped first, so every length test below counts characters without
                ' spaces.
                TrackingNumberTXT.Text = TrackingNumberTXT.Text.Replace(" ", String.Empty)

                ' A scan containing any of these words, in any case, is cleared and dropped
                ' without an error message or sound.
                If TrackingNumberTXT.Text.IndexOf("Peso", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Zona", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Servicio", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Municipio", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Estado", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Entrega", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    TrackingNumberTXT.Text = String.Empty
                    Exit Sub
                Else
                    ' This length drives the carrier choice below. For example, "1234567890" (10
                    ' chars) lands in Case 10, 21.
                    Dim cadena_longitud As Integer = TrackingNumberTXT.Text.Length
                    If cadena_longitud = 0 Then
                        Throw New Exception("Guia invalida")
                    End If
                    ' Checked case-sensitively and before the length switch, so any scan
                    ' containing BTMKZ is BigTicket whatever its length.
                    If TrackingNumberTXT.Text.ToString.Contains("BTMKZ") Then
                        shipping_provider = "BigTicket"
                        TrackingNumber = TrackingNumberTXT.Text.ToString
                    Else
                        Select Case cadena_longitud
                            ' For 34 or more characters, "orden" anywhere selects iENVIOS. Exactly
                            ' 36 is treated as moova, and any other length as Fedex. Substring(22,
                            ' 12) is always in range because the length is at least 34; a 34-char
                            ' scan yields its last 12 characters.
                            Case Is >= 34
                                If TrackingNumberTXT.Text.IndexOf("orden", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                    shipping_provider = "iENVIOS"
                                    TrackingNumber = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                Else
                                    If cadena_longitud = 36 Then
                                        ' Apostrophes become hyphens, so a 36-char scan ends up in
                                        ' the same 8-4-4-4-12 hyphenated shape that Case 32
                                        ' builds.
                                        TrackingNumber = TrackingNumberTXT.Text.Replace("'", "-")
                                        shipping_provider = "moova"
                                    Else
                                        TrackingNumber = TrackingNumberTXT.Text.Substring(22, 12)
                                        shipping_provider = "Fedex"
                                    End If

                                End If
                            ' For 10 or 21 characters, a text not starting with "Orden" is 99Min
                            ' if it starts with "Mi" and DHL otherwise. Unlike the Case Is >= 34
                            ' branch, this iENVIOS branch also writes the stripped number back
                            ' into the text box.
                            Case 10, 21

                                If Not TrackingNumberTXT.Text.StartsWith("Orden", StringComparison.CurrentCultureIgnoreCase) Then
                                    If TrackingNumberTXT.Text.StartsWith("Mi", StringComparison.CurrentCultureIgnoreCase) Then
                                        TrackingNumber = TrackingNumberTXT.Text
                                        shipping_provider = "99Min"
                                    Else
                                        TrackingNumber = TrackingNumberTXT.Text
                                        shipping_provider = "DHL"
                                    End If
                                Else
                                    shipping_provider = "iENVIOS"
                                    TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                    TrackingNumber = TrackingNumberTXT.Text
                                End If
                            Case 11
                                ' InStr is case-sensitive here, so only an upper-case "MXF"
                                ' selects Walmart, and any other 11-char scan is MELI.
                                If InStr(1, TrackingNumberTXT.Text, "MXF") > 0 Then
                                    TrackingNumber = TrackingNumberTXT.Text
                                    shipping_provider = "Walmart"
                                Else
                                    TrackingNumber = TrackingNumberTXT.Text
                                    shipping_provider = "MELI"
                                End If
                            Case 22
                                TrackingNumber = TrackingNumberTXT.Text
                                shipping_provider = "Estafeta"
                            Case 30
                                ' A 30-char scan keeps the 8 characters at indexes 1 to 8. The
                                ' 31-char case below starts one position later, at index 2.
                                TrackingNumber = TrackingNumberTXT.Text.ToString.Substring(1, 8)
                                shipping_provider = "REDPACK"
                            Case 31
                                TrackingNumber = TrackingNumberTXT.Text.ToString.Substring(2, 8)
                                shipping_provider = "REDPACK"
                            ' For 12, 14 and 20 characters, only the 20-char case is cut to its
                            ' first 14 characters; 12- and 14-char scans are kept whole.
                            Case 12, 14, 20
                                TrackingNumber = TrackingNumberTXT.Text
                                If TrackingNumber.Length > 14 Then
                                    TrackingNumber = TrackingNumber.Substring(0, 14)
                                End If
                                shipping_provider = "PAQUETEXPRESS"
                            Case 32
                                TrackingNumber = TrackingNumberTXT.Text
                                ' Splits a 32-char value into groups of 8, 4, 4, 4 and 12 joined
                                ' by hyphens, giving 36 characters. For example, 32 hex digits
                                ' become a GUID-style string.
                                TrackingNumber = TrackingNumber.ToString.Substring(0, 8) & "-" &
                                                TrackingNumber.ToString.Substring(8, 4) & "-" &
                                                TrackingNumber.ToString.Substring(12, 4) & "-" &
                                                TrackingNumber.ToString.Substring(16, 4) & "-" &
                                                TrackingNumber.ToString.Substring(20, 12)
                                shipping_provider = "moova"
                            ' Any length not listed falls here. Text containing "orden" is still
                            ' treated as iENVIOS, and everything else is kept whole as "Otro".
                            Case Else
                                If TrackingNumberTXT.Text.IndexOf("orden", System.StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                    shipping_provider = "iENVIOS"
                                    TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                    TrackingNumber = TrackingNumberTXT.Text
                                Else
                                    TrackingNumber = TrackingNumberTXT.Text
                                    shipping_provider = "Otro"
                                End If

                        End Select
                    End If
                End If


                ' Numbers of 3 characters or fewer are ignored without any message. This also
                ' covers an iENVIOS scan whose stripped number is that short.
                If Len(TrackingNumber) > 3 Then

                    ' Searches labels created in the last 15 days. For each matching label, each
                    ' correlated subquery takes the newest sale_order_tracking date for one status
                    ' id, under the alias given. hours_delayed counts whole hours from the newest
                    ' status-2 entry to now, and is NULL when that entry does not exist.
                    cmd.CommandText = "SELECT
	                                    sli.sale_order_id,
                                        
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 6 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_assigned,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 7 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_printed,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_packed,
                                        (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 11 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_shipped,

	                                    TIMESTAMPDIFF(HOUR,(
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ),NOW() ) as hours_delayed

	                                    FROM
		                                    shipping_label_info as sli 
                                    WHERE
                                        sli.date_created >=(DATE_SUB(CURDATE(), INTERVAL 15 DAY))
	                                    AND sli.tracking_number = @tracking_number"
                    ' The number is passed as a parameter, so its characters go to the server as
                    ' data and never become part of the SQL text.
                    cmd.Parameters.AddWithValue("@tracking_number", TrackingNumber)

                    Dim shipping_data As DataSet = ModelMain._GetDataSet(cmd, "info_datatable")

                    Dim info_rows As Integer = shipping_data.Tables(0).Rows.Count
                    ' With no label row, the same timestamps are read from sale_order_header. It
                    ' matches either tracking_number or shipping_id_number and uses a 10-day
                    ' window on date_add instead of the 15-day label window.
                    If info_rows <= 0 Then
                        Dim cmd2 As New MySqlCommand

                        cmd2.CommandText = "SELECT
	                                    soh.sale_order_id,
                                        soh.carrier_shipping_status,
	                                    soh.date_add,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 6 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_assigned,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 7 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_printed,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_packed,
                                        (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 11 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_shipped,

	                                    TIMESTAMPDIFF(HOUR,(
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ),NOW() ) as hours_delayed

	                                    FROM
		                                    sale_order_header AS soh
                                       
                                    WHERE
	                                    (soh.tracking_number = @tracking_number or soh.shipping_id_number = @tracking_number) 
																			and soh.date_add >=(DATE_SUB(CURDATE(), INTERVAL 10 day));"
                        cmd2.Parameters.AddWithValue("@tracking_number", TrackingNumber)
                        Dim maindata As DataSet = ModelMain._GetDataSet(cmd2, "info2_dataset")

                        info_rows = maindata.Tables(0).Rows.Count
                        If info_rows <= 0 Then
                            Throw New Exception("Guia no encontrada")
                        Else
                            ' Compares against the normalised TrackingNumber, so two different
                            ' scans that map to the same number count as duplicates.
                            For Each row As DataGridViewRow In DataGridView1.Rows
                                If row.Cells("tracking_number").Value = TrackingNumber Then
                                    Throw New Exception("Guia capturada previamente")
                                End If
                            Next

                            'chk, tracking_number, sale_order_id, hours_delayed, carrier_name, date_add, date_assigned, date_printed, date_packed, date_shipped, carrier_shipping_status
                            Dim fila As String() = {False, TrackingNumber.ToString, maindata.Tables(0).Rows(0).Item("sale_order_id").ToString, maindata.Tables(0).Rows(0).Item("hours_delayed").ToString, shipping_provider, maindata.Tables(0).Rows(0).Item("date_add").ToString, maindata.Tables(0).Rows(0).Item("date_assigned").ToString, maindata.Tables(0).Rows(0).Item("date_printed").ToString, maindata.Tables(0).Rows(0).Item("date_packed").ToString, maindata.Tables(0).Rows(0).Item("date_shipped").ToString, maindata.Tables(0).Rows(0).Item("carrier_shipping_status").ToString}
                            ' fila is a String array, so the chk column receives the text "False".
                            ' The export later reads it back as a Boolean through VB's late-bound
                            ' conversion.
                            DataGridView1.Rows.Add(fila)

                            For y = 0 To DataGridView1.Rows.Count - 1
                                ' Recolours every row, not just the new one, using a 10-hour
                                ' threshold. The label branch below uses 20, so the last branch
                                ' that ran decides the colours of all rows. Example: hours_delayed
                                ' "12" with an empty date_shipped turns red here. A row with an
                                ' empty hours_delayed (no packed entry) stays white, because
                                ' AndAlso stops before the numeric comparison.
                                If DataGridView1.Rows(y).Cells("hours_delayed").Value <> "" AndAlso DataGridView1.Rows(y).Cells("hours_delayed").Value >= 10 And DataGridView1.Rows(y).Cells("date_shipped").Value = "" Then
                                    DataGridView1.Rows(y).DefaultCellStyle.BackColor = Color.Red
                                Else
                                    DataGridView1.Rows(y).DefaultCellStyle.BackColor = Color.White
                                End If

                            Next


                            ' Clearing and refocusing the box lets the next scan start at once.
                            TrackingNumberTXT.Text = ""
                            TrackingNumberTXT.Focus()
                        End If
                    Else
                        Dim cmd2 As New MySqlCommand
                        cmd2.CommandText = "SELECT soh.carrier_shipping_status, soh.date_add,soh.sale_order_id FROM sale_order_header AS soh WHERE soh.sale_order_id = @sale_order_id;"
                        ' Uses the sale_order_id of the first label row only, even if several
                        ' labels share the number.
                        cmd2.Parameters.AddWithValue("@sale_order_id", shipping_data.Tables(0).Rows(0).Item("sale_order_id"))
                        Dim maindata As DataSet = ModelMain._GetDataSet(cmd2, "sale_info")


                        ' CInt and Rows(0) expect the header query to return a row. If it returns
                        ' none, the exception reaches the catch block like any other error.
                        Dim sale_order_id As Integer = CInt(maindata.Tables(0).Rows(0).Item("sale_order_id"))
                        Dim carrier_shipping_status As String = maindata.Tables(0).Rows(0).Item("carrier_shipping_status").ToString
                        Dim date_add As String = maindata.Tables(0).Rows(0).Item("date_add").ToString

                        ' The duplicate check runs only after both queries, so a repeated scan
                        ' still reaches the database before it is rejected.
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If row.Cells("tracking_number").Value = TrackingNumber Then
                                Throw New Exception("Guia capturada previamente")
                            End If
                        Next
                        'chk, tracking_number, sale_order_id, hours_delayed, carrier_name, date_add, date_assigned, date_printed, date_packed, date_shipped, carrier_shipping_status
                        Dim fila As String() = {False, TrackingNumber.ToString, sale_order_id, shipping_data.Tables(0).Rows(0).Item("hours_delayed").ToString, shipping_provider, date_add, shipping_data.Tables(0).Rows(0).Item("date_assigned").ToString, shipping_data.Tables(0).Rows(0).Item("date_printed").ToString, shipping_data.Tables(0).Rows(0).Item("date_packed").ToString, shipping_data.Tables(0).Rows(0).Item("date_shipped").ToString, carrier_shipping_status}
                        DataGridView1.Rows.Add(fila)
                        For y = 0 To DataGridView1.Rows.Count - 1
                            ' Same recolouring as in the fallback branch, but rows need at least
                            ' 20 hours since packing and no shipped date to turn red.
                            If DataGridView1.Rows(y).Cells("hours_delayed").Value <> "" AndAlso DataGridView1.Rows(y).Cells("hours_delayed").Value >= 20 And DataGridView1.Rows(y).Cells("date_shipped").Value = "" Then
                                DataGridView1.Rows(y).DefaultCellStyle.BackColor = Color.Red
                            Else
                                DataGridView1.Rows(y).DefaultCellStyle.BackColor = Color.White
                            End If

                        Next
                        TrackingNumberTXT.Text = ""
                        TrackingNumberTXT.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Every failure, from an invalid or unknown number to a duplicate or a database error,
            ' gets the same alarm, the exception message in ErrorLbl and an emptied input box.
            My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
            ErrorLbl.Text = ex.Message
            TrackingNumberTXT.Text = ""
            TrackingNumberTXT.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trailing run of digits after the last non-digit character. For "Orden12345" the
    ''' backward scan stops at 'n' (index 4), so Substring(5) returns "12345".
    ''' </summary>
    Private Function IgnoraTextoiEnvios(ByVal codigo As String) As String
        Dim posInicio As Byte
        ' Scans from the end and stops at the first non-numeric character, which is the last one
        ' in the string.
        For i As Integer = codigo.Length - 1 To 0 Step -1
            If Not IsNumeric(codigo.Chars(i)) Then
                posInicio = CByte(i)
                Exit For
            End If
        Next
        Return codigo.Substring(posInicio + 1)

    End Function

    ''' <summary>
    ''' Ticks the chk cell of every grid row, so the next export includes all of them.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Unticks every row, so the export would write only the header line.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes the ticked grid rows to a semicolon-separated .txt file in a fixed folder, then opens
    ''' that folder. The header line always lists every column name, even when no rows are ticked.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dt As DateTime = DateTime.Now
        ' The folder is created on first use, so the export also works on a machine that has never
        ' run it.
        Dim csvFilepath = "C:\MerchantExportCOL"
        If Not Directory.Exists(csvFilepath) Then
            Directory.CreateDirectory(csvFilepath)
        End If

        ' The name uses the full date and time down to the second, e.g. 3 November 2024 at 10:05:07
        ' gives "delayed_20241103100507.txt". CreateText overwrites an existing file with the same name.
        Dim fileSysObject = File.CreateText(csvFilepath & "\" & "delayed_" & dt.ToString("yyyyMMddHHmmss") & ".txt")

        ' Semicolons are removed from every header and value, so no value can add an extra column
        ' to its line.
        Dim delimiter As String = ";"
        Dim cols_totales As Integer

        Dim valor As String
        Dim valores_row As String
        Dim primer_encabezado As Boolean = True

        ' Index of the last column, used both as the loop bound and to leave off the delimiter
        ' after the final field.
        cols_totales = DataGridView1.Columns.Count - 1

        'Se exportan los encabezados
        If primer_encabezado = True Then
            valores_row = ""

            For c As Integer = 0 To cols_totales
                ' Column Name, not HeaderText, is written. Each name is followed by ";" except the
                ' last, giving lines such as "chk;tracking_number;...;carrier_shipping_status".
                valores_row = valores_row + Replace(DataGridView1.Columns(c).Name, delimiter, "") & IIf(c < cols_totales, delimiter, "")
            Next

            fileSysObject.WriteLine(valores_row)
        End If

        'se exportan los datos
        For iRow As Integer = 0 To DataGridView1.Rows.Count - 1

            ' Only rows whose first cell, the chk column, converts to True are exported. Both real
            ' Booleans and the "True"/"False" strings from scanning work here.
            If DataGridView1.Rows(iRow).Cells(0).Value Then
                valores_row = ""
                For iCol As Integer = 0 To cols_totales
                    ' Empty cells become "NA", so every line keeps the same number of fields as
                    ' the header.
                    If IsDBNull(DataGridView1.Rows(iRow).Cells(iCol).Value) Or IsNothing(DataGridView1.Rows(iRow).Cells(iCol).Value) Then
                        valores_row = valores_row + Replace("NA", delimiter, "") & IIf(iCol < cols_totales, delimiter, "")
                    Else
                        valor = DataGridView1.Rows(iRow).Cells(iCol).Value.ToString()
                        ' Carriage returns and line feeds are removed, so each grid row stays on
                        ' exactly one line of the file.
                        valor = valor.Replace(vbCr, "").Replace(vbLf, "")
                        valores_row = valores_row + Replace(valor, delimiter, "") & IIf(iCol < cols_totales, delimiter, "")
                    End If
                Next

                fileSysObject.WriteLine(valores_row)
            End If

        Next
        ' Closing flushes the buffered text to disk. It must happen before the folder is opened,
        ' or the file may still appear empty.
        fileSysObject.Close()
        MsgBox("Se exporto correctamente")
        ' Opens the export folder with the shell's default handler for a directory, so the user
        ' can find the new file.
        System.Diagnostics.Process.Start(csvFilepath)
    End Sub
End Class
