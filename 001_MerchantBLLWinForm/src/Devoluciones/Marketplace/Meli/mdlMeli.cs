/*
 * Looks up a marketplace return from a shipment number and records it in the database by chaining
 * three API calls. GetShipment loads endpoint URLs and the bearer token through Login, fetches the
 * shipment to get its order id, and loads that order's row from SP_InfoPedido_Sync into
 * InfoPedido. GetOrders then fetches the order and calls GetReturn for each mediation id.
 * GetReturn fetches the claim and, when its return shipping id equals the shipment passed to
 * GetShipment, calls SP_Sync_Paquetera. GetOrders and GetReturn read state that GetShipment leaves
 * in the properties, so they work only after it.
 */
using MerchantBLLWinForm.Devoluciones.Marketplace.Meli.Services;
using MerchantBLLWinForm.Devoluciones.Marketplace.Meli.Services.Shipment;
using MerchantBLLWinForm.Devoluciones.Marketplace.Meli.Services.Return;
using MerchantBLLWinForm.Devoluciones.Tools;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace MerchantBLLWinForm.Devoluciones.Marketplace.Meli
{
    /// <summary>
    /// Each GetShipment call overwrites Url, Toke, InfoPedido and _Shipment, and the later calls in
    /// the chain read them.
    /// </summary>
    public class mdlMeli
    {
        
        private clsConexion _cn;
        /// <summary>
        /// Filled by Login: Toke holds the access token in row 0, and Url holds the three endpoint
        /// templates.
        /// </summary>
        public DataTable Toke { get; set; }
        public DataTable Url { get; set; }
        /// <summary>
        /// Order row from SP_InfoPedido_Sync. GetReturn reads sale_order_id, tracking_number,
        /// shipment_provider, product_id and quantity from row 0.
        /// </summary>
        public DataTable InfoPedido { get; set; }
        /// <summary>
        /// Shipment number given to GetShipment. GetReturn compares each claim's return shipping id
        /// against it.
        /// </summary>
        public string _Shipment { get; set; }
        public mdlMeli(clsConexion cn)
        {
            _cn = cn;
        }

        /// <summary>
        /// Leaves _cn null, so Login and every method that queries the database throw
        /// NullReferenceException on an instance built this way.
        /// </summary>
        public mdlMeli() { }

        public void Login()
        {
            // Rows are used by position: 0 for orders, 1 for shipment, 2 for return, the order the
            // query sorts them in. All three must be present.
            Url = _cn.TraeDataTable("SELECT url FROM m_configuration_apis WHERE nombreEndpoint IN ('ENDPOINT_GETORDERS_MELI','ENDPOINT_GETSHIPMENT_MELI','ENDPOINT_GETRETURN_MELI') ORDER BY FIELD(nombreEndpoint,'ENDPOINT_GETORDERS_MELI','ENDPOINT_GETSHIPMENT_MELI','ENDPOINT_GETRETURN_MELI')"
                , new MySqlParameter[] { }, CommandType.Text);
            // The row 0 value becomes the bearer token sent with every request in this class.
            Toke = _cn.TraeDataTable("SELECT value FROM m_configuration WHERE name = 'MCO_ACCESS_TOKEN_COML'" ,new MySqlParameter[] { }, CommandType.Text);
        }
        /// <summary>
        /// Entry point of the chain. Every failure, including the ones thrown inside this try,
        /// reaches the caller as an Exception with the message "No se encontro Guia".
        /// </summary>
        public void GetShipment(string Shipment)
        {
            _Shipment = Shipment;
            try
            {
                Login();
                string url = Url.Rows[1]["url"].ToString();
                string token = Toke.Rows[0]["value"].ToString();
                // The shipment template holds the placeholder #Tracking, which is replaced by the
                // shipment number exactly as given.
                string urlApi = url.Replace("#Tracking", Shipment);
                Dictionary<string, string> Headers = new Dictionary<string, string>
            {
                { "Authorization" , "Bearer "+ token  }
            };
                IRestResponse response = Global_tools.ApiManager(urlApi, Method.GET, Headers);
                if(response.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    // Null JSON values are skipped, which leaves the matching properties at their
                    // defaults.
                    ResponseShipment _shipmentmeli = JsonConvert.DeserializeObject<ResponseShipment>(response.Content, new JsonSerializerSettings
                    {
                        NullValueHandling = NullValueHandling.Ignore
                    });
                    // A null order_id throws here, and the catch turns it into the generic error.
                    var order_id = _shipmentmeli.order_id.ToString();
                    if(order_id != null)
                    {
                        // Loaded before GetOrders because GetReturn reads row 0 of this table.
                        InfoPedido = _cn.TraeDataTable("Call SP_InfoPedido_Sync(@reference)", new MySqlParameter[] { new MySqlParameter("@reference", order_id) }, CommandType.Text);
                        GetOrders(order_id);
                    }
                    else
                    {
                        throw new Exception("No se encontro Guia");
                    }
                }
                else
                {
                    throw new Exception("No se encontro Guia");
                }
            }
            catch (Exception)
            {
                throw new Exception("No se encontro Guia");
            }
        }

        /// <summary>
        /// Needs Url, Toke and InfoPedido from an earlier GetShipment. A non-OK status returns
        /// without error. Any exception, including one from a null mediations list, becomes "No se
        /// encontro Guia".
        /// </summary>
        public void GetOrders(string order_id)
        {
            try
            {
                string url = Url.Rows[0]["url"].ToString();
                string token = Toke.Rows[0]["value"].ToString();
                // The orders template's #Reference placeholder is replaced by the order id.
                string urlApi = url.Replace("#Reference", order_id);
                Dictionary<string, string> Headers = new Dictionary<string, string>
                {
                    { "Authorization" , "Bearer "+ token  }
                };
                IRestResponse response = Global_tools.ApiManager(urlApi, Method.GET, Headers);
                if (response.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    ResponseGetOrders _orderMeli = JsonConvert.DeserializeObject<ResponseGetOrders>(response.Content);
                    // Mediations are looked up in list order, and the first GetReturn that fails
                    // aborts the rest.
                    var count = _orderMeli.mediations.Count();
                    for (int i = 0; i < count; i++)
                    {
                        var res = _orderMeli.mediations[i].id.ToString();
                        if (res != null) {
                            GetReturn(res);
                        }
                        else
                        {
                            throw new Exception("No se encontro Guia");
                        }
                    }
                }
            }
            catch (Exception)
            {
                throw new Exception("No se encontro Guia");
            }
        }

        /// <summary>
        /// The parameter is one mediation id, used as the claim id in the return endpoint. A non-OK
        /// status returns silently.
        /// </summary>
        public void GetReturn(string mediations)
        {
            try
            {
                string url = Url.Rows[2]["url"].ToString();
                string token = Toke.Rows[0]["value"].ToString();
                string urlApi = url.Replace("#claimId", mediations);
                string SO_ID;
                string tracking_number;
                string pedido_tracking_number;
                string Paqueteria;
                int _shipment_id,_status_rastreo,_status_returnment, _product_id, _quantity;
                DateTime estimated_delivery_time;
                Dictionary<string, string> Headers = new Dictionary<string, string>
                {
                    { "Authorization" , "Bearer "+ token  }
                };

                IRestResponse response = Global_tools.ApiManager(urlApi, Method.GET,Headers);
                if (response.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    ResponseReturn _Returnmeli = JsonConvert.DeserializeObject<ResponseReturn>(response.Content);
                     // If shipping or lead_time is missing, this throws NullReferenceException,
                     // which ends as the generic error.
                     var id_shipment = _Returnmeli.shipping.id.ToString();
                     tracking_number = _Returnmeli.shipping.tracking_number.ToString();
                     estimated_delivery_time = _Returnmeli.shipping.lead_time.estimated_delivery_time.date;
                    // Claims whose return shipping belongs to another shipment are ignored, so an
                    // order with several mediations writes only the matching one.
                    if (_Shipment == id_shipment)
                    {
                        // A return tracking number starting with "MEL" is replaced by the shipping
                        // id. For example, "MEL123" with shipping id 999 sends "999" as
                        // @tracking_return.
                        if (tracking_number.StartsWith("MEL"))
                        {
                            tracking_number = id_shipment;
                        }
                        SO_ID = InfoPedido.Rows[0]["sale_order_id"].ToString();
                        pedido_tracking_number = InfoPedido.Rows[0]["tracking_number"].ToString();
                        Paqueteria = InfoPedido.Rows[0]["shipment_provider"].ToString();
                        // Fixed values passed to SP_Sync_Paquetera, the same ones that mdlDeprisa
                        // sends.
                        _shipment_id = 1;
                        _status_rastreo = 1;
                        _status_returnment = 8;
                        // int.Parse throws on an empty or non-numeric cell, which ends as the
                        // generic error.
                        _product_id = int.Parse(InfoPedido.Rows[0]["product_id"].ToString());
                        _quantity = int.Parse(InfoPedido.Rows[0]["quantity"].ToString());
                        // @fecha is the claim's estimated delivery date, formatted with the
                        // current culture. @tracking_number is the order's own tracking number,
                        // and @tracking_return is the return one.
                        _cn.EjecutaConsulta(@"CALL SP_Sync_Paquetera(@so_id, @fecha, @shipment_id, @status_rastreo, @status_returnment, @product_id, @quantity, @tracking_number, @paqueteria, @tracking_return)"
                            , new MySqlParameter[] {
                                new MySqlParameter("@so_id", SO_ID),
                                new MySqlParameter("@fecha", estimated_delivery_time.ToString()),
                                new MySqlParameter("@shipment_id", _shipment_id),
                                new MySqlParameter("@status_rastreo", _status_rastreo),
                                new MySqlParameter("@status_returnment", _status_returnment),
                                new MySqlParameter("@product_id", _product_id),
                                new MySqlParameter("@quantity", _quantity),
                                new MySqlParameter("@tracking_number", pedido_tracking_number),
                                new MySqlParameter("@paqueteria", Paqueteria),
                                new MySqlParameter("@tracking_return", tracking_number) }
                            , CommandType.Text);
                    }
                }
            }
            catch (Exception)
            {
                throw new Exception("No se encontro Guia");
            }
        }
    }
}
