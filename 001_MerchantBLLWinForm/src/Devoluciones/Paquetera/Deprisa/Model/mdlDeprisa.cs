/*
 * Looks up a return in the Deprisa tracking API by tracking number and records it in the database.
 * DeprisaReturn encodes the tracking number with Hash256, then builds the URL and headers from the
 * ENDPOINT_RASTREO_TRACKING_DP configuration row. It reads the order reference from the response
 * and uses it to load the order row through SP_InfoPedido_Sync. Those row values go to
 * SP_Sync_Paquetera together with the time of the lookup.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using MerchantBLLWinForm.Devoluciones.Tools;
using MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Services;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Newtonsoft.Json;
using RestSharp;
using System.Security.Cryptography;

namespace MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Model
{
    public class mdlDeprisa
    {
        private clsConexion _cn;
        /// <summary>
        /// Encoded tracking number set by Hash256. DeprisaReturn reads this property, not the
        /// return value, to build the URL.
        /// </summary>
        public string trackHash { get; set; }
        public DataTable InfoPedido { get; set; }
        public mdlDeprisa(clsConexion cn)
        {

            _cn = cn;
        }
        /// <summary>
        /// Returns the SHA-256 of the input's UTF-8 bytes as 64 lowercase hex characters, two per
        /// byte.
        /// </summary>
        private static string CalcularSHA256(string input)
        {
            // Crear una instancia de SHA256
            using (SHA256 sha256 = SHA256.Create())
            {
                // Calcular el hash del JSON (Byte[])
                byte[] hashBytes = sha256.ComputeHash(Encoding.UTF8.GetBytes(input));

                // Convertir Byte[] en cadena hexadecimal
                StringBuilder stringBuilder = new StringBuilder();
                foreach (byte b in hashBytes)
                {
                    stringBuilder.Append(b.ToString("x2"));
                }

                return stringBuilder.ToString();
            }
        }

        /// <summary>
        /// Metodo para generar el hash256 por trackin_number
        /// </summary>
        /// <param name="tracking_number"></param>
        /// <returns></returns>
        private string Hash256(string tracking_number)
        { 
            // Numbers shorter than 20 characters are left-padded with zeros, so "12345" becomes
            // "00000000000000012345". Longer numbers are left unchanged.
            string completetrack = tracking_number.PadLeft(20, '0');
            string hashCode = CalcularSHA256(completetrack);
            // The padded number followed by its 64-character hash is Base64-encoded. For a
            // 20-character number that is 84 bytes, which gives 112 Base64 characters.
            trackHash = Convert.ToBase64String(Encoding.UTF8.GetBytes(completetrack + hashCode));
            return trackHash;
        }

        /// <summary>
        /// Metodo para consumir informacion de la API DEPRISA
        /// </summary>
        /// <param name="Tracking_number"></param>
        /// <exception cref="Exception"></exception>
        public void DeprisaReturn(string Tracking_number)
        {
            string SO_ID;
            string tracking_number;
            string Paqueteria;
            int _shipment_id, _status_rastreo, _status_returnment, _product_id, _quantity;
            // Taken once at the start and sent as @fecha, so the record carries the time of the
            // lookup.
            DateTime dateTime = DateTime.Now;
            try
            {
                Hash256(Tracking_number);
                // Needs at least one row. header_key and header_values hold pipe-separated lists
                // paired by position, so "A|B" and "1|2" give the headers A: 1 and B: 2.
                DataTable Request = _cn.TraeDataTable("SELECT * FROM m_configuration_apis WHERE nombreEndpoint ='ENDPOINT_RASTREO_TRACKING_DP'", new MySqlParameter[] { }, CommandType.Text);
                string urltepl = Request.Rows[0]["url"].ToString();
                string headerKey = Request.Rows[0]["header_key"].ToString();
                string headerValue = Request.Rows[0]["header_values"].ToString();
                string[] valueHeaderKey = headerKey.Split('|');
                string[] valueHeaderValue = headerValue.Split('|');
                // The template's #tracking placeholder receives the encoded value, not the raw
                // number.
                string urlapi = urltepl.Replace("#tracking",trackHash);

                var dictionary = new Dictionary<string, string>();
                // Fewer values than keys throws IndexOutOfRangeException, and a repeated key makes
                // Add throw. Both end as the generic error, and extra values are ignored.
                for (int i = 0; i < valueHeaderKey.Length; i++)
                {
                    dictionary.Add(valueHeaderKey[i], valueHeaderValue[i]);
                }

                // ApiManager returns null when the request throws. Reading StatusCode on null then
                // lands in the catch.
                IRestResponse response = Tools.Global_tools.ApiManager(urlapi, Method.GET, dictionary,null,null);
                if(response.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    // Newtonsoft maps by property name. The JsonPropertyName attributes on these
                    // classes belong to System.Text.Json and are not read here, but they repeat
                    // the property names.
                    responseDP _responseDP = JsonConvert.DeserializeObject<responseDP>(response.Content, new JsonSerializerSettings
                    {
                        NullValueHandling = NullValueHandling.Ignore
                    });
                    // NumeroReferencia is the order reference. A missing Tracking or reference
                    // throws here.
                    var res = _responseDP.Tracking.NumeroReferencia.ToString();
                    if(res != null)
                    {
                        InfoPedido = _cn.TraeDataTable("Call SP_InfoPedido_Sync(@reference)", new MySqlParameter[] { new MySqlParameter("@reference", res) }, CommandType.Text);
                        // An empty table passes this check. Rows[0] then throws, and the catch
                        // reports the generic error.
                        if (InfoPedido != null) 
                        { 
                        SO_ID = InfoPedido.Rows[0]["sale_order_id"].ToString();
                        tracking_number = InfoPedido.Rows[0]["tracking_number"].ToString();
                        Paqueteria = InfoPedido.Rows[0]["shipment_provider"].ToString();
                        // Fixed values passed to SP_Sync_Paquetera, the same ones that
                        // mdlMeli.GetReturn sends.
                        _shipment_id = 1;
                        _status_rastreo = 1;
                        _status_returnment = 8;
                        _product_id = int.Parse(InfoPedido.Rows[0]["product_id"].ToString());
                        _quantity = int.Parse(InfoPedido.Rows[0]["quantity"].ToString());
                        // @tracking_number is the order's own tracking number from InfoPedido, and
                        // @tracking_return is the raw number given by the caller.
                        _cn.EjecutaConsulta(@"CALL SP_Sync_Paquetera(@so_id, @fecha, @shipment_id, @status_rastreo, @status_returnment, @product_id, @quantity, @tracking_number, @paqueteria, @tracking_return)"
                            , new MySqlParameter[] {
                                new MySqlParameter("@so_id", SO_ID),
                                new MySqlParameter("@fecha", dateTime.ToString()),
                                new MySqlParameter("@shipment_id", _shipment_id),
                                new MySqlParameter("@status_rastreo", _status_rastreo),
                                new MySqlParameter("@status_returnment", _status_returnment),
                                new MySqlParameter("@product_id", _product_id),
                                new MySqlParameter("@quantity", _quantity),
                                new MySqlParameter("@tracking_number", tracking_number),
                                new MySqlParameter("@paqueteria", Paqueteria),
                                new MySqlParameter("@tracking_return", Tracking_number) }
                            , CommandType.Text);
                        }
                        else
                        {
                            // The outer catch replaces this message, so callers always see "No se
                            // encontro Guia".
                            throw new Exception("No se encontro Info de la guia");
                        }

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
    }
}
