/*
 * Builds and sends the JSON calls to the CFDI stamping service and holds the shapes of their
 * requests and replies. Generatesignusingprivatekey asks the service to sign a message with a
 * private key it keeps, and returns the signature. Certify sends the XML, the signed data, the
 * certificate number and the certificate, and returns the stamping result. Both calls go through
 * Post, which sends an authenticated JSON POST and hands back the raw reply text for Newtonsoft to
 * deserialize. The remaining classes describe one invoice for XML generation, and their null
 * properties are left out of the JSON.
 */
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using Newtonsoft.Json;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Listo (Mexican CFDI stamping) calls made through the library: signing the original string with the
    /// private key kept in Listo's vault, and certifying (stamping) the generated XML.
    /// </summary>
    public class clsListo
    {
        /// <summary>
        /// The signing call runs with throwOnError true, so an HTTP error status reaches the caller
        /// as a WebException rather than as a deserialized reply. If the reply has no "signature"
        /// field, Signature comes back null.
        /// </summary>
        public AtributosResponseGenerateSignUsingPrivateKey Generatesignusingprivatekey(string url, string CredentialsToken, string RfcId, string VaultPrivateKeysId, string message)
        {
            var body = new { rfc_id = RfcId, private_key_id = VaultPrivateKeysId, message };
            return JsonConvert.DeserializeObject<AtributosResponseGenerateSignUsingPrivateKey>(Post(url + "vault/generate_sign_using_private_key", CredentialsToken, body, true));
        }

        /// <summary>A refusal comes back as Status "error" with ErrorDescription, not as an exception.</summary>
        public AtributosResponseCertify Certify(string url, string CredentialsToken, string xml, string data, string CertificateNum, string signature, string CertificoBase)
        {
            // Anonymous-type member names become the JSON keys, so xml, data and signature are
            // sent under those exact names. CertificoBase is sent under the key "certificate".
            var body = new { xml, data, certificate_num = CertificateNum, signature, certificate = CertificoBase };
            // throwOnError is false here, so a 4xx or 5xx body is returned as text and
            // deserialized into the same reply type instead of being thrown.
            return JsonConvert.DeserializeObject<AtributosResponseCertify>(Post(url + "invoicing/certify", CredentialsToken, body, false));
        }

        /// <summary>
        /// Returns the body of the reply as a string, and returns the body of an error reply too
        /// when throwOnError is false.
        /// </summary>
        private static string Post(string url, string token, object body, bool throwOnError)
        {
            var request = (HttpWebRequest)WebRequest.Create(url);
            request.Method = "POST";
            request.ContentType = "application/json";
            // The service expects the "Token" scheme here, not "Bearer".
            request.Headers["Authorization"] = "Token " + token;
            // The request is written as bytes, so the count written is the UTF-8 length and not
            // the character count; "é" takes 2 bytes.
            var bytes = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(body));
            // Opening the request stream is outside the try, so a connection failure here always
            // throws, whatever throwOnError is.
            using (var s = request.GetRequestStream()) s.Write(bytes, 0, bytes.Length);
            try
            {
                // GetResponse throws a WebException for non-success statuses, which is how error
                // replies reach the catch below.
                using (var response = request.GetResponse())
                using (var reader = new StreamReader(response.GetResponseStream())) return reader.ReadToEnd();
            }
            catch (WebException ex) when (!throwOnError && ex.Response != null)
            {
                // The filter catches only when the caller allowed errors and a response exists; a
                // timeout or DNS failure carries no Response, so it still throws.
                using (var reader = new StreamReader(ex.Response.GetResponseStream())) return reader.ReadToEnd();
            }
        }
    }

    public class AtributosResponseGenerateSignUsingPrivateKey
    {
        [JsonProperty("signature")] public string Signature { get; set; }
    }

    public class AtributosResponseCertify
    {
        [JsonProperty("status")] public string Status { get; set; }
        [JsonProperty("error_description")] public string ErrorDescription { get; set; }
        [JsonProperty("invoice")] public CertifiedInvoice Invoice { get; set; }

        /// <summary>
        /// Stamped invoice details, whose PDF and XML files are given as links carrying a URL and
        /// file name.
        /// </summary>
        public class CertifiedInvoice
        {
            [JsonProperty("id")] public string Id { get; set; }
            [JsonProperty("client_name")] public string ClientName { get; set; }
            [JsonProperty("currency")] public string Currency { get; set; }
            /// <summary>
            /// A double, so the total is read as a binary floating value rather than the exact
            /// decimal the service sent.
            /// </summary>
            [JsonProperty("total")] public double Total { get; set; }
            [JsonProperty("pdf")] public FileLink Pdf { get; set; }
            [JsonProperty("xml")] public FileLink Xml { get; set; }
            [JsonProperty("invoice_id")] public string InvoiceId { get; set; }
            [JsonProperty("cfdi_payment_receipt_id")] public string CfdiPaymentReceiptId { get; set; }
            [JsonProperty("withholding_id")] public string WithholdingId { get; set; }
        }

        public class FileLink
        {
            [JsonProperty("url")] public string Url { get; set; }
            [JsonProperty("filename")] public string Filename { get; set; }
        }
    }

    /// <summary>One CFDI for Listo's invoicing/generate_xml (sent as a JSON array); empty members are left out.</summary>
    [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
    public class AtributosRequestGenerateXml
    {
        [JsonProperty("series")] public string Series { get; set; }
        [JsonProperty("folio")] public string Folio { get; set; }
        [JsonProperty("issued_on")] public string IssuedOn { get; set; }
        [JsonProperty("issued_at")] public string IssuedAt { get; set; }
        [JsonProperty("payment_form")] public string PaymentForm { get; set; }
        [JsonProperty("payment_method")] public string PaymentMethod { get; set; }
        [JsonProperty("comments")] public string Comments { get; set; }
        [JsonProperty("currency")] public string Currency { get; set; }
        [JsonProperty("exchange_rate")] public string ExchangeRate { get; set; }
        [JsonProperty("version")] public string Version { get; set; }
        [JsonProperty("reimbursement")] public string Reimbursement { get; set; }
        /// <summary>
        /// The property names with underscores are sent under the JSON keys set in their
        /// attributes, so renaming a C# property does not change the JSON key.
        /// </summary>
        [JsonProperty("export_type")] public string Export_type { get; set; }
        [JsonProperty("issuer")] public Issuer Issuer { get; set; }
        [JsonProperty("receiver")] public Receiver Receiver { get; set; }
        /// <summary>
        /// Serialized under "items"; each entry carries its own pass-through taxes in Taxes_1.
        /// </summary>
        [JsonProperty("items")] public List<Items_1> Items_1 { get; set; }
        [JsonProperty("taxes")] public List<Taxes_2> Taxes_2 { get; set; }
        [JsonProperty("related_cfdis_type")] public string RelatedCfdisType { get; set; }
        /// <summary>
        /// Sent with RelatedCfdisType; when either is null, the null handling on this class leaves
        /// it out.
        /// </summary>
        [JsonProperty("related_cfdis")] public List<RelatedCfdis> RelatedCfdis { get; set; }
        [JsonProperty("addendas")] public Addendas Addendas { get; set; }
    }

    [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
    public class Issuer
    {
        [JsonProperty("id")] public string Id { get; set; }
        [JsonProperty("rfc")] public string Rfc { get; set; }
        [JsonProperty("rfc_name")] public string RfcName { get; set; }
        [JsonProperty("tax_regime")] public string TaxRegime { get; set; }
    }

    [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
    public class Receiver
    {
        [JsonProperty("rfc")] public string Rfc { get; set; }
        [JsonProperty("rfc_name")] public string RfcName { get; set; }
        [JsonProperty("intended_use")] public string IntendedUse { get; set; }
        [JsonProperty("tax_regime")] public string TaxRegime { get; set; }
        [JsonProperty("address")] public Address_1 Address { get; set; }
    }

    /// <summary>
    /// Has no null-ignoring attribute, so a null PostalCode is written as "postal_code": null and
    /// not left out.
    /// </summary>
    public class Address_1 { [JsonProperty("postal_code")] public string PostalCode { get; set; } }

    [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
    public class Items_1
    {
        [JsonProperty("id")] public string Id { get; set; }
        [JsonProperty("description")] public string Description { get; set; }
        /// <summary>
        /// Quantities and amounts are strings, so number formatting, including the decimal
        /// separator, is up to whoever fills them in.
        /// </summary>
        [JsonProperty("quantity")] public string Quantity { get; set; }
        [JsonProperty("unitary_amount")] public string UnitaryAmount { get; set; }
        [JsonProperty("product_code")] public string ProductCode { get; set; }
        [JsonProperty("units_code")] public string UnitsCode { get; set; }
        [JsonProperty("units")] public string Units { get; set; }
        [JsonProperty("items_taxation_type")] public string Items_taxation_type { get; set; }
        [JsonProperty("taxes")] public Taxes_1 Taxes_1 { get; set; }
    }

    [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
    public class Taxes_1 { [JsonProperty("pass_through")] public List<PassThrough> PassThrough { get; set; } }

    /// <summary>
    /// Unlike its container, this class does not ignore nulls, so each of the four keys is always
    /// written, with null where unset.
    /// </summary>
    public class PassThrough
    {
        [JsonProperty("base")] public string Base { get; set; }
        [JsonProperty("amount")] public string Amount { get; set; }
        [JsonProperty("rate")] public string Rate { get; set; }
        [JsonProperty("tax")] public string Tax { get; set; }
    }

    /// <summary>Document-level taxes; the callers send none.</summary>
    public class Taxes_2 { }

    [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
    public class RelatedCfdis
    {
        [JsonProperty("relationship_type")] public string Relationship_type { get; set; }
        [JsonProperty("uuids")] public List<string> Uuids { get; set; }
    }

    public class Addendas { }
}
