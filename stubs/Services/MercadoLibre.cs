// Stand-in for Mercado Libre's API under /meli/: OAuth token, orders (by id and search), shipments (read, tracking update),
// shipment labels (a letter-size PDF drawn for the shipment, the carrier's label where that carrier puts it), claims'
// returns, item status/stock/price changes, order feedback and buyer messages. The seller account's orders and items are
// kept in memory; a test or demo puts them in with POST /meli/_setup/orders and /meli/_setup/items (the marketplace's
// side of the sale). Unknown ids get Mercado Libre's error reply.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using iTextSharp.text;
using iTextSharp.text.pdf;
using Newtonsoft.Json.Linq;

namespace StandIn
{
    public static class MercadoLibre
    {
        // The account's current token as the settings rows hold it (MCO_ACCESS_TOKEN_COML); tokens issued here join it.
        static readonly HashSet<string> Tokens = new HashSet<string> { "test-meli-token" };
        static readonly Dictionary<string, JObject> Orders = new Dictionary<string, JObject>(), Shipments = new Dictionary<string, JObject>(),
            Claims = new Dictionary<string, JObject>(), Items = new Dictionary<string, JObject>();
        public static readonly List<JObject> Messages = new List<JObject>();

        public static bool Handle(Call call)
        {
            if (!call.Path.StartsWith("/meli/")) return false;
            var p = call.Path.Substring(6).TrimEnd('/').Split('/');
            lock (Orders)
            {
                if (p[0] == "_setup") return Setup(call, p);
                if (p[0] == "oauth") return Token(call);
                var auth = call.Header("Authorization") ?? "";
                var token = auth.StartsWith("Bearer ") ? auth.Substring(7) : call.Query["access_token"];
                // Tokens are never removed from the set, so any token accepted here stays valid
                // until the process ends, unlike Mercado Libre's tokens, which lapse after the six
                // hours given as expires_in.
                if (token == null || !Tokens.Contains(token)) return Err(call, 401, "unauthorized", "invalid access token");
                var body = call.Method == "GET" ? null : Parse(call.Body);
                switch (p[0])
                {
                    case "orders" when p.Length == 2 && p[1] == "search":
                        var q = call.Query["q"] ?? "";
                        call.Json(200, new { query = q, results = Orders.Values.Where(o => (string)o["id"] == q || (string)o["pack_id"] == q).ToArray() });
                        return true;
                    case "orders" when p.Length == 2:
                        return Found(call, Orders, p[1], "order", o => o);
                    case "orders" when p.Length == 3 && p[2] == "feedback" && body != null:
                        return Found(call, Orders, p[1], "order", o => { o["feedback"] = body; return new JObject { ["status"] = "active", ["fulfilled"] = body["fulfilled"] }; });
                    case "shipments" when p.Length == 2 && call.Method == "GET":
                        return Found(call, Shipments, p[1], "shipment", s => s);
                    case "shipments" when p.Length == 2 && call.Method == "PUT" && body != null:
                        if (string.IsNullOrEmpty((string)body["tracking_number"])) return Err(call, 400, "bad_request", "tracking_number is required");
                        return Found(call, Shipments, p[1], "shipment", s =>
                        {
                            s["tracking_number"] = body["tracking_number"];
                            s["tracking_method"] = body["tracking_method"] ?? body["carrier_name"] ?? s["tracking_method"];
                            if (body["status"] != null) s["status"] = body["status"];
                            return s;
                        });
                    case "shipment_labels":
                        // The response_type query parameter is never read, so this stub always
                        // answers a PDF it draws itself, while Mercado Libre answers PDF or ZPL as
                        // that parameter asks.
                        var ids = (call.Query["shipment_ids"] ?? "").Split(',');
                        var missing = ids.FirstOrDefault(i => !Shipments.ContainsKey(i));
                        if (missing != null) return Err(call, 404, "not_found", "Shipment " + missing + " not found");
                        call.Reply(200, Label(ids.Select(i => Shipments[i])), "application/pdf");
                        return true;
                    case "post-purchase" when p.Length == 5 && p[4] == "returns":
                        return Found(call, Claims, p[3], "claim", c => c);
                    case "items" when body != null:
                        return Found(call, Items, p[1], "item", it =>
                        {
                            var target = p.Length == 4 ? (JObject)((JArray)it["variations"]).FirstOrDefault(v => (string)v["id"] == p[3]) : it;
                            if (target == null) throw new KeyNotFoundException();
                            foreach (var kv in body) if (kv.Key != "id") target[kv.Key] = kv.Value;
                            return it;
                        });
                    case "messages" when p.Length == 5 && body != null:
                        if (!Orders.Values.Any(o => (string)o["pack_id"] == p[2] || (string)o["id"] == p[2])) return Err(call, 404, "not_found", "Pack " + p[2] + " not found");
                        var msg = new JObject { ["id"] = Guid.NewGuid().ToString("N"), ["pack_id"] = p[2], ["from"] = body["from"], ["to"] = body["to"], ["text"] = body["text"] };
                        Messages.Add(msg);
                        call.Json(201, msg);
                        return true;
                }
                return Err(call, 404, "not_found", "Resource " + call.Path + " not found");
            }
        }

        static JObject Parse(string body) { try { return JObject.Parse(body); } catch { return null; } }

        static bool Err(Call call, int status, string error, string message)
        {
            call.Json(status, new { message, error, status, cause = new object[0] });
            return true;
        }

        static bool Found(Call call, Dictionary<string, JObject> store, string id, string what, Func<JObject, JObject> answer)
        {
            try
            {
                if (store.TryGetValue(id, out var o)) { call.Json(200, answer(o)); return true; }
            }
            catch (KeyNotFoundException) { }
            return Err(call, 404, "not_found", char.ToUpper(what[0]) + what.Substring(1) + " " + id + " not found");
        }

