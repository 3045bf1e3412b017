// Stand-in for Siigo Nube's REST API (Colombian e-invoicing): POST /siigo/auth (token), POST /siigo/v1/invoices,
// POST /siigo/v1/credit-notes, GET /siigo/v1/invoices/{id}/pdf. Tokens expire; invoices, credit notes, DIAN numbers and
// CUFEs are assigned here and kept in memory; the PDF is drawn from the stored invoice.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json.Linq;

namespace StandIn
{
    public static class Siigo
    {
        // The API account the settings rows (SIIGO_USERNAME / SIIGO_ACCESS_KEY) hold.
        public const string Username = "api@tienda.example", AccessKey = "siigo-access-key";
        public static TimeSpan TokenLife = TimeSpan.FromHours(24);
        static readonly Dictionary<string, DateTime> Tokens = new Dictionary<string, DateTime>();
        static readonly Dictionary<string, JObject> Invoices = new Dictionary<string, JObject>();
        static readonly Dictionary<string, double> Credited = new Dictionary<string, double>();
        static readonly Dictionary<string, JObject> ByIdempotencyKey = new Dictionary<string, JObject>();
        static readonly Dictionary<string, string> Customers = new Dictionary<string, string>();
        static int nextInvoice = 1, nextNote = 1, nextCustomer = 1001, nextLine = 5001;
        // DANE codes of the cities this account knows: city code -> (state code, name).
        static readonly Dictionary<string, (string State, string Name)> Cities = new Dictionary<string, (string, string)>
        {
            ["11001"] = ("11", "Bogotá"), ["05001"] = ("05", "Medellín"), ["76001"] = ("76", "Cali"), ["08001"] = ("08", "Barranquilla"),
            ["13001"] = ("13", "Cartagena"), ["68001"] = ("68", "Bucaramanga"), ["54001"] = ("54", "Cúcuta"), ["66001"] = ("66", "Pereira"),
        };
        static readonly Dictionary<int, string> PaymentNames = new Dictionary<int, string>
        { [8018] = "MercadoLibre", [8060] = "Falabella", [7220] = "Exito", [8017] = "Linio", [8127] = "Mostrador", [10997] = "Homecenter", [9486] = "Linio" };

        public static bool Handle(Call call)
        {
            if (!call.Path.StartsWith("/siigo/")) return false;
            lock (Tokens)
            {
                if (call.Path == "/siigo/auth" && call.Method == "POST") return Auth(call);
                if (!Authorized(call)) return Error(call, 401, "invalid_token", "The access token is invalid or has expired");
                if (call.Path == "/siigo/v1/invoices" && call.Method == "POST") return Invoice(call);
                if (call.Path == "/siigo/v1/credit-notes" && call.Method == "POST") return CreditNote(call);
                var parts = call.Path.Split('/');
                if (parts.Length == 6 && parts[3] == "invoices" && parts[5] == "pdf" && call.Method == "GET") return Pdf(call, parts[4]);
                return Error(call, 404, "not_found", "The resource doesn't exist");
            }
        }

        static bool Error(Call call, int status, string code, string message, string param = null)
        {
            call.Json(status, new { Errors = new[] { new { Code = code, Message = message, Params = param == null ? new string[0] : new[] { param } } } });
            return true;
        }

        static bool Auth(Call call)
        {
            var body = JObject.Parse(string.IsNullOrEmpty(call.Body) ? "{}" : call.Body);
            if (string.IsNullOrEmpty(call.Header("Partner-Id"))) return Error(call, 400, "invalid_partner", "The Partner-Id header is required");
            if ((string)body["username"] != Username || (string)body["access_key"] != AccessKey)
                return Error(call, 401, "invalid_credentials", "Username or access_key are invalid");
            var token = Convert.ToBase64String(Guid.NewGuid().ToByteArray()).TrimEnd('=').Replace('+', '-').Replace('/', '_');
            Tokens[token] = DateTime.UtcNow + TokenLife;
            call.Json(200, new { access_token = token, expires_in = (int)TokenLife.TotalSeconds, token_type = "Bearer", scope = "" });
            return true;
        }

        /// <summary>The Authorization header carries the token, with or without the "Bearer" scheme.</summary>
        static bool Authorized(Call call)
        {
            var h = (call.Header("Authorization") ?? "").Trim();
            if (h.StartsWith("Bearer ", StringComparison.OrdinalIgnoreCase)) h = h.Substring(7).Trim();
            return Tokens.TryGetValue(h, out var until) && until > DateTime.UtcNow;
        }

        static string Money(double v) => Math.Round(v, 2).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);

