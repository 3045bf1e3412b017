/*
 * Holds three sets of nested classes. Cls_NotaCredito is the request body sent to Siigo,
 * CLS_RESPONS_NC reads the full reply, and clsRes_Nota_Credito reads only the reply's id and stamp
 * status. Newtonsoft matches JSON keys to property names without regard to case when reading, so
 * the PascalCase reply classes bind to Siigo's lowercase keys. JsonProperty fixes the exact key
 * for the underscored names.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>Siigo credit-note request (POST /v1/credit-notes): property names are Siigo's JSON keys.</summary>
    public class Cls_NotaCredito
    {
        public class Root_Nota
        {
            public Document_nota document { get; set; }
            /// <summary>
            /// Nullable, so the number can be left null instead of being sent as 0. cost_center
            /// works the same way.
            /// </summary>
            public int? number { get; set; }
            /// <summary>
            /// Dates are plain strings, so the code that fills them chooses the format. This also
            /// applies to due_date.
            /// </summary>
            public string date { get; set; }
            /// <summary>Siigo id of the invoice the note credits.</summary>
            public string invoice { get; set; }
            public int? cost_center { get; set; }
            /// <summary>DIAN reason code (CAT_MOTIVO_NOTACREDITO.ID_TIPO).</summary>
            public string reason { get; set; }
            public string observations { get; set; }
            public Stamp_nota stamp { get; set; }
            public Mail_nota mail { get; set; }
            public List<Item_Nota> items { get; set; }
            public List<Payment_nota> payments { get; set; }
        }

        public class Document_nota { public int id { get; set; } }
        /// <summary>
        /// Each of these flag objects serializes as {"send": true} or {"send": false}.
        /// </summary>
        public class Stamp_nota { public bool send { get; set; } }
        public class Mail_nota { public bool send { get; set; } }

        public class Item_Nota
        {
            public string code { get; set; }
            public string description { get; set; }
            /// <summary>
            /// Quantity is an int here, so only whole units can be credited. The reply's Quantity
            /// is a double.
            /// </summary>
            public int quantity { get; set; }
            public double price { get; set; }
            public double discount { get; set; }
            /// <summary>
            /// Each tax is sent by its Siigo id alone.
            /// </summary>
            public List<Taxis_> taxes { get; set; }
            public object transport { get; set; }
        }

        public class Taxis_ { public int id { get; set; } }

        public class Payment_nota
        {
            public int id { get; set; }
            /// <summary>
            /// Payment values are doubles, so sums of several payments can carry binary rounding.
            /// </summary>
            public double value { get; set; }
            public string due_date { get; set; }
        }
    }

    /// <summary>Siigo's reply to a credit note, as it is saved (SP_SAVE_Notas_credito_SIIGO).</summary>
    public class CLS_RESPONS_NC
    {
        public class NotaCredito
        {
            /// <summary>
            /// Siigo's id for the note, kept as text.
            /// </summary>
            public string Id { get; set; }
            public DocumentNC Document { get; set; }
            public int Number { get; set; }
            public string Name { get; set; }
            public string Date { get; set; }
            /// <summary>
            /// Holds the prefix, number and CUFE of the invoice that was credited, as the reply
            /// describes it.
            /// </summary>
            [JsonProperty("invoice_data")] public InvoiceDataNC Invoice_Data { get; set; }
            public CustomerNC Customer { get; set; }
            public int Seller { get; set; }
            public double Total { get; set; }
            public string Reason { get; set; }
            public List<ItemNC> Items { get; set; }
            public List<PaymentNC> Payments { get; set; }
        }

        public class DocumentNC { public int Id { get; set; } }

        public class InvoiceDataNC
        {
            public string Prefix { get; set; }
            public string Number { get; set; }
            public string Cufe { get; set; }
        }

        public class CustomerNC
        {
            public string Id { get; set; }
            public string Identification { get; set; }
            /// <summary>
            /// The key is fixed to branch_office for both reading and writing.
            /// </summary>
            [JsonProperty("branch_office")] public int Branch_Office { get; set; }
        }

        public class ItemNC
        {
            public string Id { get; set; }
            public string Code { get; set; }
            public string Description { get; set; }
            public double Quantity { get; set; }
            public double Price { get; set; }
            public double Total { get; set; }
        }

        public class PaymentNC
        {
            public int Id { get; set; }
            public string Name { get; set; }
            public double Value { get; set; }
        }
    }

    /// <summary>The part of Siigo's credit-note reply that says whether DIAN stamping was taken.</summary>
    public class clsRes_Nota_Credito
    {
        /// <summary>
        /// Reads only id and stamp, so any other keys in the same reply are ignored.
        /// </summary>
        public class Root_res_nota
        {
            public string id { get; set; }
            public Stamp_res_nota stamp { get; set; }
        }

        /// <summary>
        /// The status is kept as the raw string Siigo returns, and callers compare against that
        /// text.
        /// </summary>
        public class Stamp_res_nota { public string status { get; set; } }
    }
}
