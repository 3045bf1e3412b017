' Runs the bulk billing action chosen in ActionMerchantCB when Button2 is clicked. Every action
' starts with a general confirmation and then its own Yes/No prompt. Invoice actions collect the
' checked sale orders from DataGridView1 and, for each one, open an AltaClienteListo dialog before
' awaiting Main. Credit-note actions first open a dialog (NotaCredito or NC_XMONTO) and continue
' only if cat_nota_credito is True afterwards. PDF and automatic actions await their helper
' directly. Work is wrapped in BloquearUI(True)/BloquearUI(False), and exceptions are shown in a
' RadMessageBox rather than propagated.
Imports System.Web
Imports ClosedXML.Excel
Imports ExcelDataReader
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MerchantBLL
Imports MerchantBLL.Functions
Imports MerchantBLL.Functions.NotaCredito
Imports PdfPrintingNet
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.UI
Partial Public Class BitacoraFacturacionListo
    Inherits RadForm

    ''' <summary>
    ''' Each Await resumes on the UI thread, so the dialogs and message boxes shown between awaited
    ''' steps are always opened from the form's thread.
    ''' </summary>
    Private Async Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' This general prompt comes before the combo box is read, so answering No ends the handler
        ' whatever action is selected.
        Dim res As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo)

        If res = DialogResult.No Then Exit Sub

        ' The selected text is compared against the string labels below; text that matches no
        ' label falls through the Select and the handler does nothing.
        Dim accion As Object = ActionMerchantCB.SelectedItem.Text
        Select Case accion

            Case "-------"
                MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
                Exit Sub

            'VALIDACION
            Case "Fac.Cliente Final"

                ' Exit Select on No ends the handler, because no code follows the Select block.
                If RadMessageBox.Show(
                    "¿Desea crear la(s) factura(s) consolidada(s) de Cliente Final con las líneas seleccionadas?",
                    "Factura Cliente Final",
                    MessageBoxButtons.YesNo,
                    Telerik.WinControls.RadMessageIcon.Question) = DialogResult.No Then
                    Exit Select
                End If

                Dim pedidosSeleccionados As New List(Of String)()

                ' Every grid row is scanned, not only the highlighted ones; an order is picked
                ' only through its chk cell.
                For Each fila As DataGridViewRow In DataGridView1.Rows
                    If fila Is Nothing OrElse fila.IsNewRow Then
                        Continue For
                    End If

                    ' The If operator turns a Nothing cell value into False before conversion, so
                    ' an unset checkbox counts as unchecked.
                    Dim checkChk As Boolean = Convert.ToBoolean(If(fila.Cells("chk").Value, False))
                    If Not checkChk Then
                        Continue For
                    End If

                    ' Duplicates are removed on the trimmed id, so an order checked on several
                    ' grid lines is processed once.
                    Dim saleOrderId As String = CStr(fila.Cells("sale_order_id").Value)
                    If Not String.IsNullOrWhiteSpace(saleOrderId) AndAlso Not pedidosSeleccionados.Contains(saleOrderId.Trim()) Then
                        pedidosSeleccionados.Add(saleOrderId.Trim())
                    End If
                Next

                ' With nothing checked, only a notice is shown and no dialog or lock is triggered.
                If pedidosSeleccionados.Count = 0 Then
                    RadMessageBox.Show(
                        "No hay pedidos seleccionados.",
                        "Aviso",
                        MessageBoxButtons.OK,
                        Telerik.WinControls.RadMessageIcon.Info)
                    Exit Select
                End If

                Dim formNotaCredito As New NotaCredito()

                ' Orders are handled one after another, and each awaited step finishes before the
                ' next order's dialog opens.
                For Each WOID As String In pedidosSeleccionados
                    ' The pair returned by ValidarFactura chooses the branch. For example, (2, 0)
                    ' runs MainNota_Fac_CF first, (2, 1) goes straight to the client dialog, and
                    ' (0, any) falls to the Else branch.
                    Dim validate = ValidarFactura(WOID)
                    Dim num As Integer = validate.Item1
                    Dim faco As Integer = validate.Item2

                    Try
                        If num >= 1 AndAlso faco = 0 Then
                            alta_cliente_res = False
                            ' A fresh AltaClienteListo is created below for each order, so no field
                            ' values from the previous order carry over into this one.
                            ' The lock is taken only in this branch, but the Finally below
                            ' releases it after every order, whichever branch ran.
                            BloquearUI(True)
                            ' The client dialog opens only after this awaited call completes. If
                            ' it throws, the Catch below skips the dialog and Main for this order.
                            Await MainNota_Fac_CF(WOID)

                            Using f As New AltaClienteListo()
                                If f.ShowDialog() = DialogResult.OK AndAlso f.ClienteCreado Then
                                    Await Main(WOID, f)
                                End If
                            End Using
                        ElseIf num >= 1 AndAlso faco >= 1 Then
                            ' When both counts are at least 1, MainNota_Fac_CF is not called and
                            ' the UI is not locked before the dialog.
                            alta_cliente_res = False
                            Using f As New AltaClienteListo()
                                If f.ShowDialog() = DialogResult.OK AndAlso f.ClienteCreado Then
                                    Await Main(WOID, f)
                                End If
                            End Using
                        Else
                            ' This branch covers num below 1, and also num of 1 or more with a
                            ' negative faco. Its steps are the same as the branch above.
                            alta_cliente_res = False
                            Using f As New AltaClienteListo()
                                If f.ShowDialog() = DialogResult.OK AndAlso f.ClienteCreado Then
                                    Await Main(WOID, f)
                                End If
                            End Using
                        End If
                    Catch ex As Exception
                        ' The message names the failing order, and the loop then continues with
                        ' the next one.
                        RadMessageBox.Show($"Error al procesar la orden {WOID}: {ex.Message}",
                           "Error",
                           MessageBoxButtons.OK,
                           Telerik.WinControls.RadMessageIcon.Error)
                    Finally
                        ' Runs for every order, including orders from branches that never called
                        ' BloquearUI(True).
                        BloquearUI(False)
                    End Try
                Next

            ' Selects orders the same way as the case above, but with no ValidarFactura check and
            ' no MainNota_Fac_CF step.
            Case "Fac.Cliente Final/Sola"

                If RadMessageBox.Show(
                    "¿Desea crear la(s) factura(s) consolidada(s) de Cliente Final con las líneas seleccionadas?",
                    "Factura Cliente Final",
                    MessageBoxButtons.YesNo,
                    Telerik.WinControls.RadMessageIcon.Question) = DialogResult.No Then
                    Exit Select
                End If

                Dim pedidosSeleccionados As New List(Of String)()

                For Each fila As DataGridViewRow In DataGridView1.Rows
                    ' Unlike the case above, rows are not checked for Nothing here.
                    If fila.IsNewRow Then Continue For

                    ' CBool treats a Nothing value as False. Any other non-Boolean value in the
                    ' cell goes through CBool's own conversion.
                    Dim chk As Boolean = CBool(fila.Cells("chk").Value)
                    If Not chk Then Continue For

                    Dim saleOrderId As String = CStr(fila.Cells("sale_order_id").Value)
                    ' Ids are compared and stored untrimmed, so "123" and " 123" count as two
                    ' separate orders and keep their spaces.
                    If Not String.IsNullOrWhiteSpace(saleOrderId) AndAlso Not pedidosSeleccionados.Contains(saleOrderId) Then
                        pedidosSeleccionados.Add(saleOrderId)
                    End If
                Next

                If pedidosSeleccionados.Count = 0 Then
                    RadMessageBox.Show("No hay pedidos seleccionados.",
                               "Aviso",
                               MessageBoxButtons.OK,
                               Telerik.WinControls.RadMessageIcon.Info)
                    Exit Select
                End If

                For Each WOID As String In pedidosSeleccionados

                    Try
                        ' The client dialog opens once per order. Cancelling it, or closing
                        ' without ClienteCreado, skips that order without any message.
                        Using f As New AltaClienteListo()
                            If f.ShowDialog() = DialogResult.OK AndAlso f.ClienteCreado Then
                                Try
                                    BloquearUI(True)
                                    Dim ClienteTipoId As Integer = f.ClienteTipoId
                                    Dim ClienteNombre As String = f.ClienteNombre
                                    Dim ClienteApellidos As String = f.ClienteApellidos
                                    Dim ClienteDireccion As String = f.ClienteDireccion
                                    Dim ClienteCiudadCodigo As String = f.ClienteCiudadCodigo
                                    Dim ClienteTelefono As String = f.ClienteTelefono
                                    Dim ClienteEmail As String = f.ClienteEmail
                                    Dim ClienteRegimen As String = f.ClienteRegimen
                                    Dim ClienteEnPersona As String = f.ClienteEnPersona

                                    Dim cciudad As String = ""
                                    Dim cregion As String = ""
                                    Dim crdepartamento As String = ""
                                    If Not String.IsNullOrEmpty(ClienteCiudadCodigo) Then
                                        ' The city code is expected as "city-region". For example,
                                        ' "X - 0512" gives cciudad "X", cregion "0512" and
                                        ' crdepartamento "05". Any other number of parts leaves
                                        ' all three empty.
                                        Dim partes() As String = ClienteCiudadCodigo.Split("-"c)
                                        If partes.Length = 2 Then
                                            cciudad = partes(0).Trim()
                                            cregion = partes(1).Trim()
                                            ' A region part shorter than two characters makes
                                            ' Substring throw. The inner Catch then shows the
                                            ' error, and Main is not called for this order.
                                            crdepartamento = cregion.Substring(0, 2)
                                        End If
                                    End If

                                    Dim nombre_clientes As List(Of String) = New List(Of String) From {
                                            ClienteNombre
                                    }
                                    ' With type 31, name and surname are joined into one entry.
                                    ' With type 13, they become separate entries. Any other type
                                    ' keeps only ClienteNombre.
                                    If ClienteTipoId = 31 Then
                                        Dim nombreCompleto As String = ClienteNombre

                                        If Not String.IsNullOrWhiteSpace(ClienteApellidos) Then
                                            nombreCompleto &= " " & ClienteApellidos
                                        End If

                                        nombre_clientes = New List(Of String) From {
                                            nombreCompleto.Trim()
                                        }

                                    ElseIf ClienteTipoId = 13 Then
                                        ' If both name and surname are blank, the list stays
                                        ' empty.
                                        nombre_clientes = New List(Of String)

                                        If Not String.IsNullOrWhiteSpace(ClienteNombre) Then
                                            nombre_clientes.Add(ClienteNombre.Trim())
                                        End If

                                        If Not String.IsNullOrWhiteSpace(ClienteApellidos) Then
                                            nombre_clientes.Add(ClienteApellidos.Trim())
                                        End If
                                    End If

                                    Using p As New AltaClienteListo()
                                        ' Main runs with the dialog f already confirmed above,
                                        ' without showing it a second time.
                                        If f.DialogResult = DialogResult.OK AndAlso f.ClienteCreado Then

                                            ' The lock taken above is still held while Main runs,
                                            ' and the inner Finally releases it.
                                            Await Main(WOID, f)

                                        End If
                                    End Using
                                Catch ex As Exception
                                    ' This inner handler catches failures after the dialog was
                                    ' confirmed. The outer Catch handles errors from creating or
                                    ' showing the dialog itself.
                                    RadMessageBox.Show($"Ocurrió un Error al validar la factura {ex.Message}", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                                Finally
                                    BloquearUI(False)
                                End Try
                            End If
                        End Using
                    Catch ex As Exception
                        RadMessageBox.Show($"Error al procesar la orden {WOID}: {ex.Message}",
                           "Error",
                           MessageBoxButtons.OK,
                           Telerik.WinControls.RadMessageIcon.Error)
                    End Try

                Next

            Case "Notas de Credito"
                'NC CONSOLIDADA POR FACTURA
                Dim res1Nota As Integer
                ' Here No exits the Sub directly. Since nothing follows the Select block, the
                ' effect is the same as Exit Select.
                res1Nota = RadMessageBox.Show("¿Desea crear una nota de credito  consolidada de Cliente Final con estas lineas?", "Nota de Credito", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                If res1Nota = DialogResult.No Then Exit Sub
                Try
                    ' The flag is cleared before the dialog opens, so a True value left over from
                    ' an earlier run cannot start MainNota.
                    cat_nota_credito = False
                    ' Disposing the default form instance makes the next access create a new one,
                    ' so the dialog opens without state from an earlier use.
                    NotaCredito.Dispose()
                    NotaCredito.ShowDialog()
                    If cat_nota_credito Then
                        Try

                            BloquearUI(True)
                            ' MainNota runs only when cat_nota_credito is True after the dialog
                            ' closes.
                            Await MainNota()

                        Catch ex As Exception
                            RadMessageBox.Show($"Ocurrió un Error al validar la Nota {ex.Message}", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                        Finally
                            BloquearUI(False)
                        End Try
                    End If
                Catch ex As Exception

                End Try

            Case "NC MASIVA"

                'NC CONSOLIDADA POR FACTURA
                Dim resNota As Integer
                resNota = RadMessageBox.Show("¿Desea crear una nota de credito  consolidada de Cliente Final con estas lineas?", "Nota de Credito", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                If resNota = DialogResult.No Then Exit Sub
                Try

                    ' In this branch the lock is taken once the dialog is confirmed, and it is
                    ' released in the inner Finally.
                    cat_nota_credito = False
                    ' Same reset-and-reopen sequence as the consolidated credit note, but it leads
                    ' to MainNota_masiva.
                    NotaCredito.Dispose()
                    NotaCredito.ShowDialog()
                    If cat_nota_credito Then
                        Try

                            BloquearUI(True)
                            ' Any error from the mass credit note is shown by the inner Catch, and
                            ' the UI is unlocked in Finally.
                            Await MainNota_masiva()

                        Catch ex As Exception
                            RadMessageBox.Show($"Ocurrió un Error al validar la Nota {ex.Message}", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                        Finally
                            BloquearUI(False)
                        End Try
                    End If
                Catch ex As Exception

                End Try


                'NOTA DE CREDITO MASIVA POR MONTO XX%
            Case "NC Parcial"

                'NC CONSOLIDADA POR FACTURA

                Dim res1NotaMasiva As Integer

                res1NotaMasiva = RadMessageBox.Show("¿Desea crear una nota de credito  consolidada de Cliente Final con estas lineas?", "Nota de Credito", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                If res1NotaMasiva = DialogResult.No Then Exit Sub

                Try
                    cat_nota_credito = False
                    ' Uses the NC_XMONTO dialog instead of NotaCredito. It is disposed first in
                    ' the same way, so it opens as a new instance.
                    NC_XMONTO.Dispose()
                    NC_XMONTO.ShowDialog()
                    If cat_nota_credito Then
                        Try

                            BloquearUI(True)
                            ' MainNota_PARCIALES runs only when cat_nota_credito is True after
                            ' NC_XMONTO closes.
                            Await MainNota_PARCIALES()

                        Catch ex As Exception
                            RadMessageBox.Show($"Ocurrió un Error al validar la Nota {ex.Message}", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                        Finally
                            BloquearUI(False)
                        End Try
                    End If
                Catch ex As Exception

                End Try

            Case "Exportacion PDF"
                Dim res12 As Integer
                ' No selection or dialog step comes before the export; MainPDF is awaited right
                ' after this confirmation.
                res12 = RadMessageBox.Show("¿Desea Exportar PDF?", "", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                If res12 = DialogResult.No Then Exit Sub
                Dim cat_destino As String = ""
                Try

                    Try

                        BloquearUI(True)
                        ' Errors from MainPDF are shown by the inner Catch. The outer Finally then
                        ' unlocks the UI in both outcomes.
                        Await MainPDF()

                    Catch ex As Exception
                        RadMessageBox.Show($"Ocurrió un Error al validar la Nota {ex.Message}", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                    End Try
                Catch ex As Exception

                Finally
                    BloquearUI(False)
                End Try
            Case "Fac.Cliente Final/Automatica"
                ' The guard is checked before the confirmation prompt. This code only reads
                ' _procesoEnEjecucion and never sets it.
                If _procesoEnEjecucion Then
                    RadMessageBox.Show("Ya hay un proceso de facturación en ejecución.", "Proceso en curso", MessageBoxButtons.OK, RadMessageIcon.Info)
                    Exit Sub
                End If

                Dim resp As Integer = RadMessageBox.Show("¿Desea hacer la facturación Masiva?", "", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                If resp = DialogResult.No Then Exit Sub

                Try

                    BloquearUI(True)
                    ' The success message on the next line appears only if this awaited call
                    ' finishes without throwing.
                    Await Main_facturas_masivas()
                    RadMessageBox.Show("Proceso finalizado correctamente.", "Éxito", MessageBoxButtons.OK, RadMessageIcon.Info)
                Catch ex As Exception
                    ' The error text is shown instead of the success message, and Finally still
                    ' unlocks the UI.
                    RadMessageBox.Show("Ocurrió un error: " & ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Finally
                    BloquearUI(False)
                End Try

            Case "Fac.Cliente Final/Automatica/VDC"

                ' Unlike the previous case, there is no _procesoEnEjecucion guard before this
                ' prompt.
                Dim ressssVCD As Integer = RadMessageBox.Show("¿Desea hacer la facturacion Masiva?", "", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                If ressssVCD = DialogResult.No Then Exit Sub
                Dim woid As String = ""

                Try
                    Try

                        BloquearUI(True)
                        ' Errors from Main_facturas_masivas_VDM are shown by the inner Catch, and
                        ' the UI is unlocked in the inner Finally.
                        Await Main_facturas_masivas_VDM()

                    Catch ex As Exception
                        RadMessageBox.Show($"Ocurrió un Error al validar la factura {ex.Message}", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                    Finally
                        BloquearUI(False)
                    End Try
                Catch ex As Exception

                End Try

        End Select
    End Sub


End Class