        static bool Invoice(Call call)
        {
            var key = call.Header("Idempotency-Key");
            if (!string.IsNullOrEmpty(key) && ByIdempotencyKey.TryGetValue(key, out var earlier)) { call.Json(201, earlier); return true; }
            var req = JObject.Parse(call.Body);
            // Only this one document type id is accepted. Siigo's API checks the id against the
            // document types set up for the account.
            if ((int?)req["document"]?["id"] != 26781) return Error(call, 400, "invalid_reference", "The document type doesn't exist", "document.id");
            var customer = req["customer"] as JObject;
            if (string.IsNullOrWhiteSpace((string)customer?["identification"])) return Error(call, 400, "required", "identification is required", "customer.identification");
            var city = customer["address"]?["city"];
            var cityCode = (string)city?["city_code"];
            if (string.IsNullOrWhiteSpace(cityCode)) return Error(call, 400, "required", "city_code is required", "customer.address.city.city_code");
            if (!Cities.TryGetValue(cityCode, out var known) || known.State != (string)city["state_code"])
                return Error(call, 400, "invalid_reference", "The city doesn't exist", "customer.address.city");
            var items = req["items"] as JArray;
            if (items == null || items.Count == 0) return Error(call, 400, "required", "items is required", "items");

            var identification = (string)customer["identification"];
            if (!Customers.TryGetValue(identification, out var customerId)) Customers[identification] = customerId = (nextCustomer++).ToString();
            var number = nextInvoice++;
            var lines = new JArray();
            double total = 0;
            foreach (var it in items)
            {
                double price = (double)it["price"], qty = (double)it["quantity"], discount = (double?)it["discount"] ?? 0;
                var net = Math.Round(price * qty - discount, 2);
                // Every tax listed on a line is reported as IVA 19%, whatever id it names. Siigo's
                // API applies the rate of the tax the id refers to.
                var taxes = new JArray((it["taxes"] as JArray ?? new JArray()).Select(t => new JObject
                    { ["id"] = t["id"], ["name"] = "IVA 19%", ["type"] = "IVA", ["percentage"] = 19, ["value"] = Math.Round(net * 0.19, 2) }));
                var lineTotal = Math.Round(net + taxes.Sum(t => (double)t["value"]), 2);
                total += lineTotal;
                lines.Add(new JObject { ["id"] = (nextLine++).ToString(), ["code"] = it["code"], ["quantity"] = qty, ["price"] = price,
                    ["description"] = it["description"], ["taxes"] = taxes, ["total"] = lineTotal });
            }
            total = Math.Round(total, 2);
            var paid = (req["payments"] as JArray ?? new JArray()).Sum(p => (double)p["value"]);
            var id = Guid.NewGuid().ToString();
            var date = (string)req["date"] ?? DateTime.Today.ToString("yyyy-MM-dd");
            var send = (bool?)req["stamp"]?["send"] ?? false;
            // This CUFE is a SHA-384 of only the prefix, number, date, total and buyer
            // identification. DIAN's CUFE hashes a longer string that also includes the taxes, the
            // issuer's tax id, the technical key and the environment, so these values never match
            // real ones.
            var cufe = Hex(SHA384.Create().ComputeHash(Encoding.UTF8.GetBytes($"FV{number}{date}{Money(total)}{identification}")));
            var reply = new JObject
            {
                ["id"] = id, ["document"] = new JObject { ["id"] = 26781 }, ["prefix"] = "FV", ["number"] = number, ["name"] = $"FV-1-{number}",
                ["date"] = date, ["customer"] = new JObject { ["id"] = customerId, ["identification"] = identification, ["branch_office"] = (int?)customer["branch_office"] ?? 0 },
                ["seller"] = req["seller"], ["total"] = total, ["balance"] = Math.Round(Math.Max(total - paid, 0), 2),
                ["items"] = lines,
                ["payments"] = new JArray((req["payments"] as JArray ?? new JArray()).Select(p => new JObject { ["id"] = p["id"],
                    ["name"] = PaymentNames.TryGetValue((int)p["id"], out var n) ? n : "Otro", ["value"] = p["value"], ["due_date"] = p["due_date"] })),
                ["stamp"] = new JObject { ["status"] = send ? "Sending" : "Draft", ["cufe"] = send ? cufe : null },
                ["invoce"] = new JObject { ["cufe"] = send ? cufe : null, ["number"] = number },
                ["public_url"] = $"{call.Context.Request.Url.GetLeftPart(UriPartial.Authority)}/siigo/public/{id}",
                ["customer_name"] = string.Join(" ", customer["name"]?.Values<string>() ?? new string[0]),
            };
            Invoices[id] = reply;
            Credited[id] = 0;
            if (!string.IsNullOrEmpty(key)) ByIdempotencyKey[key] = reply;
            call.Json(201, reply);
            return true;
        }

