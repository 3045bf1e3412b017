/*
 * Declares the JSON shapes of a Siigo invoice. clsFact_SIIGO's nested classes are serialized into
 * the request body with Root_request at the top, and clsRes_Siigo_Fact's classes receive the reply
 * or its error list. Property names are the JSON keys as written, so renaming a property changes
 * what is sent or read. Only classes marked with JsonObject drop null members, and int or double
 * members are always written, as 0 when unset.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>Siigo invoice request (POST /v1/invoices): property names are Siigo's JSON keys; null members are left out.</summary>
    public class clsFact_SIIGO
    {
        /// <summary>
        /// Because of Ignore, an unset stamp, mail, globaldiscounts or additional_fields is left
        /// out of the JSON rather than sent as null.
        /// </summary>
        [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
        public class Root_request
        {
            public Document document { get; set; }
            public string date { get; set; }
            public Customer_request customer { get; set; }
            /// <summary>
            /// An int, so it is written even when unset, as 0.
            /// </summary>
            public int seller { get; set; }
            public Stamp_request stamp { get; set; }
            public Mail_request mail { get; set; }
            public List<Item_request> items { get; set; }
            public List<Payment_request> payments { get; set; }
            public List<Globaldiscount> globaldiscounts { get; set; }
            public AdditionalFields_res additional_fields { get; set; }
        }

        /// <summary>
        /// Its only member is an int, which is always written.
        /// </summary>
        public class Document { public int id { get; set; } }

        [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
        public class Customer_request
        {
            public string person_type { get; set; }
            /// <summary>Siigo identification type code: 13 cédula, 31 NIT, ...</summary>
            public string id_type { get; set; }
            public string identification { get; set; }
            /// <summary>
            /// Written as 0 when not set, even though this class drops null members.
            /// </summary>
            public int branch_office { get; set; }
            /// <summary>
            /// Serialized as a JSON array of strings.
            /// </summary>
            public List<string> name { get; set; }
            public Address_request address { get; set; }
            public List<Phone_request> phones { get; set; }
            public List<Contact_request> contacts { get; set; }
        }

        /// <summary>
        /// This class has no null-ignoring attribute, so a null address or city is written as an
        /// explicit null.
        /// </summary>
        public class Address_request
        {
            public string address { get; set; }
            public City_Request city { get; set; }
        }

        /// <summary>
        /// Also without the attribute, so any code or name left null is sent as null.
        /// </summary>
        public class City_Request
        {
            public string country_code { get; set; }
            public string country_name { get; set; }
            public string state_code { get; set; }
            public string city_code { get; set; }
            public string city_name { get; set; }
        }

        public class Phone_request { public string number { get; set; } }

        [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
        public class Contact_request
        {
            public string first_name { get; set; }
            public string last_name { get; set; }
            public string email { get; set; }
            public Phone_request phone { get; set; }
        }

        public class Stamp_request { public bool send { get; set; } }
        public class Mail_request { public bool send { get; set; } }

        [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
        public class Item_request
        {
            public string code { get; set; }
            public string description { get; set; }
            /// <summary>
            /// quantity, price and discount are value types, so each is always written, as 0 when
            /// unset.
            /// </summary>
            public int quantity { get; set; }
            public double price { get; set; }
            public double discount { get; set; }
            public List<Taxis_request> taxes { get; set; }
        }

        /// <summary>A tax of the item; without amount Siigo computes it from the tax's rate.</summary>
        [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
        public class Taxis_request
        {
            public int id { get; set; }
            /// <summary>
            /// Nullable so that, under this class's Ignore setting, an amount left null is omitted
            /// entirely instead of being written as 0.
            /// </summary>
            public double? amount { get; set; }
        }

        /// <summary>
        /// No attribute here, so a null due_date is serialized as null.
        /// </summary>
        public class Payment_request
        {
            public int id { get; set; }
            public double value { get; set; }
            public string due_date { get; set; }
        }

        public class Globaldiscount
        {
            public int id { get; set; }
            public double percentage { get; set; }
            public double value { get; set; }
        }

        [JsonObject(ItemNullValueHandling = NullValueHandling.Ignore)]
        public class AdditionalFields_res { public PurchaseOrder purchase_order { get; set; } }

        public class PurchaseOrder
        {
            public string prefix { get; set; }
            public string number { get; set; }
        }

        /// <summary>An invoice request with the program's own order numbers, which are not sent.</summary>
        public class FacturaConDatosInternos
        {
            public Root_request Factura { get; set; }
            public string SaleOrderId { get; set; }
            public string MeliOrderOid { get; set; }
        }
    }

    /// <summary>Siigo's reply to an invoice (and its error body).</summary>
    public class clsRes_Siigo_Fact
    {
        /// <summary>
        /// On deserialization, keys missing from the reply leave members at null or 0, and reply
        /// keys without a matching property are skipped.
        /// </summary>
        public class Root_Resp
        {
            public string id { get; set; }
            public Document_res document { get; set; }
            public string prefix { get; set; }
            /// <summary>
            /// An int, so a reply number that is a non-numeric string or too large for int makes
            /// deserialization throw.
            /// </summary>
            public int number { get; set; }
            public string name { get; set; }
            public string date { get; set; }
            public Customer_res customer { get; set; }
            public int seller { get; set; }
            public double total { get; set; }
            public double balance { get; set; }
            /// <summary>
            /// Bound to the reply key "invoce" as spelled; any other spelling leaves it null.
            /// </summary>
            public Invoce_res invoce { get; set; }
            public List<Item_res> items { get; set; }
            public List<Payment_res> payments { get; set; }
            public Stamp_res stamp { get; set; }
            public string public_url { get; set; }
        }

        public class Document_res { public int id { get; set; } }

        public class Customer_res
        {
            public string id { get; set; }
            public string identification { get; set; }
            public int branch_office { get; set; }
        }

        public class Invoce_res
        {
            public string cufe { get; set; }
            public int number { get; set; }
        }

        public class Item_res
        {
            public string id { get; set; }
            public string code { get; set; }
            public string description { get; set; }
            /// <summary>
            /// A double here while the request's quantity is an int, so fractional quantities in a
            /// reply are kept.
            /// </summary>
            public double quantity { get; set; }
            public double price { get; set; }
            public List<Tax_res> taxes { get; set; }
            public double total { get; set; }
        }

        public class Tax_res
        {
            public int id { get; set; }
            public string name { get; set; }
            public double percentage { get; set; }
            public double value { get; set; }
        }

        public class Payment_res
        {
            public int id { get; set; }
            public string name { get; set; }
            public double value { get; set; }
            public string due_date { get; set; }
        }

        public class Stamp_res
        {
            public string status { get; set; }
            public string cufe { get; set; }
        }

        /// <summary>
        /// Newtonsoft falls back to a case-insensitive match, so lowercase keys such as "errors" or
        /// "code" also fill these members.
        /// </summary>
        public class ErrorResponse { public List<ErrorDetail> Errors { get; set; } }

        public class ErrorDetail
        {
            public string Code { get; set; }
            public string Message { get; set; }
            /// <summary>
            /// Stays null when the error has no params key.
            /// </summary>
            public List<string> Params { get; set; }
        }
    }
}
