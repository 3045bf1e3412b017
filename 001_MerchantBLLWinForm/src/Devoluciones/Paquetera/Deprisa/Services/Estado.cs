/*
 * One tracking event from a Deprisa response's Estados list: an event code and description, two
 * timestamps, an office code and name, and incident flags. The JsonPropertyName attributes repeat
 * the property names, so the mapping is the same under Newtonsoft, which matches by name.
 */
using System;
using System.Text.Json.Serialization;

namespace MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Services;

    public class Estado
    {
        [JsonPropertyName("codTipoEvento")]
        public string codTipoEvento { get; set; }

        [JsonPropertyName("Descripcion")]
        public string Descripcion { get; set; }

        /// <summary>
        /// Non-nullable, so a JSON null is skipped under mdlDeprisa's settings and leaves
        /// DateTime.MinValue.
        /// </summary>
        [JsonPropertyName("FechaEvento")]
        public DateTime FechaEvento { get; set; }

        [JsonPropertyName("DelegacionCodigo")]
        public string DelegacionCodigo { get; set; }

        [JsonPropertyName("DelegacionNombre")]
        public string DelegacionNombre { get; set; }

        [JsonPropertyName("FechaAlta")]
        public DateTime FechaAlta { get; set; }

        [JsonPropertyName("esIncidencia")]
        public bool esIncidencia { get; set; }

        [JsonPropertyName("TextoRespuestaIncidencia")]
        public object TextoRespuestaIncidencia { get; set; }

        [JsonPropertyName("FechaRespuestaIncidencia")]
        public object FechaRespuestaIncidencia { get; set; }

        [JsonPropertyName("HaveStateFedex")]
        public bool HaveStateFedex { get; set; }
    }
