/*
 * Shipment record inside a Deprisa tracking response. It carries shipment and reference numbers,
 * weight, freight, dates, service, recipient and sender details, a package list, an event list and
 * incidents. Most scalar values, dates included, are kept as strings. Fields typed object take
 * whatever JSON value arrives, without conversion.
 */
using System.Collections.Generic;
using System.Text.Json.Serialization;

namespace MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Services;

public class Tracking
    {
        [JsonPropertyName("NumeroEnvio")]
        public string NumeroEnvio { get; set; }

        [JsonPropertyName("RetornoEnvio")]
        public string RetornoEnvio { get; set; }

        /// <summary>
        /// The order reference that mdlDeprisa passes to SP_InfoPedido_Sync. It is the only field
        /// mdlDeprisa reads.
        /// </summary>
        [JsonPropertyName("NumeroReferencia")]
        public string NumeroReferencia { get; set; }

        [JsonPropertyName("Kilos")]
        public string Kilos { get; set; }

        [JsonPropertyName("Flete")]
        public string Flete { get; set; }

        /// <summary>
        /// Kept as text, so no date parsing happens at deserialization, and any consumer has to
        /// parse the value itself.
        /// </summary>
        [JsonPropertyName("FechaHoraAdmision")]
        public string FechaHoraAdmision { get; set; }

        [JsonPropertyName("FechaHoraEntrega")]
        public string FechaHoraEntrega { get; set; }

        [JsonPropertyName("NumeroTotalPiezas")]
        public string NumeroTotalPiezas { get; set; }

        [JsonPropertyName("MultiPiezas")]
        public string MultiPiezas { get; set; }

        [JsonPropertyName("CodigoServicio")]
        public string CodigoServicio { get; set; }

        /// <summary>
        /// Typed object, so Newtonsoft fills it with a primitive for a scalar or a JToken for an
        /// object or array.
        /// </summary>
        [JsonPropertyName("DescripcionServicio")]
        public object DescripcionServicio { get; set; }

        [JsonPropertyName("TipoTrackingServicio")]
        public string TipoTrackingServicio { get; set; }

        [JsonPropertyName("NombreDestinatario")]
        public object NombreDestinatario { get; set; }

        [JsonPropertyName("NitDestinatario")]
        public string NitDestinatario { get; set; }

        [JsonPropertyName("DireccionDestinatario")]
        public object DireccionDestinatario { get; set; }

        [JsonPropertyName("CodigoPostalDestinatario")]
        public object CodigoPostalDestinatario { get; set; }

        [JsonPropertyName("PoblacionDestinatario")]
        public object PoblacionDestinatario { get; set; }

        [JsonPropertyName("TelefonoDestinatario")]
        public string TelefonoDestinatario { get; set; }

        [JsonPropertyName("ContactoDestinatario")]
        public object ContactoDestinatario { get; set; }

        [JsonPropertyName("NombreProvinciaDestinatario")]
        public object NombreProvinciaDestinatario { get; set; }

        [JsonPropertyName("NombreQuienRecibe")]
        public object NombreQuienRecibe { get; set; }

        [JsonPropertyName("NitQuienRecibe")]
        public object NitQuienRecibe { get; set; }

        [JsonPropertyName("CodigoRemitente")]
        public object CodigoRemitente { get; set; }

        [JsonPropertyName("NombreRemitente")]
        public object NombreRemitente { get; set; }

        [JsonPropertyName("NitRemitente")]
        public object NitRemitente { get; set; }

        [JsonPropertyName("DireccionRemitente")]
        public object DireccionRemitente { get; set; }

        [JsonPropertyName("CodigoPostalRemitente")]
        public object CodigoPostalRemitente { get; set; }

        [JsonPropertyName("PoblacionRemitente")]
        public object PoblacionRemitente { get; set; }

        [JsonPropertyName("OficinaAdmision")]
        public string OficinaAdmision { get; set; }

        [JsonPropertyName("RutaPod")]
        public string RutaPod { get; set; }

        [JsonPropertyName("FechaHoraPrevistaEntrega")]
        public string FechaHoraPrevistaEntrega { get; set; }

        [JsonPropertyName("DescripcionUltimoEstado")]
        public string DescripcionUltimoEstado { get; set; }

        /// <summary>
        /// A bool, so under mdlDeprisa's null-ignoring settings a JSON null is skipped and the
        /// value stays false.
        /// </summary>
        [JsonPropertyName("IncidenciaUltimoEstado")]
        public bool IncidenciaUltimoEstado { get; set; }

        [JsonPropertyName("rutaCartaPorte")]
        public string rutaCartaPorte { get; set; }

        /// <summary>
        /// Null when the key is absent, and an empty list when the response sends an empty array.
        /// </summary>
        [JsonPropertyName("Bultos")]        
        public List<Bulto> Bultos { get; set; }

        /// <summary>
        /// Event history as Estado items, in the order the JSON lists them.
        /// </summary>
        [JsonPropertyName("Estados")]
        public List<Estado> Estados { get; set; }

        /// <summary>
        /// Typed object, so incident data of any shape is accepted.
        /// </summary>
        [JsonPropertyName("Incidencias")]
        public object Incidencias { get; set; }

        [JsonPropertyName("normal")]
        public string normal { get; set; }

        [JsonPropertyName("HaveFedexState")]
        public bool HaveFedexState { get; set; }
    }