        static bool Token(Call call)
        {
            var b = Parse(call.Body) ?? new JObject();
            var grant = (string)b["grant_type"];
            // Only the presence of client_id and client_secret is checked, and a refresh_token
            // grant never reads the refresh token; Mercado Libre rejects client credentials it
            // does not know.
            if (string.IsNullOrEmpty((string)b["client_id"]) || string.IsNullOrEmpty((string)b["client_secret"]) || (grant != "client_credentials" && grant != "refresh_token"))
                return Err(call, 400, "invalid_client", "invalid client_id or client_secret");
            var token = "APP_USR-" + Guid.NewGuid().ToString("N");
            Tokens.Add(token);
            call.Json(200, new { access_token = token, token_type = "bearer", expires_in = 21600, scope = "offline_access read write", refresh_token = "TG-" + Guid.NewGuid().ToString("N") });
            return true;
        }

        static bool Setup(Call call, string[] p)
        {
            var b = Parse(call.Body);
            if (b == null || b["id"] == null) return Err(call, 400, "bad_request", "id is required");
            var id = (string)b["id"];
            if (p.Length > 1 && p[1] == "items") { Items[id] = b; call.Json(201, b); return true; }
            var ship = (JObject)b["shipment"] ?? new JObject();
            var order = new JObject
            {
                ["id"] = long.Parse(id), ["status"] = b["status"] ?? "paid", ["pack_id"] = b["pack_id"],
                ["buyer"] = new JObject { ["id"] = b["buyer_id"] ?? 1 },
                ["shipping"] = ship["id"] != null ? new JObject { ["id"] = ship["id"] } : null,
                ["mediations"] = new JArray(((JArray)b["claims"] ?? new JArray()).Select(c => new JObject { ["id"] = c["id"] })),
            };
            Orders[id] = order;
            if (ship["id"] != null)
                Shipments[(string)ship["id"]] = new JObject
                {
                    ["id"] = ship["id"], ["order_id"] = order["id"], ["status"] = ship["status"] ?? "ready_to_ship", ["substatus"] = ship["substatus"] ?? "ready_to_print",
                    ["tracking_number"] = ship["tracking_number"], ["tracking_method"] = ship["tracking_method"] ?? "MEL Distribution",
                    ["receiver_name"] = ship["receiver_name"] ?? "Comprador " + id,
                };
            foreach (JObject c in (JArray)b["claims"] ?? new JArray())
            {
                // the parcel the buyer sends back is a shipment of the order too
                Shipments[(string)c["return_shipment_id"]] = new JObject { ["id"] = c["return_shipment_id"], ["order_id"] = order["id"], ["status"] = "shipped",
                    ["tracking_number"] = c["return_tracking_number"], ["tracking_method"] = "Devolucion", ["receiver_name"] = "Vendedor" };
                Claims[(string)c["id"]] = new JObject
                {
                    ["claim_id"] = c["id"], ["resource_id"] = order["id"], ["status"] = "opened",
                    ["shipping"] = new JObject
                    {
                        ["id"] = c["return_shipment_id"], ["tracking_number"] = c["return_tracking_number"], ["status"] = "shipped",
                        ["lead_time"] = new JObject { ["estimated_delivery_time"] = new JObject { ["date"] = DateTime.Today.AddDays(3).ToString("yyyy-MM-ddT00:00:00") } },
                    },
                };
            }
            call.Json(201, order);
            return true;
        }

        /// <summary>
        /// One letter page per shipment with the carrier's label where that carrier puts it: Estafeta and Paquetexpress a 6x4 in
        /// landscape label, DHL/FedEx/UPS the upper half, every other carrier (Mercado Envios) a 4x6 in label, all from the
        /// upper left corner.
        /// </summary>
        static byte[] Label(IEnumerable<JObject> shipments)
        {
            var ms = new MemoryStream();
            var doc = new Document(PageSize.Letter, 0, 0, 0, 0);
            var w = PdfWriter.GetInstance(doc, ms);
            doc.Open();
            var font = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.WINANSI, false);
            foreach (var s in shipments)
            {
                doc.NewPage();
                var carrier = (string)s["tracking_method"] ?? "";
                var up = carrier.ToUpperInvariant();
                float lw = 288, lh = 432;
                if (up.Contains("ESTAFETA") || up.Contains("PAQUETEXPRESS")) { lw = 432; lh = 288; }
                else if (up.Contains("DHL") || up.Contains("FEDEX") || up.Contains("UPS") || up == "EXPRESS") { lw = 612; lh = 396; }
                var cb = w.DirectContent;
                cb.Rectangle(6, 792 - lh + 6, lw - 12, lh - 12);
                cb.Stroke();
                var tracking = (string)s["tracking_number"] ?? (string)s["id"];
                var lines = new[] { carrier, "Envio " + s["id"], "Orden " + s["order_id"], "Para: " + s["receiver_name"], "Guia " + tracking };
                cb.BeginText();
                for (int i = 0; i < lines.Length; i++) { cb.SetFontAndSize(font, i == 0 ? 16 : 11); cb.ShowTextAligned(Element.ALIGN_LEFT, lines[i], 18, 792 - 30 - i * 22, 0); }
                cb.EndText();
                var code = new Barcode128 { Code = tracking };
                var img = code.CreateImageWithBarcode(cb, null, null);
                img.ScaleToFit(lw - 36, 60);
                img.SetAbsolutePosition(18, 792 - lh + 20);
                cb.AddImage(img);
            }
            doc.Close();
            return ms.ToArray();
        }
    }
}
