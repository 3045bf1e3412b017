/*
 * Runs against the live MySQL database through clsConexion. The tests cover a parameterised insert
 * read back by a parameterised select, a stored-procedure call, the MySqlException raised by a bad
 * statement, and the tracking hash that mdlDeprisa builds for a return.
 */
using System;
using System.Data;
using System.Security.Cryptography;
using System.Text;
using MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Model;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Xunit;

namespace MerchantBLLWinForm.Tests
{
    public class DataAccessTests
    {
        [Fact]
        public void TraeDataTable_reads_with_parameters_and_from_a_procedure()
        {
            var cn = new clsConexion();
            // A random sale_order_id keeps reruns from matching rows that earlier runs left in
            // pcg_request, because the test never deletes them.
            var tracking = new Random().Next(100000000, 999999999).ToString();
            cn.EjecutaConsulta("INSERT INTO pcg_request (request_str, response_str, purchase_order_id, sale_order_id, date_created, source) VALUES (@r, 'ok', '', @t, NOW(), 'test')",
                new[] { new MySqlParameter("@r", "req"), new MySqlParameter("@t", tracking) }, CommandType.Text);
            var dt = cn.TraeDataTable("SELECT request_str FROM pcg_request WHERE sale_order_id = @t", new[] { new MySqlParameter("@t", tracking) }, CommandType.Text);
            Assert.Equal("req", dt.Rows[0]["request_str"]);
            // No order has id -1, so the procedure's single count cell should be 0.
            var counted = cn.TraeDataTable("SP_CONTAR_FACT_SIIGO", new[] { new MySqlParameter("@SALE_ORDER_ID_", -1) }, CommandType.StoredProcedure);
            Assert.Equal(0L, Convert.ToInt64(counted.Rows[0][0]));
        }

        [Fact]
        public void A_failing_statement_raises_the_database_error()
        {
            // ThrowsAny also passes when the exception is a subclass of MySqlException.
            Assert.ThrowsAny<MySqlException>(() => new clsConexion().EjecutaConsulta("INSERT INTO no_such_table VALUES (1)", new MySqlParameter[0], CommandType.Text));
        }

        [Fact]
        public void Deprisa_tracking_path_is_the_padded_number_and_its_sha256_in_base64()
        {
            var deprisa = new mdlDeprisa(new clsConexion());
            // The call can fail once the hash is made, so its outcome is ignored and only
            // trackHash is checked.
            try { deprisa.DeprisaReturn("12345"); } catch (Exception) { }
            // "12345" left-padded with zeros to 20 characters.
            var padded = "00000000000000012345";
            string hex;
            using (var sha = SHA256.Create())
                hex = BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(padded))).Replace("-", "").ToLowerInvariant();
            Assert.Equal(Convert.ToBase64String(Encoding.UTF8.GetBytes(padded + hex)), deprisa.trackHash);
        }
    }
}
