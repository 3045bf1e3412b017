/*
 * Quotes parcels, creates labels and sends Carta Porte through JSON endpoints whose URLs come from
 * m_configuration. It returns its results in the wsFedexRate and wsFedexShip reply types. Each
 * public method builds an anonymous object from DataRow columns read with V, posts it with Post
 * and checks the reply's "error" field, where "0" means success. Tipo is the only instance state
 * and is sent as service_type by both the quote and the label. A refusal comes back as an ERROR
 * severity, while a missing setting, a failed connection or an unparsable reply throws from Cotiza
 * and CreaGuia.
 */
using System;
using System.Data;
using System.Globalization;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using MerchantBLLWPF.wsFedexRate;
using MerchantBLLWPF.wsFedexShip;
using RateSeverity = MerchantBLLWPF.wsFedexRate.NotificationSeverityType;
using ShipSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// FedEx client of the shipping screen: quotes a parcel (ENDPOINT_FEDEX_RATE), creates its label
    /// (ENDPOINT_FEDEXURLLABEL) and sends the Carta Porte of the goods (ENDPOINT_FEDEX_CARTAPORTE).
    /// Rows: origin = warehouse row, destination = sale order row, product = product row.
    /// </summary>
    public class clsFedex
    {
        /// <summary>FedEx service type quoted and shipped with.</summary>
        public string Tipo { get; set; } = "FEDEX_EXPRESS_SAVER";

        /// <summary>
        /// Returns "" for a null row, an absent column or a DB null. Otherwise it returns
        /// invariant, trimmed text, so a decimal 1.5 becomes "1.5" whatever the machine's culture.
        /// </summary>
        static string V(DataRow r, string col) =>
            r != null && r.Table.Columns.Contains(col) && !r.IsNull(col) ? Convert.ToString(r[col], CultureInfo.InvariantCulture).Trim() : "";

        /// <summary>
        /// The HTTP status only matters when the reply is not JSON; a JSON error body is judged by
        /// its "error" field like any other reply.
        /// </summary>
        static JObject Post(string setting, object body)
        {
            var (status, reply) = WebServiceHttp.Send("POST", WebServiceHttp.Setting(setting), null, JsonConvert.SerializeObject(body));
            try { return JObject.Parse(WebServiceHttp.Text(reply)); }
            catch (JsonException) { throw WebServiceHttp.Error("FedEx", status, reply); }
        }

        /// <summary>
        /// Measures are sent as text, and any that the product row lacks are sent as "".
        /// </summary>
        static object Package(DataRow product) =>
            new { weight = V(product, "weight"), length = V(product, "length"), width = V(product, "width"), height = V(product, "height") };

        /// <summary>
        /// true reads the warehouse row's columns; false reads the sale order's shipping_* columns
        /// and always leaves company blank.
        /// </summary>
        static object Address(DataRow r, bool warehouse) => warehouse
            ? new { name = V(r, "contact_name"), company = V(r, "company"), phone = V(r, "contact_phone"), street = V(r, "address_1"), number = V(r, "address_2"),
                    city = V(r, "city"), state = V(r, "state"), postalcode = V(r, "zipcode") }
            : new { name = V(r, "shipping_recipient"), company = "", phone = V(r, "shipping_phone"), street = V(r, "shipping_address1"), number = V(r, "shipping_address2"),
                    city = V(r, "shipping_city"), state = V(r, "shipping_state"), postalcode = V(r, "shipping_zipcode") };

        /// <summary>
        /// Prefers msg.Notifications.Message, then msg itself, then the whole reply as compact
        /// JSON.
        /// </summary>
        static string Message(JObject j) => (string)(j.SelectToken("msg.Notifications.Message") ?? j["msg"]) ?? j.ToString(Formatting.None);

        /// <summary>Rate of numguias packages like the product from the origin to the destination postal code.</summary>
        public RateReply Cotiza(DataRow from, DataRow to, DataRow product, object saleOrderId, string purchaseOrderId, int numguias)
        {
            // Quotes a single package; numguias is applied to the price afterwards.
            var j = Post("ENDPOINT_FEDEX_RATE", new
            {
                weight = V(product, "weight"), length = V(product, "length"), width = V(product, "width"), height = V(product, "height"),
                from_postalcode = V(from, "zipcode"), to_postalcode = V(to, "shipping_zipcode"), service_type = Tipo
            });
            // Any value other than the string "0", including a missing field, yields an ERROR
            // reply with no rate details.
            if ((string)j["error"] != "0") return new RateReply { HighestSeverity = RateSeverity.ERROR };
            // Per-package price times numguias, with a floor of 1: an amount of 250.5 with 3
            // guides gives 751.5, and 0 or a negative count still charges one package.
            var amount = (decimal)j["amount"] * Math.Max(numguias, 1);
            return new RateReply
            {
                HighestSeverity = RateSeverity.SUCCESS,
                RateReplyDetails = new[] { new RateReplyDetail { ServiceType = Tipo, RatedShipmentDetails = new[] { new RatedShipmentDetail {
                    // The currency is fixed as MXN here and is not read from the reply.
                    ShipmentRateDetail = new ShipmentRateDetail { TotalNetCharge = new Money { Currency = "MXN", Amount = amount } } } } } }
            };
        }

        /// <summary>Creates the shipment; the reply carries the tracking number and the PDF label, or the error notification.</summary>
        public ProcessShipmentReply CreaGuia(DataRow from, DataRow to, DataRow product, object saleOrderId, string purchaseOrderId)
        {
            // The reference is saleOrderId as text. The neighborhood travels beside the recipient
            // address, not inside it.
            var j = Post("ENDPOINT_FEDEXURLLABEL", new
            {
                service_type = Tipo, reference = Convert.ToString(saleOrderId), shipper = Address(from, true), recipient = Address(to, false),
                neighborhood = V(to, "shipping_neighborhood"), package = Package(product)
            });
            if ((string)j["error"] != "0")
                return new ProcessShipmentReply { HighestSeverity = ShipSeverity.ERROR, Notifications = new[] { new Notification { Severity = ShipSeverity.ERROR, Message = Message(j) } } };
            return new ProcessShipmentReply
            {
                HighestSeverity = ShipSeverity.SUCCESS,
                Notifications = new[] { new Notification { Severity = ShipSeverity.SUCCESS, Message = "OK" } },
                CompletedShipmentDetail = new CompletedShipmentDetail
                {
                    MasterTrackingId = new TrackingId { TrackingNumber = (string)j["tracking_number"] },
                    CompletedPackageDetails = new[] { new CompletedPackageDetail { Label = new ShippingDocument {
                        Parts = new[] { new ShippingDocumentPart { Image = Convert.FromBase64String((string)j["label"] ?? "") } } } } }
                }
            };
        }

        /// <summary>Sends the Carta Porte (goods transported) of a created shipment; False when it is not accepted or can't be sent.</summary>
        public bool CreaCartaPorte(DataRow from, DataRow to, DataRow product, object saleOrderId, string purchaseOrderId, string trackingNumber)
        {
            // Every failure, including a missing setting, a network error or an unreadable reply,
            // becomes false instead of an exception.
            try
            {
                var j = Post("ENDPOINT_FEDEX_CARTAPORTE", new
                {
                    tracking_number = trackingNumber, reference = Convert.ToString(saleOrderId), origin_postalcode = V(from, "zipcode"), destination_postalcode = V(to, "shipping_zipcode"),
                    goods = new[] { new { description = V(product, "product_name"), sku = V(product, "seller_sku"), quantity = V(to, "quantity") == "" ? "1" : V(to, "quantity"),
                                          weight = V(product, "weight"), value = V(to, "total_cost_tax_inc"), package = Package(product) } }
                });
                return (string)j["error"] == "0";
            }
            catch (Exception) { return false; }
        }
    }
}
