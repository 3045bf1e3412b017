// Stand-in for Envíame (Colombia), the shipping broker that quotes carriers and creates deliveries:
//   POST /enviame/api/s2/v2/companies/{id}/prices      quote: rates per carrier/service computed from parcel and destination
//   POST /enviame/api/s2/v2/companies/{id}/deliveries  new delivery: tracking number + PDF label made here
//   GET  /enviame/labels/{identifier}.pdf              the label of a delivery created here
// Header api-key must be present. A destination (DANE code) outside the served departments gets a no-coverage answer.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace StandIn
{
    public static class Enviame
    {
        // DANE department prefixes served, with a zone surcharge factor.
        static readonly Dictionary<string, double> Zones = new Dictionary<string, double>
            { ["11"] = 1.0, ["25"] = 1.1, ["05"] = 1.2, ["76"] = 1.2, ["08"] = 1.3, ["13"] = 1.3, ["68"] = 1.25, ["66"] = 1.2, ["17"] = 1.2 };
        // carrier code -> (name, base price COP, price per kg)
        static readonly Dictionary<string, (string Name, double Base, double PerKg)> Carriers = new Dictionary<string, (string, double, double)>
            { ["COO"] = ("Coordinadora", 9000, 1800), ["DPR"] = ("Deprisa", 9500, 1650), ["SEC"] = ("Servientrega", 8700, 1900) };
        static readonly ConcurrentDictionary<string, JObject> Deliveries = new ConcurrentDictionary<string, JObject>();
        static int _next = 100000;

        public static bool Handle(Call call)
        {
            if (!call.Path.StartsWith("/enviame/")) return false;
            if (call.Path.StartsWith("/enviame/labels/"))
            {
                var id = Path.GetFileNameWithoutExtension(call.Path);
                if (!Deliveries.TryGetValue(id, out var d)) { call.Json(404, new { message = "Etiqueta no encontrada" }); return true; }
                call.Reply(200, LabelPdf(d), "application/pdf");
                return true;
            }
            // Any non-empty api-key is accepted here, whereas the real service rejects a key it
            // does not know.
            if (string.IsNullOrEmpty(call.Header("api-key"))) { call.Json(401, new { status = "error", message = "api-key requerida" }); return true; }
            var body = JObject.Parse(string.IsNullOrWhiteSpace(call.Body) ? "{}" : call.Body);
            if (call.Path.EndsWith("/prices")) Quote(call, body);
            else if (call.Path.EndsWith("/deliveries")) Create(call, body);
            else return false;
            return true;
        }

        static double Num(JToken t) => double.TryParse((string)t ?? "0", System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, out var v) ? v : 0;

        static void Quote(Call call, JObject b)
        {
            var to = ((string)b["to_place"] ?? "").Trim();
            if (to.Length != 5 || !to.All(char.IsDigit) || !Zones.TryGetValue(to.Substring(0, 2), out var zone))
            {
                call.Json(200, new { status = "error", message = $"Sin cobertura para el destino {to}", data = new object[0] });
                return;
            }
            // Billable weight: the greater of real weight and volumetric (cm³ / 5000).
            var kg = Math.Max(Math.Ceiling(Math.Max(Num(b["weight"]), Num(b["length"]) * Num(b["width"]) * Num(b["height"]) / 5000)), 1);
            var insurance = Num(b["declared_value"]) * 0.01;
            var local = to.StartsWith("11");
            var data = Carriers.Select(c => new
            {
                carrier = c.Key, name = c.Value.Name, weight = kg.ToString(),
                services = new[] { ("normal", 1.0, local ? 1 : 3), ("express", 1.45, local ? 0 : 2), ("click", 0.9, 5) }.Select(s => new
                {
                    name = s.Item1 == "normal" ? "Paquetería" : s.Item1 == "express" ? "Express" : "Click & Collect", code = s.Item1,
                    transit_days = (double)s.Item3, price = Math.Round((c.Value.Base + c.Value.PerKg * kg) * zone * s.Item2 + insurance, 0)
                }).ToArray()
            }).ToArray();
            call.Json(200, new { status = "success", meta = new { exec_seconds = "0.01" }, data });
        }

        static void Create(Call call, JObject b)
        {
            var code = (string)b.SelectToken("carrier.carrier_code") ?? "";
            var name = (string)b.SelectToken("shipping_destination.customer.name") ?? "";
            var address = (string)b.SelectToken("shipping_destination.delivery_address.home_address.full_address") ?? "";
            string error = !Carriers.ContainsKey(code) ? $"Carrier {code} no disponible" : name.Trim() == "" ? "Falta el nombre del destinatario"
                : address.Trim() == "" ? "Falta la dirección de entrega" : null;
            if (error != null) { call.Json(422, new { data = new { status = new { code = "ERROR", info = error } } }); return; }
            var n = System.Threading.Interlocked.Increment(ref _next);
            var id = n.ToString();
            var tracking = code + DateTime.Now.ToString("yyMMdd") + n;
            var d = new JObject
            {
                ["identifier"] = id, ["imported_id"] = b.SelectToken("shipping_order.imported_id"), ["tracking_number"] = tracking,
                ["status"] = new JObject { ["code"] = "CREATED", ["info"] = "Envío creado" },
                ["label"] = new JObject { ["PDF"] = $"http://{call.Context.Request.Url.Authority}/enviame/labels/{id}.pdf", ["ZPL"] = $"^XA^FO50,50^FD{tracking}^FS^XZ" },
                ["customer"] = new JObject { ["full_name"] = name, ["phone"] = b.SelectToken("shipping_destination.customer.phone"), ["email"] = b.SelectToken("shipping_destination.customer.email") },
                ["carrier"] = Carriers[code].Name, ["service"] = b.SelectToken("carrier.carrier_service"),
                ["n_packages"] = b.SelectToken("shipping_order.n_packages"), ["address"] = address,
                ["place"] = b.SelectToken("shipping_destination.delivery_address.home_address.place"), ["content"] = b.SelectToken("shipping_order.content_description")
            };
            Deliveries[id] = d;
            call.Json(201, new JObject { ["data"] = d });
        }

        static byte[] LabelPdf(JObject d)
        {
            using (var ms = new MemoryStream())
            {
                var doc = new iTextSharp.text.Document(new iTextSharp.text.Rectangle(288, 432));
                iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ms);
                doc.Open();
                doc.Add(new iTextSharp.text.Paragraph($"{d["carrier"]} - {d["service"]}"));
                doc.Add(new iTextSharp.text.Paragraph($"Guía: {d["tracking_number"]}"));
                doc.Add(new iTextSharp.text.Paragraph($"Pedido: {d["imported_id"]}   Bultos: {d["n_packages"]}"));
                doc.Add(new iTextSharp.text.Paragraph($"Para: {d["customer"]["full_name"]}  Tel. {d["customer"]["phone"]}"));
                doc.Add(new iTextSharp.text.Paragraph($"{d["address"]}, {d["place"]}"));
                doc.Add(new iTextSharp.text.Paragraph($"Contenido: {d["content"]}"));
                doc.Close();
                return ms.ToArray();
            }
        }
    }
}
