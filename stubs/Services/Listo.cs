// Stand-in for Listo's REST API (Mexican CFDI stamping), under /listo/api/: invoicing/generate_xml (CFDI XML and its original
// string from the request), vault/generate_sign_using_private_key (signature with the vault's private key) and invoicing/certify
// (checks the signature against what was generated, stamps a UUID and serves the PDF/XML under /listo/files/).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace StandIn
{
    public static class Listo
    {
        // The account the settings rows ENDPOINT_LISTO_TOKEN_* / _RFC_ID_* / _VAULT_PRIVATE_KEYS_ID_* hold.
        public const string Token = "test-listo-token", RfcId = "1", VaultKeyId = "1";
        static readonly byte[] VaultSecret = Encoding.UTF8.GetBytes("stand-in vault private key");
        static readonly Dictionary<string, JObject> Generated = new Dictionary<string, JObject>();   // xml base64 -> cfdi
        static readonly Dictionary<string, string> Signed = new Dictionary<string, string>();        // signature -> message
        static readonly Dictionary<string, byte[]> Files = new Dictionary<string, byte[]>();
        static int nextInvoice = 1;
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        public static bool Handle(Call call)
        {
            if (!call.Path.StartsWith("/listo/")) return false;
            lock (Generated)
            {
                if (call.Path.StartsWith("/listo/files/") && Files.TryGetValue(call.Path.Substring(13), out var file))
                { call.Reply(200, file, call.Path.EndsWith(".pdf") ? "application/pdf" : "application/xml"); return true; }
                if (call.Header("Authorization") != "Token " + Token) { call.Json(401, new { detail = "Invalid token." }); return true; }
                switch (call.Path)
                {
                    case "/listo/api/invoicing/generate_xml": return GenerateXml(call);
                    case "/listo/api/vault/generate_sign_using_private_key": return Sign(call);
                    case "/listo/api/invoicing/certify": return Certify(call);
                }
                call.Json(404, new { detail = "Not found." });
                return true;
            }
        }

        static double D(JToken t) => double.Parse(t?.ToString() ?? "0", Inv);
        static string M(double v) => v.ToString("0.00", Inv);
        static bool Rfc(string s) => Regex.IsMatch(s ?? "", "^[A-ZÑ&]{3,4}[0-9]{6}[A-Z0-9]{3}$");

        static bool GenerateXml(Call call)
        {
            var cfdi = (JArray.Parse(call.Body).FirstOrDefault() as JObject) ?? new JObject();
            var errors = new List<string>();
            if (string.IsNullOrEmpty((string)cfdi["series"]) || string.IsNullOrEmpty((string)cfdi["folio"])) errors.Add("series y folio son requeridos");
            if ((string)cfdi["issuer"]?["id"] != RfcId || !Rfc((string)cfdi["issuer"]?["rfc"])) errors.Add("emisor inválido");
            if (!Rfc((string)cfdi["receiver"]?["rfc"])) errors.Add("RFC del receptor inválido");
            var items = cfdi["items"] as JArray ?? new JArray();
            if (items.Count == 0) errors.Add("sin conceptos");
            if (items.Any(i => D(i["quantity"]) <= 0 || D(i["unitary_amount"]) <= 0)) errors.Add("cantidad e importe deben ser mayores a 0");
            if (errors.Count > 0) { call.Json(400, new { errors }); return true; }

            double subtotal = items.Sum(i => Math.Round(D(i["quantity"]) * D(i["unitary_amount"]), 2));
            double iva = items.Sum(i => (i["taxes"]?["pass_through"] as JArray ?? new JArray()).Sum(p => D(p["amount"])));
            var total = subtotal + iva;
            var fecha = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");
            string version = (string)cfdi["version"] ?? "4.0", serie = (string)cfdi["series"], folio = (string)cfdi["folio"];
            var conceptos = string.Concat(items.Select(i => $"<cfdi:Concepto ClaveProdServ=\"{i["product_code"]}\" NoIdentificacion=\"{i["id"]}\" Cantidad=\"{i["quantity"]}\" ClaveUnidad=\"{i["units_code"]}\" Descripcion=\"{System.Security.SecurityElement.Escape((string)i["description"])}\" ValorUnitario=\"{M(D(i["unitary_amount"]))}\" Importe=\"{M(D(i["quantity"]) * D(i["unitary_amount"]))}\"/>"));
            var xml = $"<?xml version=\"1.0\" encoding=\"UTF-8\"?><cfdi:Comprobante xmlns:cfdi=\"http://www.sat.gob.mx/cfd/4\" Version=\"{version}\" Serie=\"{serie}\" Folio=\"{folio}\" Fecha=\"{fecha}\" " +
                      $"FormaPago=\"{cfdi["payment_method"]}\" MetodoPago=\"{cfdi["payment_form"]}\" NoCertificado=\"00000000000000000000\" SubTotal=\"{M(subtotal)}\" Moneda=\"{cfdi["currency"]}\" Total=\"{M(total)}\" TipoDeComprobante=\"I\" LugarExpedicion=\"{cfdi["issued_at"]}\">" +
                      $"<cfdi:Emisor Rfc=\"{cfdi["issuer"]["rfc"]}\" Nombre=\"{cfdi["issuer"]["rfc_name"]}\" RegimenFiscal=\"{cfdi["issuer"]["tax_regime"]}\"/>" +
                      $"<cfdi:Receptor Rfc=\"{cfdi["receiver"]["rfc"]}\" Nombre=\"{cfdi["receiver"]["rfc_name"]}\" UsoCFDI=\"{cfdi["receiver"]["intended_use"]}\"/>" +
                      $"<cfdi:Conceptos>{conceptos}</cfdi:Conceptos><cfdi:Impuestos TotalImpuestosTrasladados=\"{M(iva)}\"/></cfdi:Comprobante>";
            var b64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(xml));
            cfdi["_subtotal"] = subtotal; cfdi["_total"] = total; cfdi["_xml"] = xml;
            Generated[b64] = cfdi;
            var original = $"||{version}|{serie}|{folio}|{fecha}|00000000000000000000|{M(subtotal)}|{cfdi["currency"]}|{M(total)}|I|{cfdi["issued_at"]}|{cfdi["issuer"]["rfc"]}|{cfdi["receiver"]["rfc"]}||";
            call.Reply(200, "{\"xml\": \"" + b64 + "\", \"original_string\": \"" + original + "\"}");
            return true;
        }

        static bool Sign(Call call)
        {
            var req = JObject.Parse(call.Body);
            if ((string)req["rfc_id"] != RfcId || (string)req["private_key_id"] != VaultKeyId) { call.Json(404, new { detail = "Private key not found." }); return true; }
            var message = (string)req["message"] ?? "";
            // The seal is an HMAC-SHA256 over a fixed secret, so it verifies only against this
            // stub; a CFDI seal made with a real certificate's private key is an RSA signature
            // over SHA-256.
            var signature = Convert.ToBase64String(new HMACSHA256(VaultSecret).ComputeHash(Encoding.UTF8.GetBytes(message)));
            Signed[signature] = message;
            call.Json(200, new { signature });
            return true;
        }

        static bool Certify(Call call)
        {
            var req = JObject.Parse(call.Body);
            var xml = ((string)req["xml"] ?? "").Trim().Trim('"');
            string certNum = (string)req["certificate_num"] ?? "", signature = (string)req["signature"] ?? "";
            string error = null;
            if (!Generated.TryGetValue(xml, out var cfdi)) error = "El XML no fue generado por esta cuenta";
            else if (!Signed.TryGetValue(signature, out var message) || !message.Contains(xml)) error = "El sello no corresponde al XML";
            else if (!Regex.IsMatch(certNum, "^[0-9]{20}$") || !message.Contains(certNum)) error = "El número de certificado no corresponde al sello";
            else if (string.IsNullOrEmpty((string)req["certificate"])) error = "Falta el certificado";
            if (error != null) { call.Json(422, new { status = "error", error_description = error }); return true; }

            Generated.Remove(xml);
            var uuid = Guid.NewGuid().ToString().ToUpper();
            var stamped = ((string)cfdi["_xml"]).Replace("NoCertificado=\"00000000000000000000\"", $"NoCertificado=\"{certNum}\" Sello=\"{signature}\"")
                .Replace("</cfdi:Comprobante>", $"<cfdi:Complemento><tfd:TimbreFiscalDigital xmlns:tfd=\"http://www.sat.gob.mx/TimbreFiscalDigital\" UUID=\"{uuid}\" FechaTimbrado=\"{DateTime.Now:yyyy-MM-ddTHH:mm:ss}\"/></cfdi:Complemento></cfdi:Comprobante>");
            Files[uuid + ".xml"] = Encoding.UTF8.GetBytes(stamped);
            Files[uuid + ".pdf"] = Pdf(cfdi, uuid);
            var baseUrl = call.Context.Request.Url.GetLeftPart(UriPartial.Authority) + "/listo/files/";
            call.Json(200, new
            {
                status = "success",
                invoice = new
                {
                    id = (nextInvoice++).ToString(), client_name = (string)cfdi["receiver"]["rfc_name"], currency = (string)cfdi["currency"], total = Math.Round((double)cfdi["_total"], 2),
                    pdf = new { url = baseUrl + uuid + ".pdf", filename = uuid + ".pdf" }, xml = new { url = baseUrl + uuid + ".xml", filename = uuid + ".xml" },
                    invoice_id = uuid, cfdi_payment_receipt_id = (string)null, withholding_id = (string)null
                }
            });
            return true;
        }

        static byte[] Pdf(JObject cfdi, string uuid)
        {
            var ms = new MemoryStream();
            var doc = new iTextSharp.text.Document();
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ms);
            doc.Open();
            doc.Add(new iTextSharp.text.Paragraph($"CFDI {cfdi["series"]}-{cfdi["folio"]}  UUID {uuid}"));
            doc.Add(new iTextSharp.text.Paragraph($"Emisor: {cfdi["issuer"]["rfc_name"]} ({cfdi["issuer"]["rfc"]})   Receptor: {cfdi["receiver"]["rfc_name"]} ({cfdi["receiver"]["rfc"]})"));
            foreach (var i in cfdi["items"]) doc.Add(new iTextSharp.text.Paragraph($"{i["quantity"]} x {i["description"]}  {M(D(i["unitary_amount"]))}"));
            doc.Add(new iTextSharp.text.Paragraph($"Subtotal {M((double)cfdi["_subtotal"])}   Total {M((double)cfdi["_total"])} {cfdi["currency"]}"));
            doc.Close();
            return ms.ToArray();
        }
    }
}
