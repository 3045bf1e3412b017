Imports System.Globalization
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Bson
Imports Newtonsoft.Json.Linq
Imports RestSharp
Imports Telerik.WinControls.UI
Imports System.Drawing.Text
Imports System.Threading.Tasks
Imports MerchantBLLWinForm
Imports ExcelDataReader


Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Ticked rows are collected before any await, so the grid is read once. Each message box then
    ''' pauses the batch until it is closed.
    ''' </summary>
    Private Async Function ProcesarFacturasSeleccionadas_VDM(dgv As DataGridView) As Task
        ' Lista de pedidos seleccionados
        Dim pedidosSeleccionados = New List(Of (Referencia As String, FechaInicio As Date?, FechaFin As Date?, Metodo As String))

        ' Recorremos solo las filas que estén tildadas
        For Each fila As DataGridViewRow In dgv.Rows
            If fila.IsNewRow Then Continue For

            Dim marcado As Boolean = False
            If dgv.Columns.Contains("chk") Then
                ' A null cell converts to False and counts as unticked. Without a "chk" column no
                ' order is processed.
                marcado = Convert.ToBoolean(fila.Cells("chk").Value)
            End If

            If marcado Then
                Dim sale_order_id As String = fila.Cells("sale_order_id").Value?.ToString()
                ' The upper-cased customer name is stored as Metodo, so only rows whose customer
                ' is exactly "MOSTRADOR" after upper-casing fetch invoices. Any other row ends
                ' with the "not found" message.
                Dim nombre As String = If(fila.Cells("customer_name").Value?.ToString(), "").ToUpper()
                Dim fechaHoy As Date = Date.Now
                Dim fechaHoy_Validacion As String = fechaHoy.ToString("yyyy-MM-dd")

                ' === Procesar la fecha de creación de la fila ===
                Const formatoEntrada As String = "MM/dd/yyyy HH:mm:ss"
                Dim fecha_creacion_FILA As String = Convert.ToString(fila.Cells("date_add").Value)
                Dim fecha_FILA_format As String = Nothing
                Dim date_formatFILA As Date

                If Date.TryParseExact(fecha_creacion_FILA, formatoEntrada, CultureInfo.InvariantCulture, DateTimeStyles.None, date_formatFILA) Then
                    fecha_FILA_format = date_formatFILA.ToString("yyyy-MM-dd")
                Else
                    ' Nothing on a Date gives its default value, not null, so FechaInicio is set
                    ' to null below when parsing fails.
                    date_formatFILA = Nothing
                End If

                ' Agregar a la lista
                pedidosSeleccionados.Add((sale_order_id, If(fecha_FILA_format IsNot Nothing, date_formatFILA, CType(Nothing, Date?)), fechaHoy_Validacion, nombre))
            End If
        Next

        ' Recorremos los pedidos seleccionados
        For Each item In pedidosSeleccionados
            Dim resultados As List(Of clsFact_SIIGO.FacturaConDatosInternos) = Nothing ' Resultado de las facturas obtenidas
            Dim metodoPago As String = item.Metodo ' Método (MOSTRADOR)

            ' Según el método, llamamos a la función correspondiente
            Select Case metodoPago
                Case "MOSTRADOR"
                    resultados = Await ObtenerFacturas_VENTA_MOSTRADOR(item.Referencia, item.FechaInicio, item.FechaFin)
            End Select

            ' Si no se obtuvieron facturas, mostramos un mensaje
            If resultados Is Nothing OrElse resultados.Count = 0 Then
                MessageBox.Show($"No se encontraron facturas para {item.Referencia} ({item.Metodo})")
                Continue For ' Continuamos con el siguiente ítem
            End If

            ' Enviar cada factura obtenida
            For Each factura In resultados
                Dim response = Await EnviarFacturaApi(factura, factura.SaleOrderId)

                If response IsNot Nothing Then
                    Dim ref = ObtenerReferenceDesdeDGV(factura.SaleOrderId)
                    ' The reply is saved only when one comes back. A failed invoice does not stop
                    ' the rest.
                    GuardaFact_SIIGO_masiva(response, 1, factura.SaleOrderId, ref)
                    MessageBox.Show($"Factura enviada correctamente. SOID: {factura.SaleOrderId}, Siigo#: {response.number}")
                Else
                    MessageBox.Show($"Error al enviar factura del pedido {factura.SaleOrderId}")
                End If
            Next
        Next

        ' This is shown even when nothing was ticked or every send failed.
        MessageBox.Show("Proceso de facturación completado.", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Function

End Class
