/*
 * Holds the helpers the marketplace and carrier clients repeat. It reads settings from
 * m_configuration and makes one HTTP exchange that hands back the status and raw body even on
 * error statuses. It turns an error body into an exception with the service's own text, logs to
 * pcg_request, and writes shipping status to sale_order_header. The clients shown call Setting for
 * the URL, then Send, then either Text or Error. Nothing is shared between calls.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Net;
using System.Text;
using MySqlConnector;
using Newtonsoft.Json.Linq;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// What the marketplace and carrier clients share: settings from m_configuration, one HTTP call, the service's
    /// error text, and the request log (pcg_request).
    /// </summary>
    internal static class WebServiceHttp
    {
        /// <summary>
        /// Only the first row is read. A missing name throws with the name in the message, and a
        /// NULL value comes back as "" because DBNull's text is empty.
        /// </summary>
        internal static string Setting(string name)
        {
            var dt = new clsConexion().TraeDataTable("SELECT value FROM m_configuration WHERE name = @name", new[] { new MySqlParameter("@name", name) }, CommandType.Text);
            if (dt.Rows.Count == 0) throw new Exception("Falta la configuracion " + name + " en m_configuration.");
            return dt.Rows[0][0].ToString();
        }

        /// <summary>Sends the request; returns the status and the body (an error status is returned, not thrown).</summary>
        internal static (int Status, byte[] Body) Send(string method, string url, IDictionary<string, string> headers = null, string body = null)
        {
            var req = (HttpWebRequest)WebRequest.Create(url);
            req.Method = method;
            // HttpWebRequest refuses Content-Type through Headers because it is a restricted
            // header, so that key goes to the ContentType property and every other key goes to the
            // header collection.
            if (headers != null) foreach (var h in headers) { if (h.Key == "Content-Type") req.ContentType = h.Value; else req.Headers[h.Key] = h.Value; }
            if (body != null)
            {
                // JSON is only the default when the caller gave no Content-Type. The body must be
                // written before GetResponse is called.
                if (req.ContentType == null) req.ContentType = "application/json";
                var bytes = Encoding.UTF8.GetBytes(body);
                using (var s = req.GetRequestStream()) s.Write(bytes, 0, bytes.Length);
            }
            HttpWebResponse resp;
            // GetResponse throws on 4xx and 5xx. The filter keeps the server's reply so the caller
            // still gets its status and body, while failures with no reply, such as a timeout or a
            // refused connection, still throw.
            try { resp = (HttpWebResponse)req.GetResponse(); }
            catch (WebException ex) when (ex.Response != null) { resp = (HttpWebResponse)ex.Response; }
            using (resp)
            using (var ms = new MemoryStream())
            {
                resp.GetResponseStream().CopyTo(ms);
                return ((int)resp.StatusCode, ms.ToArray());
            }
        }

        /// <summary>
        /// A null body decodes to "".
        /// </summary>
        internal static string Text(byte[] body) => Encoding.UTF8.GetString(body ?? new byte[0]);

        /// <summary>The marketplace's own error text ("message"/"error"/"ErrorMessage" of its JSON reply) with the status.</summary>
        internal static Exception Error(string marketplace, int status, byte[] body)
        {
            // Keys are tried in order: "message", then "error", then
            // ErrorResponse.Head.ErrorMessage, and otherwise the whole text. For example,
            // "Enviame", 401 and {"error":"bad key"} give "Enviame respondio 401: bad key".
            string text = Text(body), msg = text;
            try
            {
                var j = JObject.Parse(text);
                msg = (string)(j["message"] ?? j["error"] ?? j.SelectToken("ErrorResponse.Head.ErrorMessage")) ?? text;
            }
            catch { }
            return new Exception(marketplace + " respondio " + status + ": " + msg);
        }

        internal static void Log(object saleOrderId, string request, string response, string source)
        {
            // purchase_order_id is always stored empty. saleOrderId may be any object and is
            // stored as its text.
            new clsConexion().EjecutaConsulta("INSERT INTO pcg_request (purchase_order_id, sale_order_id, request_str, response_str, source) VALUES ('', @so, @req, @resp, @src)",
                new[] { new MySqlParameter("@so", Convert.ToString(saleOrderId)), new MySqlParameter("@req", request), new MySqlParameter("@resp", response), new MySqlParameter("@src", source) }, CommandType.Text);
        }

        /// <summary>Writes the marketplace's shipping status (and tracking number when it gives one) to the order.</summary>
        internal static void UpdateOrder(string reference, string status, string substatus, string tracking, string carrier, string shippingId)
        {
            // shipping_status is always overwritten, while the other columns keep their stored
            // value when given null. Substatus counts only null as "keep", but tracking, carrier
            // and shippingId also treat "" that way. Every row with that reference is updated.
            new clsConexion().EjecutaConsulta(
                "UPDATE sale_order_header SET shipping_status = @st, shipping_substatus = IFNULL(@sub, shipping_substatus), tracking_number = IFNULL(@tn, tracking_number), " +
                "shipment_provider = IFNULL(@carrier, shipment_provider), shipping_id_number = IFNULL(@sid, shipping_id_number) WHERE reference_order_number = @ref",
                new[] { new MySqlParameter("@st", status), new MySqlParameter("@sub", (object)substatus ?? DBNull.Value), new MySqlParameter("@tn", string.IsNullOrEmpty(tracking) ? DBNull.Value : (object)tracking),
                        new MySqlParameter("@carrier", string.IsNullOrEmpty(carrier) ? DBNull.Value : (object)carrier), new MySqlParameter("@sid", string.IsNullOrEmpty(shippingId) ? DBNull.Value : (object)shippingId),
                        new MySqlParameter("@ref", reference) }, CommandType.Text);
        }
    }
}
