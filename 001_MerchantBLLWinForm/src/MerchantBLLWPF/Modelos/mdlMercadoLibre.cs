using System;
using System.Collections.Generic;
using System.Data;
using MySqlConnector;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace MerchantBLLWPF.Modelos
{
    public class MeliId { public long id { get; set; } }

    /// <summary>A Mercado Libre order (GET orders/{id}).</summary>
    public class clsPedidoMercadoLibre
    {
        public long id { get; set; }
        public string status { get; set; }
        public long? pack_id { get; set; }
        public MeliId buyer { get; set; }
        public MeliId shipping { get; set; }
        public List<MeliId> mediations { get; set; } = new List<MeliId>();
    }

    /// <summary>The same order found by the orders search (by pack id), when the reference is not an order id.</summary>
    public class clsPedidoMercadoLibre2 : clsPedidoMercadoLibre { }

    /// <summary>A Mercado Libre shipment (GET shipments/{id}).</summary>
    public class ClsShipmentMercadoLibre
    {
        public long id { get; set; }
        public long order_id { get; set; }
        public string status { get; set; }
        public string substatus { get; set; }
        public string tracking_number { get; set; }
        public string tracking_method { get; set; }
    }

    /// <summary>
    /// Mercado Libre's orders, shipments and labels API (base URL ENDPOINT_MELI_API, token MCO_ACCESS_TOKEN_COML), and the
    /// cuts of each carrier's label out of the letter sheet Mercado Libre hands out.
    /// </summary>
    public class mdlMercadoLibre
    {
        private string _api, _token;

        public void Login()
        {
            _api = WebServiceHttp.Setting("ENDPOINT_MELI_API");
            _token = WebServiceHttp.Setting("MCO_ACCESS_TOKEN_COML");
        }

        private (int Status, byte[] Body) Call(string method, string path, string body = null, Dictionary<string, string> extra = null)
        {
            if (_api == null) Login();
            var headers = new Dictionary<string, string> { { "Authorization", "Bearer " + _token } };
            if (extra != null) foreach (var h in extra) headers[h.Key] = h.Value;
            return WebServiceHttp.Send(method, _api + path, headers, body);
        }

        private T Get<T>(string path)
        {
            var r = Call("GET", path);
            if (r.Status != 200) throw WebServiceHttp.Error("Mercado Libre", r.Status, r.Body);
            return JsonConvert.DeserializeObject<T>(WebServiceHttp.Text(r.Body));
        }

        /// <summary>The order by its id; Nothing when Mercado Libre knows no order with that id (the reference may be a pack).</summary>
        public clsPedidoMercadoLibre GetOrder(string reference_order_number)
        {
            var r = Call("GET", "orders/" + Uri.EscapeDataString(reference_order_number));
            if (r.Status == 404) return null;
            if (r.Status != 200) throw WebServiceHttp.Error("Mercado Libre", r.Status, r.Body);
            return JsonConvert.DeserializeObject<clsPedidoMercadoLibre>(WebServiceHttp.Text(r.Body));
        }

        /// <summary>The order found by the orders search for the reference (a pack id).</summary>
        public clsPedidoMercadoLibre2 GetOrder2(string reference_order_number)
        {
            var results = Get<JObject>("orders/search?q=" + Uri.EscapeDataString(reference_order_number))["results"] as JArray;
            if (results == null || results.Count == 0) throw new Exception("Mercado Libre no tiene la orden " + reference_order_number);
            return results[0].ToObject<clsPedidoMercadoLibre2>();
        }

        public ClsShipmentMercadoLibre GetShipmentInfo(object id) => Get<ClsShipmentMercadoLibre>("shipments/" + id);

        public void ActualizaEstatus(clsPedidoMercadoLibre PedidosElektra, ClsShipmentMercadoLibre shipmentObj) => Actualiza(PedidosElektra, shipmentObj);

        public void ActualizaEstatus2(clsPedidoMercadoLibre2 PedidosElektra2, ClsShipmentMercadoLibre shipmentObj) => Actualiza(PedidosElektra2, shipmentObj);

        /// <summary>The order's shipping status, tracking number and carrier, and its buyer and pack (m_meliorder, read by the buyer messages).</summary>
        private void Actualiza(clsPedidoMercadoLibre p, ClsShipmentMercadoLibre s)
        {
            var reference = p.id.ToString();
            var pack = p.pack_id?.ToString();
            // the program keeps a pack's orders under the pack id
            if (pack != null && new clsConexion().TraeDataTable("SELECT 1 FROM sale_order_header WHERE reference_order_number = @r", new[] { new MySqlParameter("@r", reference) }, CommandType.Text).Rows.Count == 0)
                reference = pack;
            WebServiceHttp.UpdateOrder(reference, s.status, s.substatus, s.tracking_number, s.tracking_method, s.id.ToString());
            new clsConexion().EjecutaConsulta("INSERT INTO m_meliorder (meli_oid, buyer_id, pack_id, status) VALUES (@id, @buyer, @pack, @st) " +
                "ON DUPLICATE KEY UPDATE buyer_id = VALUES(buyer_id), pack_id = VALUES(pack_id), status = VALUES(status)",
                new[] { new MySqlParameter("@id", p.id.ToString()), new MySqlParameter("@buyer", (object)p.buyer?.id ?? DBNull.Value), new MySqlParameter("@pack", pack ?? p.id.ToString()), new MySqlParameter("@st", p.status) }, CommandType.Text);
        }

        /// <summary>The shipment's label PDF as base64, "0" when Mercado Libre gives none (its answer goes to pcg_request).</summary>
        public string GetLabelPDF(string varTrackingNumber, int orderNumber)
        {
            var r = Call("GET", "shipment_labels?shipment_ids=" + Uri.EscapeDataString(varTrackingNumber) + "&response_type=pdf");
            if (r.Status == 200 && r.Body.Length > 4 && r.Body[0] == '%') return Convert.ToBase64String(r.Body);
            WebServiceHttp.Log(orderNumber, "GET shipment_labels?shipment_ids=" + varTrackingNumber, WebServiceHttp.Text(r.Body), "MELI_LABEL");
            return "0";
        }

        // Mercado Libre's sheet is a letter page with the carrier's label in its upper left corner: Mercado Envios/Paquetexpress
        // a 4x6 in portrait label, Estafeta a 6x4 in landscape one; DHL/FedEx fill the upper half. The Colombian carriers'
        // sheets (Enviame) keep the label in the upper half (Coordinadora, Servientrega), upper left quarter (Deprisa, Envia)
        // or in strips of the page (TCC).
        public string ManipulatePdfMEL(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 360f / 792, 288f / 612, 1, false);
        public string ManipulatePdfEstafeta(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 504f / 792, 432f / 612, 1, true);
        public string ManipulatePdfDHL(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 0.5f, 1, 1, false);
        public string ManipulatePdfPaqueteExpress(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 504f / 792, 432f / 612, 1, false);
        public string ManipulateCoordinadoraPdf(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 0.5f, 1, 1, true);
        public string ManipulateServiEntregaPdf(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 0.5f, 1, 1, true);
        public string ManipulateDeprisaPdf(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 0.5f, 0.5f, 1, false);
        public string ManipulateEnviaEstandarPdf(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 0.5f, 0.5f, 1, false);
        public string ManipulateFalabellaPdf(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 360f / 792, 288f / 612, 1, false);
        public string ManipulateTCCPdf(string labelData, int orderNumber) => clsPDF.Cut(labelData, 0, 2f / 3, 1, 1, true);

        /// <summary>TCC sheets hold several labels stacked: the upper `partes` strips of `de` equal strips, each its own page.</summary>
        public string ManipulateTCCPdfSplitLabels(string labelData, int orderNumber, int partes, int de, bool girar) =>
            clsPDF.Cut(labelData, 0, 1 - (float)partes / de, 1, 1, girar, partes);

        // Tells Mercado Libre the tracking number of a shipment the seller sends by its own carrier (custom shipping):
        // New = shipments API; 1_5 = the "x-format-new" version of it, by carrier name; 1_5_New also marks it shipped.
        public string MeliUpdOrderTrackingNew(int sale_order_id, string reference_order_number, string shipping_id_number, string tracking_number, string carrier) =>
            UpdTracking(sale_order_id, shipping_id_number, JsonConvert.SerializeObject(new { tracking_number, tracking_method = carrier }), null);

        public string MeliUpdOrderTracking_1_5(int sale_order_id, string reference_order_number, string shipping_id_number, string tracking_number, string carrier) =>
            UpdTracking(sale_order_id, shipping_id_number, JsonConvert.SerializeObject(new { tracking_number, carrier_name = carrier }), new Dictionary<string, string> { { "x-format-new", "true" } });

        public string MeliUpdOrderTracking_1_5_New(int sale_order_id, string reference_order_number, string shipping_id_number, string tracking_number, string carrier) =>
            UpdTracking(sale_order_id, shipping_id_number, JsonConvert.SerializeObject(new { tracking_number, carrier_name = carrier, status = "shipped" }), new Dictionary<string, string> { { "x-format-new", "true" } });

        private string UpdTracking(int saleOrderId, string shipmentId, string body, Dictionary<string, string> extra)
        {
            var r = Call("PUT", "shipments/" + shipmentId, body, extra);
            var text = WebServiceHttp.Text(r.Body);
            WebServiceHttp.Log(saleOrderId, body, text, "MELI_TRACKING");
            if (r.Status != 200) throw WebServiceHttp.Error("Mercado Libre", r.Status, r.Body);
            return text;
        }
    }
}
