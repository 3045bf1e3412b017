using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using ClosedXML.Excel;
using MySqlConnector;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Reads Excel workbooks (first row = column names) for the invoicing screens: imports invoice results into
    /// autofactura_request and sends sheets of invoice lines to AutoFactura.
    /// </summary>
    public class clsImportaExcel
    {
        /// <summary>Number of sheets in the workbook.</summary>
        public byte VerificaExcel(string FileName)
        {
            using (var wb = new XLWorkbook(FileName)) return (byte)wb.Worksheets.Count;
        }

        /// <summary>Sheet <paramref name="hoja"/> (1-based) as a table of texts, named by its first row.</summary>
        public DataTable ExcelADatatable(string file_name, byte hoja)
        {
            var dt = new DataTable();
            using (var wb = new XLWorkbook(file_name))
            {
                var ws = wb.Worksheet(Math.Max((int)hoja, 1));
                var used = ws.RangeUsed();
                if (used == null) return dt;
                foreach (var cell in used.FirstRow().Cells()) dt.Columns.Add(cell.GetString().Trim());
                foreach (var row in used.RowsUsed().Skip(1))
                    dt.Rows.Add(row.Cells(1, dt.Columns.Count).Select(c => (object)c.GetFormattedString().Trim()).ToArray());
            }
            return dt;
        }

        /// <summary>
        /// Records invoices made outside the program: each row (sale_order_id, reference_order_number, factura)
        /// becomes an "OK:" autofactura_request of the order, so the screens show the line as invoiced.
        /// </summary>
        public void ImportaExcel(string FileName, byte hoja)
        {
            var dt = Requiere(ExcelADatatable(FileName, hoja), "sale_order_id", "reference_order_number", "factura");
            var db = new clsConexion();
            foreach (DataRow r in dt.Rows)
            {
                if (string.IsNullOrWhiteSpace(r["sale_order_id"].ToString())) continue;
                Registrar(db, r["sale_order_id"].ToString(), r["reference_order_number"].ToString(), FileName, "OK: " + r["factura"], 1);
            }
        }

        /// <summary>
        /// Sends the sheet's lines to AutoFactura, one invoice per sale_order_id (columns sale_order_id,
        /// reference_order_number, stock_id, description, price without tax, qty), and records each answer.
        /// Throws listing the orders AutoFactura refused.
        /// </summary>
        public void EnviaAF(string FileName, byte hoja)
        {
            var dt = Requiere(ExcelADatatable(FileName, hoja), "sale_order_id", "reference_order_number", "stock_id", "description", "price", "qty");
            var db = new clsConexion();
            var errores = new List<string>();
            foreach (var orden in dt.Rows.Cast<DataRow>().Where(r => r["sale_order_id"].ToString().Trim() != "").GroupBy(r => r["sale_order_id"].ToString().Trim()))
            {
                var lineas = orden.ToList();
                var body = "ref=" + lineas[0]["reference_order_number"] + "_" + orden.Key;
                for (int i = 0; i < lineas.Count; i++)
                {
                    var price = double.Parse(lineas[i]["price"].ToString(), NumberStyles.Any, CultureInfo.CurrentCulture);
                    body += $"&items[{i}][stock_id]={lineas[i]["stock_id"]}&items[{i}][description]={lineas[i]["reference_order_number"]}_{orden.Key}_{lineas[i]["description"]}" +
                            $"&items[{i}][price]={price}&items[{i}][discount]=0&items[{i}][qty]={lineas[i]["qty"]}";
                }
                string msg;
                try { msg = new clsAutoFactura().Enviar(body).msg ?? ""; }
                catch (Exception ex) { msg = ex.Message; }
                var ok = msg.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0;
                Registrar(db, orden.Key, lineas[0]["reference_order_number"].ToString(), body, (ok ? "OK: " : "ERROR: ") + msg, ok ? 1 : 0);
                if (!ok) errores.Add(orden.Key + ": " + msg);
            }
            if (errores.Count > 0) throw new Exception("AF rechazó " + errores.Count + " pedido(s):" + Environment.NewLine + string.Join(Environment.NewLine, errores));
        }

        private static DataTable Requiere(DataTable dt, params string[] columnas)
        {
            var faltan = columnas.Where(c => !dt.Columns.Contains(c)).ToArray();
            if (faltan.Length > 0) throw new Exception("La hoja no tiene las columnas: " + string.Join(", ", faltan));
            return dt;
        }

        private static void Registrar(clsConexion db, string saleOrderId, string reference, string request, string response, int responseId)
        {
            db.EjecutaConsulta("INSERT INTO autofactura_request (sale_order_id, reference_order_number, source, response_id, request_str, response_str, date_created) " +
                               "VALUES (@sale_order_id, @reference_order_number, 'XLS', @response_id, @request_str, @response_str, NOW())",
                new[] { new MySqlParameter("@sale_order_id", saleOrderId), new MySqlParameter("@reference_order_number", reference),
                        new MySqlParameter("@response_id", responseId), new MySqlParameter("@request_str", request), new MySqlParameter("@response_str", response) },
                CommandType.Text);
        }
    }
}
