using System.Data;
using MySqlConnector;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Siigo endpoints and credentials from m_configuration: each call gives (url, token, partner id).
    /// The token is the one ActualizarToken keeps current in SIIGO_TOKE_FACTURA.
    /// </summary>
    public class cls_Api
    {
        private readonly clsConexion.DataAccessLayer _dal;

        public cls_Api(clsConexion.DataAccessLayer dal) { _dal = dal; }

        public (string, string, string) ObtenerApiCredenciales() => Leer("ENDPOINT_SIIGO_FACTURA");
        public (string, string, string) ObtenerApiNotaCredito() => Leer("ENDPOINT_SIIGO_NOTACREDITO");
        /// <summary>The url holds "id" where the invoice's Siigo id goes.</summary>
        public (string, string, string) ObtenerApiPDF() => Leer("ENDPOINT_SIIGO_PDF");

        private (string, string, string) Leer(string urlKey)
        {
            using (var cn = _dal.ObtenerConexion())
            using (var cmd = new MySqlCommand("SELECT name, value FROM m_configuration WHERE name IN (@url, 'SIIGO_TOKE_FACTURA', 'SIIGO_PARTNER_ID')", cn))
            {
                cmd.Parameters.AddWithValue("@url", urlKey);
                cn.Open();
                string url = "", token = "", partner = "";
                using (var r = cmd.ExecuteReader())
                    while (r.Read())
                    {
                        var v = r.IsDBNull(1) ? "" : r.GetString(1);
                        switch (r.GetString(0)) { case "SIIGO_TOKE_FACTURA": token = v; break; case "SIIGO_PARTNER_ID": partner = v; break; default: url = v; break; }
                    }
                return (url, token, partner);
            }
        }
    }
}
