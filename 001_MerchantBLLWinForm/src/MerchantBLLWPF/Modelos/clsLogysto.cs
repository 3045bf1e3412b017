/*
 * Holds the shapes of an order request, its reply, and a warehouse's answer to a delivery order.
 * None of the properties has a JsonProperty attribute, so the JSON serializer uses each property
 * name exactly as written as its key. An order lists addresses, and each address lists products.
 */
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>Logysto order request: the addresses (one a request) with their products.</summary>
    public class ClsRequestOvLogysto
    {
        public List<AddressLogysto> addresses { get; set; }
    }

    public class AddressLogysto
    {
        public string orden_numero { get; set; }
        public string operation_type { get; set; }
        public string codigo_centro_acopio { get; set; }
        public string city_code { get; set; }
        public string direccion { get; set; }
        public string details { get; set; }
        public string contacto { get; set; }
        public string telefono { get; set; }
        public string email { get; set; }
        /// <summary>
        /// An int, so it is sent as a JSON number.
        /// </summary>
        public int how_much_raise { get; set; }
        public bool pickup_transporter { get; set; }
        public string pickup_transporter_label_url { get; set; }
        public List<ProductLogysto> products { get; set; }
    }

    public class ProductLogysto
    {
        /// <summary>
        /// Typed as object, so a SKU or quantity is serialized as it was given, either a string or
        /// a number.
        /// </summary>
        public object sku { get; set; }
        public object cantidad { get; set; }
    }

    /// <summary>Logysto's answer: how many orders it created.</summary>
    public class ClsResponseOvLogysto
    {
        /// <summary>
        /// Read from the reply's CountCreate field; it stays 0 if that field is absent.
        /// </summary>
        public int CountCreate { get; set; }
    }

    /// <summary>The drop-shipping warehouse's answer to a delivery order.</summary>
    public class clsRespuestaMikels
    {
        /// <summary>
        /// Null when the answer has no TransactionCode field.
        /// </summary>
        public string TransactionCode { get; set; }
    }
}
