using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// What the marketplace clients share: base URL ENDPOINT_{name}_API and key {name}_API_KEY from m_configuration,
    /// an authenticated call, the reply read as JSON (a marketplace error reply is thrown with its text) and the label PDF.
    /// </summary>
    public abstract class MkpCliente
    {
        private readonly string _name, _title;
        protected string Api, Key, Token;
        protected MkpCliente(string name, string title) { _name = name; _title = title; }

        protected virtual Dictionary<string, string> Headers() => new Dictionary<string, string> { { "X-Api-Key", Key } };

        protected (int Status, byte[] Body) Call(string method, string path, string body = null)
        {
            if (Api == null) { Api = WebServiceHttp.Setting("ENDPOINT_" + _name + "_API"); Key = WebServiceHttp.Setting(_name + "_API_KEY"); }
            return WebServiceHttp.Send(method, Api + path, Headers(), body);
        }

        /// <summary>The JSON reply; Nothing for an order the marketplace does not know (404); other errors are thrown.</summary>
        protected JToken Json(string method, string path, string body = null)
        {
            var r = Call(method, path, body);
            if (r.Status == 404 && method == "GET") return null;
            if (r.Status != 200) throw WebServiceHttp.Error(_title, r.Status, r.Body);
            return JToken.Parse(WebServiceHttp.Text(r.Body));
        }

        /// <summary>The order's label PDF as base64, "0" when the marketplace gives none (its answer goes to pcg_request).</summary>
        public string GetLabelPDF(string reference_order_number, object sale_order_id, string query = "")
        {
            var r = Call("GET", "orders/" + Uri.EscapeDataString(reference_order_number) + "/label" + query);
            if (r.Status == 200 && r.Body.Length > 4 && r.Body[0] == '%') return Convert.ToBase64String(r.Body);
            WebServiceHttp.Log(sale_order_id, "GET label " + reference_order_number, WebServiceHttp.Text(r.Body), _name + "_LABEL");
            return "0";
        }

        protected static T Need<T>(T order, string reference) where T : class =>
            order ?? throw new Exception("El marketplace no tiene la orden " + reference);
    }

    /// <summary>A Linio order, or one package of it.</summary>
    public class clsPedidoLinio
    {
        public string OrderNumber { get; set; }
        public string PackageId { get; set; }
        public string Status { get; set; }
        public string TrackingCode { get; set; }
        public string ShipmentProvider { get; set; }
    }

    /// <summary>A Linio order split in packages: its reply holds Order as a list.</summary>
    public class ClsPedidoLinioArray
    {
        public List<clsPedidoLinio> Order { get; set; } = new List<clsPedidoLinio>();
    }

    /// <summary>Linio Seller Center (customer 23): GET orders/{ref}?shipping_id=; Order is one object, or a list when the order went in packages.</summary>
    public class mdlLinio : MkpCliente
    {
        public mdlLinio() : base("LINIO", "Linio") { }

        protected JToken Order(string reference, string shipping) =>
            Json("GET", "orders/" + Uri.EscapeDataString(reference) + "?shipping_id=" + Uri.EscapeDataString(shipping ?? ""))?["Order"];

        /// <summary>Nothing when the order is unknown or came in packages (then mdlLinio2 reads it).</summary>
        public clsPedidoLinio GetOrder(string reference_order_number, string shipping_id_number) =>
            (Order(reference_order_number, shipping_id_number) as JObject)?.ToObject<clsPedidoLinio>();

        public void ActualizaEstatus(clsPedidoLinio PedidosLinio, string reference_order_number) =>
            WebServiceHttp.UpdateOrder(reference_order_number, Need(PedidosLinio, reference_order_number).Status, null, PedidosLinio.TrackingCode, PedidosLinio.ShipmentProvider, PedidosLinio.PackageId);
    }

    /// <summary>Linio orders that came in packages: the package with the order's shipping id (or the first) gives the status.</summary>
    public class mdlLinio2 : mdlLinio
    {
        private string _shipping;

        public new ClsPedidoLinioArray GetOrder(string reference_order_number, string shipping_id_number)
        {
            _shipping = shipping_id_number;
            var order = Order(reference_order_number, shipping_id_number);
            if (order == null) return null;
            return new ClsPedidoLinioArray { Order = order is JArray a ? a.ToObject<List<clsPedidoLinio>>() : new List<clsPedidoLinio> { order.ToObject<clsPedidoLinio>() } };
        }

        public void ActualizaEstatus(ClsPedidoLinioArray PedidosLinio2, string reference_order_number)
        {
            var packages = Need(PedidosLinio2, reference_order_number).Order;
            var p = packages.FirstOrDefault(x => x.PackageId == _shipping) ?? Need(packages.FirstOrDefault(), reference_order_number);
            WebServiceHttp.UpdateOrder(reference_order_number, p.Status, null, p.TrackingCode, p.ShipmentProvider, null);
        }
    }

    public class clsPedidoClaro
    {
        public string pedido { get; set; }
        public string estatus { get; set; }
        public string guia { get; set; }
        public string paqueteria { get; set; }
    }

    /// <summary>Claro Shop (customers 80/103): GET orders/{ref} with its API key.</summary>
    public class mdlClaro : MkpCliente
    {
        public mdlClaro() : base("CLARO", "Claro Shop") { }
        public clsPedidoClaro GetOrder(string reference_order_number) => Json("GET", "orders/" + Uri.EscapeDataString(reference_order_number))?.ToObject<clsPedidoClaro>();
        public void ActualizaEstatus(clsPedidoClaro PedidosClaro, string reference_order_number) =>
            WebServiceHttp.UpdateOrder(reference_order_number, Need(PedidosClaro, reference_order_number).estatus, null, PedidosClaro.guia, PedidosClaro.paqueteria, null);
    }

    public class clsPedidoWalmart
    {
        public string purchaseOrderId { get; set; }
        public string status { get; set; }
        public string trackingNumber { get; set; }
        public string carrier { get; set; }
    }

    /// <summary>Walmart Marketplace (customer 81): a token from POST token for the API key, then orders/{ref}.</summary>
    public class mdlWalmart : MkpCliente
    {
        public mdlWalmart() : base("WALMART", "Walmart") { }
        protected override Dictionary<string, string> Headers() => Token == null ? base.Headers() : new Dictionary<string, string> { { "Authorization", "Bearer " + Token } };
        public void Login() => Token = (string)Json("POST", "token", JsonConvert.SerializeObject(new { grant_type = "client_credentials", api_key = Key ?? WebServiceHttp.Setting("WALMART_API_KEY") }))["access_token"];
        public clsPedidoWalmart GetOrder(string reference_order_number) => Json("GET", "orders/" + Uri.EscapeDataString(reference_order_number))?.ToObject<clsPedidoWalmart>();
        public void ActualizaEstatus(clsPedidoWalmart PedidosWalMart, string reference_order_number) =>
            WebServiceHttp.UpdateOrder(reference_order_number, Need(PedidosWalMart, reference_order_number).status, null, PedidosWalMart.trackingNumber, PedidosWalMart.carrier, null);
    }

    public class clsPedidoElektra
    {
        public string order_id { get; set; }
        public string status { get; set; }
        public string tracking_number { get; set; }
        public string carrier { get; set; }
    }

    /// <summary>Elektra marketplace (customer 96): POST login for a session token, then orders/{ref}; the order names its own reference.</summary>
    public class mdlElektra : MkpCliente
    {
        public mdlElektra() : base("ELEKTRA", "Elektra") { }
        protected override Dictionary<string, string> Headers() => Token == null ? base.Headers() : new Dictionary<string, string> { { "token", Token } };
        public string Login() => Token = (string)Json("POST", "login", JsonConvert.SerializeObject(new { api_key = Key ?? WebServiceHttp.Setting("ELEKTRA_API_KEY") }))["token"];
        public clsPedidoElektra GetOrder(string reference_order_number) => Json("GET", "orders/" + Uri.EscapeDataString(reference_order_number))?.ToObject<clsPedidoElektra>();
        public void ActualizaEstatus(clsPedidoElektra PedidosElektra) =>
            WebServiceHttp.UpdateOrder(Need(PedidosElektra, "").order_id, PedidosElektra.status, null, PedidosElektra.tracking_number, PedidosElektra.carrier, null);
    }

    /// <summary>Liverpool (customers 100/102): the screens only create it; no call is made.</summary>
    public class mdlLiverpool { }
}
