/*
 * Top-level Deprisa tracking response, deserialized by mdlDeprisa.DeprisaReturn. Only Tracking is
 * read there, while success, message, title, total and info are carried without being checked.
 */
using System.Text.Json.Serialization;

namespace MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Services;

    public class responseDP
    {
        [JsonPropertyName("Tracking")]
        public Tracking Tracking { get; set; }

        [JsonPropertyName("success")]
        public bool success { get; set; }

        [JsonPropertyName("message")]
        public string message { get; set; }

        [JsonPropertyName("title")]
        public object title { get; set; }

        [JsonPropertyName("total")]
        public int total { get; set; }

        [JsonPropertyName("info")]
        public Info info { get; set; }
    }
