/*
 * Sends one HTTP request with RestSharp and returns the raw response, for the marketplace and
 * carrier lookups. Headers, parameters and a JSON body are each optional and are added only when
 * not null.
 */
using RestSharp;
using System;
using System.Collections.Generic;

namespace MerchantBLLWinForm.Devoluciones.Tools
{
     public class Global_tools
    {
        public static IRestResponse ApiManager(string url,Method method,Dictionary<string,string> Headers = null,Dictionary<string,string> parameters = null, string body = null)
        {
            try
            {
                RestClient _restClient = new RestClient(url);
                // The resource path is empty, so the full address comes from the url given to
                // RestClient.
                RestRequest _request = new RestRequest("",method, DataFormat.Json);
                if (Headers != null)
                {
                    foreach (var objHeader in Headers)
                    {
                        _request.AddHeader(objHeader.Key, objHeader.Value);
                    }
                }

                if (parameters != null)
                {
                     foreach (var param in parameters)
                        _request.AddParameter(param.Key, param.Value);
                }

                if (body != null)
                {
                    _request.AddJsonBody(body);
                }
                var response = _restClient.Execute(_request);
                return response;
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.ToString());
                // Exceptions are written to the console and turned into a null return, so callers
                // must handle null.
                return null;
            }
        }
    }
}
