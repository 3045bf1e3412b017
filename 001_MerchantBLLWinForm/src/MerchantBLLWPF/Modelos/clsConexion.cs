using MySqlConnector;
using System.Configuration;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Runs SQL against the merchantu database named by the "merchantu" connection string of the
    /// program's configuration; each call opens and closes its own connection.
    /// </summary>
    public class clsConexion
    {
        public static string ConnectionString => ConfigurationManager.ConnectionStrings["merchantu"].ConnectionString;

        public DataTable TraeDataTable(string sql, MySqlParameter[] parameters, CommandType commandType)
        {
            var dt = new DataTable();
            using (var cn = new MySqlConnection(ConnectionString))
            using (var cmd = new MySqlCommand(sql, cn) { CommandType = commandType })
            {
                if (parameters != null) cmd.Parameters.AddRange(parameters);
                cn.Open();
                using (var reader = cmd.ExecuteReader()) dt.Load(reader);
            }
            return dt;
        }

        public int EjecutaConsulta(string sql, MySqlParameter[] parameters, CommandType commandType)
        {
            using (var cn = new MySqlConnection(ConnectionString))
            using (var cmd = new MySqlCommand(sql, cn) { CommandType = commandType })
            {
                if (parameters != null) cmd.Parameters.AddRange(parameters);
                cn.Open();
                return cmd.ExecuteNonQuery();
            }
        }

        public class DataAccessLayer
        {
            /// <summary>A new connection, not yet open: callers open it.</summary>
            public MySqlConnection ObtenerConexion() => new MySqlConnection(ConnectionString);
        }
    }
}
