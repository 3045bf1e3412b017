// Stand-in for the other marketplaces' seller APIs: Linio (/linio/), Claro Shop (/claro/), Walmart (/walmart/) and Elektra
// (/elektra/). Each answers orders/{reference} (Linio: one Order, or a list of packages when the order went in several),
// orders/{reference}/label (a PDF label drawn for the order or package; not Elektra), and its login: Walmart POST token,
// Elektra POST login, Linio and Claro an API key header. The orders are kept in memory; a test or demo puts them in with
// POST /{marketplace}/_setup/orders. Unknown references get the marketplace's error reply.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using iTextSharp.text;
using iTextSharp.text.pdf;
using Newtonsoft.Json.Linq;

namespace StandIn
{
    public static class Marketplaces
    {
        // The API keys the settings rows ({NAME}_API_KEY) hold.
        static readonly Dictionary<string, string> Keys = new Dictionary<string, string>
        { ["linio"] = "test-linio-key", ["claro"] = "test-claro-key", ["walmart"] = "test-walmart-key", ["elektra"] = "test-elektra-key" };
        static readonly Dictionary<string, JObject> Orders = new Dictionary<string, JObject>();
        static readonly HashSet<string> Sessions = new HashSet<string>();

        public static bool Handle(Call call)
        {
            var p = call.Path.Trim('/').Split('/');
            if (!Keys.ContainsKey(p[0])) return false;
            string m = p[0];
            lock (Orders)
            {
                JObject body = null;
                try { if (call.Method != "GET") body = JObject.Parse(call.Body); } catch { return Err(call, m, 400, "JSON invalido"); }
                if (p.Length == 3 && p[1] == "_setup") { Orders[m + "/" + body["reference"]] = body; call.Json(201, body); return true; }
                if (call.Method == "POST" && p.Length == 2 && (p[1] == "token" && m == "walmart" || p[1] == "login" && m == "elektra"))
                {
                    if ((string)body["api_key"] != Keys[m]) return Err(call, m, 401, "Credenciales invalidas");
                    var session = Guid.NewGuid().ToString("N");
                    Sessions.Add(session);
                    if (m == "walmart") call.Json(200, new { access_token = session, token_type = "Bearer", expires_in = 900 });
                    else call.Json(200, new { token = session });
                    return true;
                }
                var auth = m == "walmart" ? (call.Header("Authorization") ?? "").Replace("Bearer ", "") : m == "elektra" ? call.Header("token") : call.Header("X-Api-Key");
                if (!(m == "walmart" || m == "elektra" ? Sessions.Contains(auth ?? "") : auth == Keys[m])) return Err(call, m, 401, "No autorizado");
                if (p.Length < 3 || p[1] != "orders" || !Orders.TryGetValue(m + "/" + p[2], out var o)) return Err(call, m, 404, "Orden " + (p.Length > 2 ? p[2] : "") + " no encontrada");
                var packages = (JArray)o["packages"];
                var shipping = call.Query["shipping_id"];
                var package = packages?.FirstOrDefault(x => (string)x["PackageId"] == shipping) as JObject;
                if (p.Length == 4 && p[3] == "label" && m != "elektra")
                {
                    call.Reply(200, Label(m, (string)(package ?? o)["reference"] ?? (string)o["reference"], (string)(package?["TrackingCode"] ?? o["tracking"]), (string)(package?["ShipmentProvider"] ?? o["carrier"])), "application/pdf");
                    return true;
                }
                if (p.Length != 3) return Err(call, m, 404, "Recurso no encontrado");
                string st = (string)o["status"], tn = (string)o["tracking"], carrier = (string)o["carrier"], reference = (string)o["reference"];
                switch (m)
                {
                    case "linio":
                        JObject Pack(JToken x) => new JObject { ["OrderNumber"] = reference, ["PackageId"] = x["PackageId"], ["Status"] = x["Status"] ?? st, ["TrackingCode"] = x["TrackingCode"], ["ShipmentProvider"] = x["ShipmentProvider"] ?? carrier };
                        call.Json(200, new JObject { ["Order"] = packages != null && packages.Count > 1 ? new JArray(packages.Select(Pack)) :
                            Pack(packages?.FirstOrDefault() ?? new JObject { ["PackageId"] = shipping, ["TrackingCode"] = tn }) });
                        break;
                    case "claro": call.Json(200, new { pedido = reference, estatus = st, guia = tn, paqueteria = carrier }); break;
                    case "walmart": call.Json(200, new { purchaseOrderId = reference, status = st, trackingNumber = tn, carrier }); break;
                    default: call.Json(200, new { order_id = reference, status = st, tracking_number = tn, carrier }); break;
                }
                return true;
            }
        }

        static bool Err(Call call, string m, int status, string message)
        {
            if (m == "linio") call.Json(status, new { ErrorResponse = new { Head = new { ErrorCode = status, ErrorMessage = message } } });
            else call.Json(status, new { error = message, status });
            return true;
        }

        /// <summary>A letter page with the label in its upper half, as these marketplaces print them.</summary>
        static byte[] Label(string m, string reference, string tracking, string carrier)
        {
            var ms = new MemoryStream();
            var doc = new Document(PageSize.Letter, 36, 36, 36, 36);
            PdfWriter.GetInstance(doc, ms);
            doc.Open();
            var big = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 18);
            doc.Add(new Paragraph(m.ToUpperInvariant() + " - " + carrier, big));
            doc.Add(new Paragraph("Orden " + reference));
            doc.Add(new Paragraph("Guia " + (tracking ?? reference), big));
            doc.Close();
            return ms.ToArray();
        }
    }
}
