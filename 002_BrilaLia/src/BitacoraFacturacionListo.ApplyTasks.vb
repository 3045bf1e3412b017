' Five asynchronous entry points on the form share one pattern. Each builds a
' clsConexion.DataAccessLayer and wraps it in cls_Api, then reads a three-item tuple holding a
' base URL, a route and an authorization token, and finally awaits a worker method with those
' three strings. Main reads ObtenerApiCredenciales and also forwards a sale order id and an
' AltaClienteListo form to EnviarFacturaAsync. MainNota, MainNota_PARCIALES and MainNota_Fac_CF
' read ObtenerApiNotaCredito, and MainPDF reads ObtenerApiPDF. The worker call sits after End Try,
' so exceptions it raises are not caught here and reach whoever awaits these methods. No state is
' kept between calls.
Imports Telerik.Data.Core.Fluent
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinControls.UI.Export
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.clsUtilidadesEnum
Imports MerchantBLLWPF.clsTiposBLL
Imports MerchantBLLWPF.clsPaisBLL
Imports MerchantBLLWPF.clsEstadoBLL
Imports MerchantBLLWPF.clsCiudadBLL
Imports MerchantBLLWPF.clsUsuarioBLL
Imports MerchantBLLWPF.clsDepartamentoBLL
Imports MerchantBLLWPF.clsTerminosCondiciones_Usuario_BLL
Imports MerchantBLLWPF.clsTerminosCondiciones_BLL
Imports MerchantBLLWPF.clsVCardPropiedadesBLL
Imports MerchantBLLWPF.clsUsuarioModuloBLL
Imports MerchantBLLWPF.clsProductoBLL
Imports MerchantBLLWPF.clsEmpleadoBLL
Imports MerchantBLLWPF.clsCompaniaBLL
Imports MerchantBLLWPF.clsEmpresaBLL
Imports MerchantBLLWPF.clsBodegaBLL
Imports MerchantBLLWPF.clsKardex_Cuadre_Inventario_BLL
Imports MerchantBLLWPF.clsLoginBLL
Imports MerchantBLLWPF.clsVitrinaBLL
Imports MerchantBLLWPF.clsVitrinaCarrito_BLL
Imports MerchantBLLWPF.clsMetodoConstruccion_BLL
Imports MerchantBLLWPF.clsProductoPrecio_BLL
Imports MerchantBLLWPF.clsCarritoPagoBLL
Imports MerchantBLLWPF.clsKardex_BLL
Imports MerchantBLLWPF.clsSincronizarTablas_BLL
Imports MerchantBLLWPF.clsPersona_Direccion_Correo_BLL
Imports MerchantBLLWPF.clsCantidadEfectivo_BLL
Imports MerchantBLLWPF.clsListaPrecio_BLL
Imports MerchantBLLWPF.clsProducto_Relacionado_BLL
Imports MerchantBLLWPF.clsProductoBLL.clsAuditoria
Imports MerchantBLLWPF.clsCatalogoBLL
Imports MerchantBLLWPF.clsProducto_Informacion_BLL
Imports MerchantBLLWPF.clsProducto_Codigo_Barra_BLL
Imports MerchantBLLWPF.clsProducto_Categoria_BLL
Imports MerchantBLLWPF.clsProductoConversion_BLL
Imports MerchantBLLWPF.clsProductoImagen_BLL
Imports MerchantBLLWPF.clsProductoPrecio_Escala_BLL
Imports MerchantBLLWPF.clsPersona_BLL
Imports MerchantBLLWPF.clsPersona_Contacto_BLL
Imports MerchantBLLWPF.clsPersona_Descuento_BLL
Imports MerchantBLLWPF.clsDescuento_BLL
Imports MerchantBLLWPF.clsPersona_Documento_BLL
Imports MerchantBLLWPF.clsProducto_Bodega_BLL
Imports MerchantBLLWPF.clsPersona_Referencia_BLL
Imports MerchantBLLWPF.clsFormaPago_BLL
Imports MerchantBLLWPF.clsTerminosPago_BLL
Imports MerchantBLLWPF.clsCarritoPago_BLL
Imports MerchantBLLWPF.clsCuenta_BLL
Imports MerchantBLLWPF.clsDatosBancos_BLL
Imports MerchantBLLWPF.clsCotizacion_BLL
Imports MerchantBLLWPF.clsCotizacion_Detalle_BLL
Imports System.Web
Imports MerchantBLLWPF.clsCotizacion_Detalle_Impuesto_BLL
Imports MerchantBLLWPF.clsOrden_Compra_BLL
Imports MerchantBLLWPF.clsOrden_Compra_Detalle_BLL
Imports MerchantBLLWPF.clsNotaCreditoBLL
Imports MerchantBLLWPF.clsImpuesto_BLL
Imports MerchantBLLWPF.clsUtilidades
Imports MerchantBLLWPF.clsProducto_Proveedor_BLL
Imports MerchantBLLWPF.clsUtilidades.ProductoPrecio_Datos
Imports MerchantBLLWPF.clsFactura_Detalle_BLL
Imports MerchantBLLWPF.clsNotaCredito_Detalle_BLL
Imports MerchantBLLWPF.clsPersona_Municipio_BLL
Imports PdfPrintingNet
Imports MerchantBLLWPF.clsPersona.Personas
Imports MerchantBLLWPF.ModeloImportarExcel
Imports MerchantBLLWPF.clsPreImportarExcel_BLL
Imports MerchantBLLWPF.clsInventario_BLL
Imports System.Threading.Tasks
Imports MerchantBLLWPF.clsRetencion_Detalle_Impuesto_BLL
Imports MerchantBLLWPF.clsFacturaRetencion_BLL
Imports MerchantBLLWPF.clsOrden_Compra_No_Asociada_BLL
Imports MerchantBLLWPF.clsOrden_Compra_No_Asociada_Detalle_BLL
Imports MerchantBLLWPF.clsOrden_autorizada_BLL
Imports MerchantBLLWPF.clsGuiaTransportista_BLL
Imports ClosedXML.Excel
Imports MerchantBLLWPF.clsRetencionArticulo_BLL
Imports MerchantBLLWPF.clsUnidadMedidaBLL
Imports System.ServiceModel
Imports MerchantBLLWPF.clsNotaCreditoRegistro_BLL
Imports MerchantBLLWPF.clsNotaCreditoRegistro_Detalle_BLL
Imports MerchantBLLWPF.clsOrden_Compra_Detalle_DevolucionBLL
Imports MerchantBLLWPF.clsDevolucion_sin_Relacion_CompraBLL
Imports MerchantBLLWPF.clsDevolucion_sin_Relacion_Compra_Detalle_BLL
Imports MerchantBLLWPF.clsFacturacionElec_Preparada_BLL
Imports MerchantBLLWPF.clsFacturacionElec_Preparada_Detalle_BLL
Imports MerchantBLLWPF.clsFacturacionElec_Personalizada_BLL
Imports Newtonsoft.Json
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.Web.UI
Imports System.Threading.Channels
Imports System.Diagnostics.Eventing
Imports MerchantBLLWPF.clsEstadosEnum
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports MerchantBLLWPF.clsNotaCredito_Detalle_Impuesto_BLL
Imports MerchantBLLWPF.Modelos.clsJson
Imports MerchantBLLWPF.ModelosCOM
Imports System.Device.Location
Imports System.IO.Compression
Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    '--- Funcion ASINCRONA
    Public Async Function Main(sale_order_id As String, frm As AltaClienteListo) As Task ' factura CLIENTE CREDITO int_tipo_operacion = 1
        ' The three strings are declared before the Try so they are still in scope for the Await
        ' after End Try. They start empty and are overwritten only once the credential tuple has
        ' been read.
        Dim API_BASE_URL As String = ""
        Dim API_Ruta As String = ""
        Dim AUTHORIZATION_TOKEN As String = ""

        Try
            ' Obtener las credenciales de la API
            Dim dalLocal As New clsConexion.DataAccessLayer
            ' cls_Api receives the data access layer through its constructor. A new pair is
            ' created on every call, so nothing is reused from an earlier invocation.
            Dim apiLocal As New cls_Api(dalLocal)
            ' The result is read positionally: Item1, Item2 and Item3 become base URL, route and
            ' token. EnviarFacturaAsync takes them in that same order as its first three
            ' arguments.
            Dim credenciales = apiLocal.ObtenerApiCredenciales()

            ' Asignar valores de la tupla a las variables
            API_BASE_URL = credenciales.Item1
            ' These assignments run only after ObtenerApiCredenciales has returned. If the lookup
            ' itself throws, all three variables keep their empty initial values.
            API_Ruta = credenciales.Item2
            AUTHORIZATION_TOKEN = credenciales.Item3

        Catch ex As Exception
            ' As in the other entry points, a failure to read credentials stops this one here:
            ' the user sees the message and EnviarFacturaAsync is never called.
            MessageBox.Show("Error al obtener las credenciales API: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Return ends the async function with a normally completed Task. A caller awaiting
            ' Main therefore gets no exception for the credential error, only the message box
            ' shown to the user.
            Return
        End Try

        ' sale_order_id and frm are passed through unchanged. Because this line is outside the
        ' Try, a failure while sending propagates to the caller instead of producing a message box
        ' here.
        Await EnviarFacturaAsync(API_BASE_URL, API_Ruta, AUTHORIZATION_TOKEN, sale_order_id, frm)
    End Function

    ''' <summary>
    ''' Unlike Main, this takes no parameters. ConvertirFacturaAJson receives nothing but the three
    ''' credential strings.
    ''' </summary>
    Public Async Function MainNota() As Task ' NOTA CLIENTE CREDITO
        Dim API_BASE_URL As String = ""
        Dim API_Ruta As String = ""
        Dim AUTHORIZATION_TOKEN As String = ""

        Try
            ' Obtener las credenciales de la API
            Dim dalLocal As New clsConexion.DataAccessLayer
            ' The same DataAccessLayer and cls_Api construction as in Main, but the next call
            ' reads a different credential set, ObtenerApiNotaCredito.
            Dim apiLocal As New cls_Api(dalLocal)
            ' If this throws, the Catch shows a message and ConvertirFacturaAJson below is not
            ' called.
            Dim credenciales = apiLocal.ObtenerApiNotaCredito()

            ' Asignar valores de la tupla a las variables
            API_BASE_URL = credenciales.Item1
            API_Ruta = credenciales.Item2
            AUTHORIZATION_TOKEN = credenciales.Item3

        Catch ex As Exception
            MessageBox.Show("Error al obtener las credenciales API: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        ' Reached only when ObtenerApiNotaCredito returned without throwing. Errors inside the
        ' conversion are not handled by this method.
        Await ConvertirFacturaAJson(API_BASE_URL, API_Ruta, AUTHORIZATION_TOKEN)
    End Function


    ''' <summary>
    ''' Uses the same credential source as MainNota. The only difference is which worker receives
    ''' the strings.
    ''' </summary>
    Public Async Function MainNota_PARCIALES() As Task ' NOTA CLIENTE CREDITO POR DEVOLUCIONES PARCIALES
        Dim API_BASE_URL As String = ""
        Dim API_Ruta As String = ""
        Dim AUTHORIZATION_TOKEN As String = ""

        Try
            ' Obtener las credenciales de la API
            Dim dalLocal As New clsConexion.DataAccessLayer
            Dim apiLocal As New cls_Api(dalLocal)
            ' ObtenerApiNotaCredito is shared by three of the five entry points. Changing what it
            ' returns affects MainNota, this method and MainNota_Fac_CF together.
            Dim credenciales = apiLocal.ObtenerApiNotaCredito()

            ' Asignar valores de la tupla a las variables
            API_BASE_URL = credenciales.Item1
            API_Ruta = credenciales.Item2
            AUTHORIZATION_TOKEN = credenciales.Item3

        Catch ex As Exception
            ' As in the other entry points with this Catch, the message names the failure and
            ' Return prevents the worker from being called.
            MessageBox.Show("Error al obtener las credenciales API: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        ' ConvertirFacturaAJson_NOTAPASCIAL gets the three strings in base URL, route, token
        ' order. Exceptions it raises propagate to the awaiting caller.
        Await ConvertirFacturaAJson_NOTAPASCIAL(API_BASE_URL, API_Ruta, AUTHORIZATION_TOKEN)
    End Function

    ''' <summary>
    ''' Reads the credit-note credentials like MainNota. In addition, it passes sale_order_id to its
    ''' worker as a fourth argument.
    ''' </summary>
    Public Async Function MainNota_Fac_CF(sale_order_id As String) As Task ' FACTURA CLIENTE FINAL por medio de << NOTA CLIENTE  >> 
        Dim API_BASE_URL As String = ""
        Dim API_Ruta As String = ""
        Dim AUTHORIZATION_TOKEN As String = ""

        Try
            ' Obtener las credenciales de la API
            Dim dalLocal As New clsConexion.DataAccessLayer
            Dim apiLocal As New cls_Api(dalLocal)
            ' The tuple items are unpacked below in the same base URL, route, token order as in
            ' the other entry points.
            Dim credenciales = apiLocal.ObtenerApiNotaCredito()

            ' Asignar valores de la tupla a las variables
            API_BASE_URL = credenciales.Item1
            API_Ruta = credenciales.Item2
            AUTHORIZATION_TOKEN = credenciales.Item3

        Catch ex As Exception
        End Try

        ' sale_order_id is forwarded unchanged after the three credential strings.
        Await ConvertirFacturaAJson_Fac_CF(API_BASE_URL, API_Ruta, AUTHORIZATION_TOKEN, sale_order_id)
    End Function

    ''' <summary>
    ''' Uses a third, separate credential source, ObtenerApiPDF, distinct from both the invoice and
    ''' the credit-note lookups.
    ''' </summary>
    Public Async Function MainPDF() As Task ' MODIFICACION DE ID TEMPORAL POR ID REAL Y EXPORTAR PDF DE FACTURAS
        Dim API_BASE_URL As String = ""
        Dim API_Ruta As String = ""
        Dim AUTHORIZATION_TOKEN As String = ""

        Try
            ' Obtener las credenciales de la API
            Dim dalLocal As New clsConexion.DataAccessLayer
            Dim apiLocal As New cls_Api(dalLocal)
            ' Only this entry point calls ObtenerApiPDF. Its tuple is unpacked positionally, just
            ' like the others.
            Dim credenciales = apiLocal.ObtenerApiPDF()

            ' Asignar valores de la tupla a las variables
            API_BASE_URL = credenciales.Item1
            API_Ruta = credenciales.Item2
            AUTHORIZATION_TOKEN = credenciales.Item3

        Catch ex As Exception
            MessageBox.Show("Error al obtener las credenciales API: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Exits with a completed Task, so ExportarPDF is never invoked without credentials
            ' having been read.
            Return
        End Try

        ' ExportarPDF receives only the three credential strings. Any error it raises is not
        ' caught by this method's Try and reaches the caller of MainPDF.
        Await ExportarPDF(API_BASE_URL, API_Ruta, AUTHORIZATION_TOKEN)
    End Function


End Class