        static bool CreditNote(Call call)
        {
            var req = JObject.Parse(call.Body);
            if ((int?)req["document"]?["id"] != 26782) return Error(call, 400, "invalid_reference", "The document type doesn't exist", "document.id");
            var invoiceId = (string)req["invoice"];
            if (invoiceId == null || !Invoices.TryGetValue(invoiceId, out var invoice)) return Error(call, 400, "invalid_reference", "The invoice doesn't exist", "invoice");
            if (string.IsNullOrWhiteSpace((string)req["reason"])) return Error(call, 400, "required", "reason is required", "reason");
            var items = req["items"] as JArray;
            if (items == null || items.Count == 0) return Error(call, 400, "required", "items is required", "items");
            var lines = new JArray();
            double total = 0;
            foreach (var it in items)
            {
                double price = (double)it["price"], qty = (double)it["quantity"];
                // Credit note lines take no discount and gain a flat 19% when any tax is listed,
                // whatever its id. Siigo's API applies the rate of each tax.
                var lineTotal = Math.Round(price * qty * ((it["taxes"] as JArray)?.Count > 0 ? 1.19 : 1), 2);
                total += lineTotal;
                lines.Add(new JObject { ["id"] = (nextLine++).ToString(), ["code"] = it["code"], ["description"] = it["description"], ["quantity"] = qty, ["price"] = price, ["total"] = lineTotal });
            }
            total = Math.Round(total, 2);
            if (Credited[invoiceId] + total > (double)invoice["total"] + 0.01)
                return Error(call, 400, "invalid_total", $"The credit note value exceeds the invoice balance ({Money((double)invoice["total"] - Credited[invoiceId])})", "items");
            Credited[invoiceId] += total;
            var number = nextNote++;
            var reply = new JObject
            {
                ["id"] = Guid.NewGuid().ToString(), ["document"] = new JObject { ["id"] = 26782 }, ["number"] = number, ["name"] = $"NC-1-{number}",
                ["date"] = (string)req["date"] ?? DateTime.Today.ToString("yyyy-MM-dd"),
                ["invoice"] = new JObject { ["id"] = invoiceId, ["name"] = invoice["name"] },
                ["invoice_data"] = new JObject { ["prefix"] = invoice["prefix"], ["number"] = invoice["number"].ToString(), ["cufe"] = invoice["invoce"]["cufe"] },
                ["customer"] = invoice["customer"], ["seller"] = invoice["seller"], ["total"] = total, ["reason"] = req["reason"].ToString(),
                ["observations"] = req["observations"], ["items"] = lines,
                ["payments"] = new JArray((req["payments"] as JArray ?? new JArray()).Select(p => new JObject { ["id"] = p["id"],
                    ["name"] = PaymentNames.TryGetValue((int)p["id"], out var n) ? n : "Otro", ["value"] = p["value"] })),
                ["stamp"] = new JObject { ["status"] = (bool?)req["stamp"]?["send"] == true ? "Sending" : "Draft" },
            };
            call.Json(201, reply);
            return true;
        }

        static bool Pdf(Call call, string id)
        {
            if (!Invoices.TryGetValue(id, out var inv)) return Error(call, 404, "not_found", "The resource doesn't exist");
            var ms = new MemoryStream();
            var doc = new iTextSharp.text.Document(iTextSharp.text.PageSize.Letter);
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ms);
            doc.Open();
            doc.Add(new iTextSharp.text.Paragraph($"Factura electrónica de venta {inv["name"]}"));
            doc.Add(new iTextSharp.text.Paragraph($"Fecha: {inv["date"]}   Cliente: {inv["customer_name"]} ({inv["customer"]["identification"]})"));
            var table = new iTextSharp.text.pdf.PdfPTable(4);
            foreach (var h in new[] { "Código", "Descripción", "Cantidad", "Total" }) table.AddCell(h);
            foreach (var it in inv["items"]) { table.AddCell((string)it["code"]); table.AddCell((string)it["description"]); table.AddCell(it["quantity"].ToString()); table.AddCell(Money((double)it["total"])); }
            doc.Add(table);
            doc.Add(new iTextSharp.text.Paragraph($"Total: {Money((double)inv["total"])}"));
            doc.Add(new iTextSharp.text.Paragraph($"CUFE: {inv["invoce"]["cufe"]}"));
            doc.Close();
            call.Json(200, new { id, base64 = Convert.ToBase64String(ms.ToArray()) });
            return true;
        }

        static string Hex(byte[] b) => string.Concat(b.Select(x => x.ToString("x2")));
    }
}
