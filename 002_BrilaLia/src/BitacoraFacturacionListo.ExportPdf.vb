' Downloads invoice PDFs for the rows ticked in the form's grid and saves them to disk, and also
' offers two entry points that hand the same grid to other batch routines. ExportarPDF gathers the
' checked rows into tuples, then sends one authenticated GET per invoice to a URL built from the
' row's ID. Each response is JSON whose "base64" field carries the PDF bytes. A single selection
' is saved to a file the user picks, with one token refresh and retry on a 401; several selections
' are written into a timestamped folder, zipped, and the folder removed. Failures go to the grid
' of WarehouseDeliveryOrderListLog, whose _contadores is called before it is shown.
Imports BrilaLia.MerchantBrain
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Threading
Imports ClosedXML.Excel
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates
Imports RestSharp
Imports BrilaLia.wsdian
Imports BrilaLia.Wilaya
Imports System.Net.Http.Headers


Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    Public Async Function ExportarPDF(url As String, token As String, additionalParam As String) As Task

        ' Each tuple holds the ID, reference_order_number twice, then sale_order_id; later code
        ' picks fields by position, so this order matters.
        Dim seleccionadas As New List(Of Tuple(Of String, String, String, String))

        For Each row As DataGridViewRow In DataGridView1.Rows

            ' Rows whose checkbox cell is empty are skipped; any other value must convert to
            ' Boolean.
            If row.Cells("chk").Value IsNot Nothing AndAlso Convert.ToBoolean(row.Cells("chk").Value) Then

                Dim id As String = row.Cells("ID").Value.ToString()
                Dim refNum As String = row.Cells("reference_order_number").Value.ToString()
                Dim reference_id As String = row.Cells("sale_order_id").Value.ToString()
                Dim referenceOrderNumber As String = refNum
                seleccionadas.Add(Tuple.Create(id, referenceOrderNumber, refNum, reference_id))

            End If

        Next

        ' With nothing ticked, the user is told and no dialog opens and no request is sent.
        If seleccionadas.Count = 0 Then

            MessageBox.Show("No hay facturas seleccionadas.", "Aviso")
            Return

        End If

        Dim handler As New HttpClientHandler()

        Using client As New HttpClient(handler)

            ' One client serves every request of a run, so this 180-second limit applies to each
            ' GET separately.
            client.Timeout = TimeSpan.FromSeconds(180)
            Try

                ' Headers are set once on the shared client so every request in the loop carries
                ' them; only the single-file path replaces Authorization after a 401.
                client.DefaultRequestHeaders.Authorization = New System.Net.Http.Headers.AuthenticationHeaderValue("Bearer", token)
                client.DefaultRequestHeaders.Add("Partner-Id", "YOUR_PARTNER_ID")
                client.DefaultRequestHeaders.Accept.Clear()
                client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))

                If seleccionadas.Count = 1 Then

                    Dim id = seleccionadas(0).Item1
                    Dim refNum = seleccionadas(0).Item2
                    Dim reference_id = seleccionadas(0).Item4
                    Dim referenceOrderNumber = seleccionadas(0).Item4
                    ' Replace swaps every occurrence of "id" in url, so a template like
                    ' ".../invoices/id/pdf" with ID 42 becomes ".../invoices/42/pdf".
                    Dim url_id As String = url.Replace("id", id)


                    'Descarga Directa

                    Dim saveFileDialog As New SaveFileDialog With {
                        .Title = "Guardar PDF",
                        .Filter = "Archivo PDF (*.pdf)|*.pdf",
                        .FileName = $"{refNum}.pdf"
                        }

                    ' Cancelling the save dialog ends the method without sending a request.
                    If saveFileDialog.ShowDialog() = DialogResult.OK Then

                        Cursor.Current = Cursors.WaitCursor

                        Dim response = Await client.GetAsync(url_id)

                        ' A 401 triggers one call to RefrescarTokenAsync and one retry; if no
                        ' token comes back, the user is told, and the 401 response falls through
                        ' to the error branch below, where it is logged.
                        If response.StatusCode = HttpStatusCode.Unauthorized Then
                            Console.WriteLine("401 detectado al descargar PDF. Refrescando token...")
                            Dim nuevoToken = Await RefrescarTokenAsync()
                            If Not String.IsNullOrEmpty(nuevoToken) Then
                                client.DefaultRequestHeaders.Authorization = New System.Net.Http.Headers.AuthenticationHeaderValue("Bearer", nuevoToken)
                                response = Await client.GetAsync(url_id)
                            Else
                                Cursor.Current = Cursors.Default
                                MessageBox.Show("No se pudo refrescar el token.")

                            End If
                        End If

                        ' Resetting the cursor here covers both the first request and the retried
                        ' one.
                        Cursor.Current = Cursors.Default

                        If response.IsSuccessStatusCode Then
                            Dim responseString = Await response.Content.ReadAsStringAsync()
                            Dim json As JObject = JObject.Parse(responseString)
                            ' A success response without a "base64" key is logged as an error and
                            ' no file is written.
                            If json.ContainsKey("base64") Then
                                Dim pdfBytes As Byte() = Convert.FromBase64String(json("base64").ToString())
                                File.WriteAllBytes(saveFileDialog.FileName, pdfBytes)
                                MessageBox.Show($"PDF descargado correctamente en:{Environment.NewLine}{saveFileDialog.FileName}", "Éxito")
                            Else

                                ' Single-file errors are appended to the log grid without clearing
                                ' it first, and are keyed by sale_order_id.
                                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(reference_id, "ERROR", "JSON sin campo base64")

                            End If
                        Else


                            Dim errorMessage = Await response.Content.ReadAsStringAsync()
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(reference_id, "ERROR", errorMessage)

                        End If

                        ' The log form opens non-modally, even after a successful save.
                        WarehouseDeliveryOrderListLog._contadores()
                        WarehouseDeliveryOrderListLog.Show()

                    End If

                Else


                    Dim folderDialog As New FolderBrowserDialog With {
                        .Description = "Selecciona la carpeta donde se creará el ZIP"
                        }

                    If folderDialog.ShowDialog() = DialogResult.OK Then

                        Dim carpetaDestino = folderDialog.SelectedPath
                        ' The working folder name carries the current time down to the second
                        ' (FACTURASCOL_yyyyMMdd_HHmmss), so runs in different seconds get separate
                        ' folders and zips.
                        Dim carpetaTempDescarga = Path.Combine(carpetaDestino, $"FACTURASCOL_{Now:yyyyMMdd_HHmmss}")

                        Directory.CreateDirectory(carpetaTempDescarga)

                        If ProgressBar1 IsNot Nothing Then
                            ProgressBar1.Value = 0
                            ' Maximum equals the row count, and the value advances once per row
                            ' whatever the outcome, so the bar ends full.
                            ProgressBar1.Maximum = seleccionadas.Count
                            ProgressBar1.Visible = True
                        End If

                        ' Disabling the form stops the user from changing the grid or starting
                        ' another export while the awaits yield the UI thread.
                        Me.Enabled = False

                        ' Each entry is a three-cell row (sale_order_id, "ERROR", message) that
                        ' can be added straight to the log grid.
                        Dim errores As New List(Of String())

                        Dim descargados As Integer = 0

                        Try
                            For Each tupla In seleccionadas
                                Dim id = tupla.Item1
                                Dim refNum = tupla.Item2
                                Dim reference_id = tupla.Item3
                                Dim referenceOrderNumber = tupla.Item4
                                Dim url_id As String = url.Replace("id", id)

                                ' This per-row Try means a network, parse or write failure on one
                                ' invoice is logged and the loop moves on to the next.
                                Try

                                    ' This path makes no 401 refresh, so an expired token shows up
                                    ' as an error for each remaining row.
                                    Dim response As HttpResponseMessage = Await client.GetAsync(url_id)

                                    If response.IsSuccessStatusCode Then

                                        Dim responseString = Await response.Content.ReadAsStringAsync()
                                        Dim json As JObject = JObject.Parse(responseString)

                                        If json.ContainsKey("base64") Then

                                            ' Files are named by reference_order_number, so when
                                            ' two rows share a number, the later download replaces
                                            ' the earlier file.
                                            Dim rutaArchivo = Path.Combine(carpetaTempDescarga, $"{refNum}.pdf")
                                            Dim pdfBytes As Byte() = Convert.FromBase64String(json("base64").ToString())
                                            File.WriteAllBytes(rutaArchivo, pdfBytes)
                                            descargados += 1

                                        Else
                                            errores.Add({referenceOrderNumber, "ERROR", "JSON sin campo base64"})
                                        End If

                                    Else

                                        Dim errorMessage = Await response.Content.ReadAsStringAsync()

                                        errores.Add({referenceOrderNumber, "ERROR", errorMessage})

                                    End If

                                Catch ex As Exception
                                    errores.Add({referenceOrderNumber, "ERROR", ex.Message})
                                End Try

                                If ProgressBar1 IsNot Nothing Then
                                    ProgressBar1.Value += 1
                                End If

                            Next

                            'Comprimir

                            Dim rutaZip = $"{carpetaTempDescarga}.zip"

                            ' ZipFile.CreateFromDirectory throws if the target exists, so any old
                            ' zip with this name is removed first.
                            If File.Exists(rutaZip) Then
                                File.Delete(rutaZip)
                            End If

                            ' The zip is created in the chosen directory, next to the working
                            ' folder, at the folder path plus ".zip".
                            System.IO.Compression.ZipFile.CreateFromDirectory(carpetaTempDescarga, rutaZip)

                            'Borrar carpeta temporal
                            Directory.Delete(carpetaTempDescarga, True)

                            MessageBox.Show($"PDFs comprimidos correctamente en:{Environment.NewLine}{rutaZip}", "Éxito")

                            'Log

                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()

                            ' The log grid was cleared just above, so it shows only this run's
                            ' failures; it opens modally and blocks until closed.
                            If errores.Count > 0 Then

                                For Each panel In errores
                                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(panel)
                                Next

                                WarehouseDeliveryOrderListLog._contadores()

                                WarehouseDeliveryOrderListLog.ShowDialog()

                            Else

                                MessageBox.Show("Todos los documentos fueron descargados correctamente.", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End If




                        Finally


                            ' This Finally re-enables the form and hides the bar whether the loop
                            ' and zipping succeeded or threw.
                            Me.Enabled = True

                            If ProgressBar1 IsNot Nothing Then
                                ProgressBar1.Visible = False
                            End If

                        End Try

                    End If

                End If

            Catch ex As Exception
                ' This outer handler repeats the restore for failures outside the inner Finally,
                ' such as in the single-file path or during folder creation, then shows the
                ' message.
                Me.Enabled = True
                If ProgressBar1 IsNot Nothing Then
                    ProgressBar1.Visible = False
                End If

                MessageBox.Show($"Error general:{Environment.NewLine}{ex.Message}", "Error")

            End Try

        End Using

    End Function

    ''' <summary>
    ''' Passes the form's grid to ProcesarFacturasSeleccionadas and completes when that call does.
    ''' </summary>
    Public Async Function Main_facturas_masivas() As Task
        Await ProcesarFacturasSeleccionadas(DataGridView1)

    End Function

    ''' <summary>
    ''' Passes the same grid to ProcesarFacturasSeleccionadas_VDM and completes when that call does.
    ''' </summary>
    Public Async Function Main_facturas_masivas_VDM() As Task
        Await ProcesarFacturasSeleccionadas_VDM(DataGridView1)

    End Function

End Class
