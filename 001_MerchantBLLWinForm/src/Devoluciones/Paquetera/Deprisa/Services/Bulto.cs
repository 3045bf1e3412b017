/*
 * Package entry in a Deprisa tracking response's Bultos list, with its number, state, reference
 * and flight kept as strings.
 */
using System.Text.Json.Serialization;

namespace MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Services;

    public class Bulto
    {
        [JsonPropertyName("Numero")]
        public string Numero { get; set; }

        [JsonPropertyName("Estado")]
        public string Estado { get; set; }

        [JsonPropertyName("Referencia")]
        public string Referencia { get; set; }

        [JsonPropertyName("Vuelo")]
        public string Vuelo { get; set; }
    }
