// Stand-in for Pegaso's catalogue SOAP service (POST /pegaso/ws, operation PRODUCTOS): registers or updates the product in
// its catalogue (kept in memory) and answers <Estatus codigo="0">EXITO ...</Estatus>, or codigo="1" with the reason when a
// field is missing or invalid (SKU, name, 8-digit category, unit key).
using System.Collections.Generic;
using System.Linq;
using System.Security;
using System.Xml.Linq;

namespace StandIn
{
    public static class Pegaso
    {
        static readonly Dictionary<string, Dictionary<string, string>> Catalogue = new Dictionary<string, Dictionary<string, string>>();

        public static bool Handle(Call call)
        {
            if (!call.Path.StartsWith("/pegaso/")) return false;
            Dictionary<string, string> f;
            try
            {
                var op = XDocument.Parse(call.Body).Descendants().First(e => e.Name.LocalName == "PRODUCTOS");
                f = op.Elements().ToDictionary(e => e.Name.LocalName, e => e.Value.Trim());
            }
            catch { return Reply(call, 500, "1", "ERROR: solicitud SOAP invalida"); }
            string V(string k) => f.TryGetValue(k, out var v) ? v : "";
            string error = V("sku") == "" ? "falta el SKU" : V("nombre") == "" ? "falta el nombre" :
                V("categoria").Length != 8 || !V("categoria").All(char.IsDigit) ? "la categoria debe tener 8 digitos" : V("claveUnidad") == "" ? "falta la clave de unidad" : null;
            if (error != null) return Reply(call, 500, "1", "ERROR: " + error);
            bool existed;
            lock (Catalogue) { existed = Catalogue.ContainsKey(V("sku")); Catalogue[V("sku")] = f; }
            return Reply(call, 200, "0", "EXITO: producto " + V("id") + " " + (existed ? "actualizado" : "registrado"));
        }

        static bool Reply(Call call, int status, string code, string text)
        {
            var estatus = "<Estatus codigo=\"" + code + "\">" + SecurityElement.Escape(text) + "</Estatus>";
            var body = status == 200
                ? "<ns1:PRODUCTOSResponse xmlns:ns1=\"urn:SERVERParametros\"><return>" + estatus + "</return></ns1:PRODUCTOSResponse>"
                : "<soapenv:Fault><faultcode>soapenv:Server</faultcode><faultstring>" + SecurityElement.Escape(estatus) + "</faultstring><detail>" + estatus + "</detail></soapenv:Fault>";
            call.Reply(status, "<?xml version=\"1.0\" encoding=\"utf-8\"?><soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\"><soapenv:Body>" + body + "</soapenv:Body></soapenv:Envelope>", "text/xml; charset=utf-8");
            return true;
        }
    }
}
