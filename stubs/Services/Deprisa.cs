// Stand-in for Deprisa's tracking API: GET /deprisa/tracking/{code}, where code is Base64(tracking padded to 20 with '0'
// + lower-case hex SHA-256 of it) and the Authorization header carries the API key of the settings row. Answers the
// shipment's reference and states; a wrong hash or an unknown tracking number gets Deprisa's error reply. Shipments are
// kept in memory; a test or demo puts them in with POST /deprisa/_setup/shipments {tracking, reference}.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json.Linq;

namespace StandIn
{
    public static class Deprisa
    {
        const string ApiKey = "test-deprisa-key";
        static readonly Dictionary<string, JObject> Shipments = new Dictionary<string, JObject>();

        public static bool Handle(Call call)
        {
            if (!call.Path.StartsWith("/deprisa/")) return false;
            var p = call.Path.Substring(9).Split('/');
            lock (Shipments)
            {
                if (p[0] == "_setup")
                {
                    var b = JObject.Parse(call.Body);
                    Shipments[((string)b["tracking"]).PadLeft(20, '0')] = b;
                    call.Json(201, b);
                    return true;
                }
                if (call.Header("Authorization") != ApiKey) return Fail(call, 401, "No autorizado");
                if (p[0] != "tracking" || p.Length != 2) return Fail(call, 404, "Recurso no encontrado");
                string decoded;
                try { decoded = Encoding.UTF8.GetString(Convert.FromBase64String(Uri.UnescapeDataString(p[1]))); } catch { return Fail(call, 400, "Codigo de rastreo invalido"); }
                if (decoded.Length < 84) return Fail(call, 400, "Codigo de rastreo invalido");
                string number = decoded.Substring(0, decoded.Length - 64), hash = decoded.Substring(decoded.Length - 64);
                using (var sha = SHA256.Create())
                    if (string.Concat(sha.ComputeHash(Encoding.UTF8.GetBytes(number)).Select(x => x.ToString("x2"))) != hash) return Fail(call, 400, "Codigo de rastreo invalido");
                if (!Shipments.TryGetValue(number, out var s)) return Fail(call, 404, "No se encontro el envio " + number.TrimStart('0'));
                var now = DateTime.Now;
                call.Json(200, new
                {
                    success = true, message = "OK", total = 1, info = new { },
                    Tracking = new
                    {
                        NumeroEnvio = (string)s["tracking"], NumeroReferencia = (string)s["reference"], DescripcionUltimoEstado = "DEVOLUCION ENTREGADA",
                        IncidenciaUltimoEstado = false, NumeroTotalPiezas = "1",
                        Estados = new[] { new { codTipoEvento = "ADM", Descripcion = "ADMITIDO", FechaEvento = now.AddDays(-2) }, new { codTipoEvento = "ENT", Descripcion = "DEVOLUCION ENTREGADA", FechaEvento = now } },
                    },
                });
                return true;
            }
        }

        static bool Fail(Call call, int status, string message)
        {
            call.Json(status, new { success = false, message, total = 0 });
            return true;
        }
    }
}
