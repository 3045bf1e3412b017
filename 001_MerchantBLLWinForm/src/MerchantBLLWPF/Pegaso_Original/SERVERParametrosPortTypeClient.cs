using System;
using System.Security;
using System.Xml.Linq;
using MerchantBLLWPF.Modelos;

namespace MerchantBLLWPF.Pegaso_Original
{
    /// <summary>
    /// Client of Pegaso's catalogue web service (SOAP, endpoint ENDPOINT_PEGASO in m_configuration). PRODUCTOS registers or
    /// updates a product; the service answers with an &lt;Estatus&gt; element: "EXITO..." is returned, any other status is
    /// thrown with the service's text (the caller reads the status after "&lt;Estatus ").
    /// </summary>
    public class SERVERParametrosPortTypeClient
    {
        public string PRODUCTOS(int id, string nombre, string categoria, string unidad, string sku, string claveUnidad, string empresa, string descripcion, string codigo)
        {
            string P(string name, object v) => "<" + name + ">" + SecurityElement.Escape(Convert.ToString(v)) + "</" + name + ">";
            var body = "<?xml version=\"1.0\" encoding=\"utf-8\"?><soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ser=\"urn:SERVERParametros\">" +
                "<soapenv:Body><ser:PRODUCTOS>" + P("id", id) + P("nombre", nombre) + P("categoria", categoria) + P("unidad", unidad) + P("sku", sku) +
                P("claveUnidad", claveUnidad) + P("empresa", empresa) + P("descripcion", descripcion) + P("codigo", codigo) + "</ser:PRODUCTOS></soapenv:Body></soapenv:Envelope>";
            var r = WebServiceHttp.Send("POST", WebServiceHttp.Setting("ENDPOINT_PEGASO"), new System.Collections.Generic.Dictionary<string, string>
                { { "Content-Type", "text/xml; charset=utf-8" }, { "SOAPAction", "urn:SERVERParametros#PRODUCTOS" } }, body);
            var text = WebServiceHttp.Text(r.Body);
            XElement estatus = null;
            try { foreach (var e in XDocument.Parse(text).Descendants()) if (e.Name.LocalName == "Estatus") estatus = e; } catch { }
            if (estatus == null) throw new Exception("Pegaso respondio " + r.Status + ": " + text);
            if (r.Status == 200 && estatus.Value.StartsWith("EXITO", StringComparison.OrdinalIgnoreCase)) return estatus.Value;
            throw new Exception("<Estatus codigo=\"" + (string)estatus.Attribute("codigo") + "\">" + estatus.Value);
        }
    }
}
