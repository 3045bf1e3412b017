using System.Collections.Generic;
using System.Globalization;
using Newtonsoft.Json;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>Envíame (Colombia) quotes: POST ENDPOINT_ENVIAME_QUOTE-COLOMBIA with the api-key of the account.</summary>
    public class mdlEnviame
    {
        /// <summary>Prices of every carrier and service for a parcel (cm, kg) from a state code to a DANE code.</summary>
        public clsRespuestaEnviame Cotiza(int length, int width, int height, string state_from, string city_to, double weight, string saleOrder)
        {
            var body = JsonConvert.SerializeObject(new
            {
                from_place = state_from, to_place = city_to, weight = weight.ToString(CultureInfo.InvariantCulture), length, width, height, imported_id = saleOrder
            });
            var (status, reply) = WebServiceHttp.Send("POST", WebServiceHttp.Setting("ENDPOINT_ENVIAME_QUOTE-COLOMBIA"),
                new Dictionary<string, string> { ["api-key"] = WebServiceHttp.Setting("ENPOINT _ENVIAME_APIKEY-COLOMBIA") }, body);
            if (status >= 400) throw WebServiceHttp.Error("Enviame", status, reply);
            return JsonConvert.DeserializeObject<clsRespuestaEnviame>(WebServiceHttp.Text(reply));
        }
    }

    public class clsRespuestaEnviame
    {
        [JsonProperty("data")] public List<Datum> Data { get; set; }
    }

    /// <summary>One carrier of an Envíame quote.</summary>
    public class Datum
    {
        [JsonProperty("carrier")] public string Carrier { get; set; }
        [JsonProperty("name")] public string Name { get; set; }
        [JsonProperty("services")] public List<ServiceEnviame> Services { get; set; }
    }

    public class ServiceEnviame
    {
        [JsonProperty("code")] public string Code { get; set; }
        [JsonProperty("transit_days")] public double TransitDays { get; set; }
        [JsonProperty("price")] public double Price { get; set; }
    }

    /// <summary>iEnvíos quotes: POST ENDPOINT_iENVIOSQUOTE with the parcel; one quote a service.</summary>
    public class mdlIEnvios
    {
        public clsRespuestaIEnvios Cotiza(clsIEnvios cotizarEnvio)
        {
            var (status, reply) = WebServiceHttp.Send("POST", WebServiceHttp.Setting("ENDPOINT_iENVIOSQUOTE"), null, JsonConvert.SerializeObject(cotizarEnvio));
            if (status >= 400) throw WebServiceHttp.Error("iEnvios", status, reply);
            return JsonConvert.DeserializeObject<clsRespuestaIEnvios>(WebServiceHttp.Text(reply));
        }
    }

    /// <summary>iEnvíos quote request: postal codes, the account's key and the products with their measures.</summary>
    public class clsIEnvios
    {
        public string cp_destino { get; set; }
        public string cp_origen { get; set; }
        public string clave { get; set; }
        public List<ProductoIEnvios> productos { get; set; }
    }

    public class ProductoIEnvios
    {
        public string producto { get; set; }
        public string sku { get; set; }
        public List<Medida> medidas { get; set; }
    }

    /// <summary>Measures (cm) and weight (kg) of one piece.</summary>
    public class Medida
    {
        public decimal alto { get; set; }
        public decimal ancho { get; set; }
        public decimal largo { get; set; }
        public decimal peso { get; set; }
        public string pieza { get; set; }
        public int cantidad { get; set; }
    }

    public class clsRespuestaIEnvios
    {
        public List<Cotizacion> cotizacion { get; set; }
    }

    /// <summary>One iEnvíos offer; error is blank when the service can take the parcel.</summary>
    public class Cotizacion
    {
        public string error { get; set; } = "";
        public int folio { get; set; }
        public string servicio { get; set; }
        public string tarifa { get; set; }
    }
}
