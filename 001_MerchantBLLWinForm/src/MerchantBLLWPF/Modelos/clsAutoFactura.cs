/*
 * Posts an already form-encoded invoice body to the AutoFactura URL read from m_configuration and
 * returns the reply's "msg" field. The whole reply text is returned instead when the reply is not
 * JSON or has no msg. Error statuses are read like successes, so callers judge the outcome only
 * from the message.
 */
using System.Data;
using System.IO;
using System.Net;
using System.Text;
using Newtonsoft.Json.Linq;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Sends one invoice to the AutoFactura (AF) service: a form body "ref=...&amp;items[n][stock_id]=...&amp;..." posted to the
    /// URL in m_configuration ENDPOINT_MERCADOTAUTOFACTURA. The service's message says "OK" when the invoice was made.
    /// </summary>
    public class clsAutoFactura
    {
        public RespuestaAutoFactura Enviar(string request)
        {
            // The first row is taken without a check, so the setting must exist.
            var url = new clsConexion().TraeDataTable("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTAUTOFACTURA'", null, CommandType.Text)
                .Rows[0][0].ToString();
            var http = (HttpWebRequest)WebRequest.Create(url);
            http.Method = "POST";
            http.ContentType = "application/x-www-form-urlencoded";
            var bytes = Encoding.UTF8.GetBytes(request);
            using (var s = http.GetRequestStream()) s.Write(bytes, 0, bytes.Length);
            string text;
            try
            {
                using (var response = http.GetResponse())
                using (var reader = new StreamReader(response.GetResponseStream())) text = reader.ReadToEnd();
            }
            catch (WebException ex) when (ex.Response != null)
            {
                using (var reader = new StreamReader(ex.Response.GetResponseStream())) text = reader.ReadToEnd();
            }
            try { return new RespuestaAutoFactura { msg = (string)JObject.Parse(text)["msg"] ?? text }; }
            catch (Newtonsoft.Json.JsonException) { return new RespuestaAutoFactura { msg = text }; }
        }
    }

    public class RespuestaAutoFactura
    {
        public string msg { get; set; }
    }
}
