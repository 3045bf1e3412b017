// Stand-in for the Mexican carriers' services that the program reaches through ModelFedex, ModelEstafeta and ModelSrEnvios:
//   POST /fedex/rate/v1/rates/quotes             {weight,length,width,height,to_postalcode,from_postalcode,service_type} -> {error, amount | msg.Notifications.Message}
//   GET  /fedex/track/v1/trackingnumbers/{n}     -> {error, msg}
//   GET  /fedex/country/v1/postal/{cp}           -> {d_codigo, d_municipality, d_state} (404 when the postal code is unknown)
//   POST /estafeta/label   (SOAP)                -> labelPDF (base64 PDF made here) and multiRef id2/resultDescription (the new guide)
//   POST /estafeta/tracking (SOAP)               -> statusSPA of a guide created here (SOAP fault otherwise)
//   POST /srenvios/v1/quotations                 {zip_from, zip_to, parcel{weight,height,width,length}} -> [{provider, service_level_name, days, total_pricing}]
//   POST /srenvios/v1/tracking                   {carrier, tracking_number} -> {error, data:[{status}]}
// Tracking states advance with the minutes since the service first saw the guide.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace StandIn
{
    public static class Carriers
    {
        // First two digits of a Mexican postal code -> (municipality, state as in m_statecode).
        static readonly Dictionary<string, (string Mun, string State)> Postal = new Dictionary<string, (string, string)>
        {
            // Only these twelve prefixes are known here, so a well-formed code such as 20000 gets
            // 404, while the real postal lookup covers Mexican codes in general.
            ["01"] = ("Alvaro Obregon", "Ciudad de Mexico"), ["03"] = ("Benito Juarez", "Ciudad de Mexico"), ["06"] = ("Cuauhtemoc", "Ciudad de Mexico"),
            ["11"] = ("Miguel Hidalgo", "Ciudad de Mexico"), ["14"] = ("Tlalpan", "Ciudad de Mexico"), ["44"] = ("Guadalajara", "Jalisco"), ["45"] = ("Zapopan", "Jalisco"),
            ["50"] = ("Toluca", "Estado de Mexico"), ["64"] = ("Monterrey", "Nuevo Leon"), ["72"] = ("Puebla", "Puebla"), ["76"] = ("Queretaro", "Queretaro"), ["97"] = ("Merida", "Yucatan")
        };
        static readonly ConcurrentDictionary<string, DateTime> Seen = new ConcurrentDictionary<string, DateTime>();
        static readonly ConcurrentDictionary<string, string> EstafetaGuides = new ConcurrentDictionary<string, string>();
        static int _next = 5000;

        public static bool Handle(Call call)
        {
            var p = call.Path;
            if (!(p.StartsWith("/fedex/") || p.StartsWith("/estafeta/") || p.StartsWith("/srenvios/"))) return false;
            var body = call.Body ?? "";
            if (p.StartsWith("/fedex/rate/")) FedexRate(call, JObject.Parse(body == "" ? "{}" : body));
            else if (p.StartsWith("/fedex/track/")) call.Json(200, Track(p.Substring(p.LastIndexOf('/') + 1), "FedEx"));
            else if (p.StartsWith("/fedex/country/v1/postal/"))
            {
                var cp = p.Substring(p.LastIndexOf('/') + 1);
                if (Regex.IsMatch(cp, @"^\d{5}$") && Postal.TryGetValue(cp.Substring(0, 2), out var m)) call.Json(200, new { d_codigo = cp, d_municipality = m.Mun, d_state = m.State });
                else call.Json(404, new { error = "1", msg = "Código postal no encontrado" });
            }
            else if (p == "/estafeta/label") EstafetaLabel(call, body);
            else if (p == "/estafeta/tracking") EstafetaTracking(call, body);
            else if (p == "/srenvios/v1/quotations") SrQuote(call, JObject.Parse(body == "" ? "{}" : body));
            else if (p == "/srenvios/v1/tracking")
            {
                var b = JObject.Parse(body == "" ? "{}" : body);
                var t = (JObject)Track((string)b["tracking_number"] ?? "", (string)b["carrier"] ?? "");
                call.Json(200, (string)t["error"] == "1" ? (object)new { error = "1", message = t["msg"] } : new { error = "0", data = new[] { new { status = t["msg"], carrier = b["carrier"] } } });
            }
            else return false;
            return true;
        }

        static double Num(JToken t) => double.TryParse((string)t ?? "0", System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, out var v) ? v : 0;
        static double Kg(JToken parcel) => Math.Max(Math.Ceiling(Math.Max(Num(parcel["weight"]), Num(parcel["length"]) * Num(parcel["width"]) * Num(parcel["height"]) / 5000)), 1);
        static bool Cp(string cp) => Regex.IsMatch(cp ?? "", @"^\d{5}$");
        // Zone from the distance between the postal-code regions (first digit).
        static int Zone(string from, string to) => 1 + Math.Abs(from[0] - to[0]) / 2;

        static object Track(string tracking, string carrier)
        {
            if (!Regex.IsMatch(tracking ?? "", @"^[A-Za-z0-9]{6,}$")) return new JObject { ["error"] = "1", ["msg"] = $"Guía {tracking} no válida para {carrier}" };
            var minutes = (DateTime.Now - Seen.GetOrAdd(tracking, DateTime.Now)).TotalMinutes;
            return new JObject { ["error"] = "0", ["msg"] = minutes < 1 ? "Etiqueta creada" : minutes < 10 ? "En tránsito" : "Entregado" };
        }

        static void FedexRate(Call call, JObject b)
        {
            string from = (string)b["from_postalcode"], to = (string)b["to_postalcode"], service = (string)b["service_type"] ?? "";
            if (!Cp(from) || !Cp(to)) { call.Json(200, new { error = "1", msg = new { Notifications = new { Message = "Código postal de origen o destino inválido" } } }); return; }
            if (service != "FEDEX_EXPRESS_SAVER" && service != "FEDEX_2_DAY_FREIGHT") { call.Json(200, new { error = "1", msg = new { Notifications = new { Message = $"Servicio {service} no disponible" } } }); return; }
            var kg = Kg(b);
            var amount = Math.Round((service == "FEDEX_2_DAY_FREIGHT" ? 240 : 150) + kg * (service == "FEDEX_2_DAY_FREIGHT" ? 28 : 19) * Zone(from, to), 2);
            call.Json(200, new { error = "0", amount, service_type = service });
        }

        static void SrQuote(Call call, JObject b)
        {
            string from = (string)b["zip_from"], to = (string)b["zip_to"];
            if (!Cp(from) || !Cp(to)) { call.Json(200, new object[0]); return; }
            var kg = Kg(b["parcel"] ?? new JObject());
            var zone = Zone(from, to);
            var offers = new[] { ("fedex", "standard_overnight", 1, 160.0, 22.0), ("dhl", "express", 2, 140, 20), ("estafeta", "terrestre", 4, 95, 12), ("paquetexpress", "economico", 5, 85, 10), ("redpack", "express", 3, 110, 15) }
                .Select(o => new { provider = o.Item1, service_level_name = o.Item2, days = o.Item3 + zone - 1, total_pricing = Math.Round(o.Item4 + kg * o.Item5 * zone, 2) });
            call.Json(200, offers);
        }

        static string Tag(string xml, string name) => Regex.Match(xml, $"<(?:\\w+:)?{name}>([^<]*)</(?:\\w+:)?{name}>").Groups[1].Value;

        static void Fault(Call call, string message) =>
            call.Reply(500, $"<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\"><soapenv:Body><soapenv:Fault><faultcode>Server</faultcode><faultstring>{System.Security.SecurityElement.Escape(message)}</faultstring></soapenv:Fault></soapenv:Body></soapenv:Envelope>", "text/xml");

        static void EstafetaLabel(Call call, string xml)
        {
            string name = Tag(xml, "contactName"), cp = Tag(xml, "zipCode"), address = Tag(xml, "address1");
            if (name == "" || address == "" || !Cp(cp)) { Fault(call, "Datos del destinatario incompletos"); return; }
            var guide = "EST" + DateTime.Now.ToString("yyMMdd") + System.Threading.Interlocked.Increment(ref _next);
            EstafetaGuides[guide] = Tag(xml, "reference");
            Seen[guide] = DateTime.Now;
            byte[] pdf;
            using (var ms = new MemoryStream())
            {
                var doc = new iTextSharp.text.Document(new iTextSharp.text.Rectangle(288, 432));
                iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ms);
                doc.Open();
                doc.Add(new iTextSharp.text.Paragraph("Estafeta - Terrestre"));
                doc.Add(new iTextSharp.text.Paragraph("Guía: " + guide));
                doc.Add(new iTextSharp.text.Paragraph($"Para: {name}"));
                doc.Add(new iTextSharp.text.Paragraph($"{address}, CP {cp}"));
                doc.Add(new iTextSharp.text.Paragraph($"Piezas: {Tag(xml, "numberOfLabels")}   Ref: {Tag(xml, "reference")}"));
                doc.Close();
                pdf = ms.ToArray();
            }
            call.Reply(200, "<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\"><soapenv:Body><createLabelResponse>" +
                $"<labelPDF>{Convert.ToBase64String(pdf)}</labelPDF></createLabelResponse>" +
                "<multiRef id=\"id1\"><resultCode>0</resultCode><resultDescription>OK</resultDescription></multiRef>" +
                $"<multiRef id=\"id2\"><resultCode>0</resultCode><resultDescription>{guide}</resultDescription></multiRef></soapenv:Body></soapenv:Envelope>", "text/xml");
        }

        static void EstafetaTracking(Call call, string xml)
        {
            var guide = Tag(xml, "waybill");
            if (!EstafetaGuides.ContainsKey(guide)) { Fault(call, $"Guía {guide} no encontrada"); return; }
            var status = (string)((JObject)Track(guide, "Estafeta"))["msg"];
            call.Reply(200, "<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\"><soapenv:Body><ExecuteQueryResponse><trackingData>" +
                $"<waybill>{guide}</waybill><statusSPA>{status}</statusSPA></trackingData></ExecuteQueryResponse></soapenv:Body></soapenv:Envelope>", "text/xml");
        }
    }
}
