using System;
using System.Data;
using System.Windows.Forms;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// The returns list: one row per return line (return_header + return_detail) registered between
    /// two dates, with the order, product, status, reason and the return guide received for it.
    /// </summary>
    public partial class ListadoDevoluciones : RadForm
    {
        public int User_ID { get; set; }
        public DataTable Datos { get; private set; }

        public ListadoDevoluciones()
        {
            this.InitializeComponent();
        }

        private void ListadoDevoluciones_Load(object sender, EventArgs e)
        {
            dtpDesde.Value = DateTime.Today.AddDays(-7);
            dtpHasta.Value = DateTime.Today;
        }

        private void cmdBuscar_Click(object sender, EventArgs e)
        {
            try
            {
                string sql = @"SELECT rh.id_return, rh.date_created, rh.sale_order_id, soh.reference_order_number, rs.return_status_name, rr.reason_name,
                    p.seller_sku, p.product_name, rd.quantity, rm.trackingnumber_return, rm.batch, rm.date_sync
                    FROM return_header rh
                    LEFT JOIN return_detail rd ON rd.id_return = rh.id_return
                    LEFT JOIN return_status rs ON rs.id = rh.status_id
                    LEFT JOIN return_reason rr ON rr.id = rh.return_reason_id
                    LEFT JOIN product p ON p.product_id = rd.product_id
                    LEFT JOIN sale_order_header soh ON soh.sale_order_id = rh.sale_order_id
                    LEFT JOIN return_manifest rm ON rm.id_return = rh.id_return
                    WHERE rh.date_created >= @d1 AND rh.date_created < @d2";
                string buscar = txtBuscar.Text.Trim();
                if (buscar != "")
                    sql += " AND (rh.sale_order_id = @s OR soh.reference_order_number LIKE @l OR rm.trackingnumber_return LIKE @l OR p.seller_sku LIKE @l)";
                Datos = new clsConexion().TraeDataTable(sql + " ORDER BY rh.date_created DESC", new MySqlParameter[] {
                    new MySqlParameter("@d1", dtpDesde.Value.Date), new MySqlParameter("@d2", dtpHasta.Value.Date.AddDays(1)),
                    new MySqlParameter("@s", buscar), new MySqlParameter("@l", "%" + buscar + "%") }, CommandType.Text);
                grid.DataSource = Datos;
                GroupBox1.Text = "Busqueda - Resultado: " + Datos.Rows.Count.ToString("N0") + " registros";
            }
            catch (Exception ex)
            {
                RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error);
            }
        }

        private void cmdExportar_Click(object sender, EventArgs e)
        {
            Exportar.Guardar(Datos, "devoluciones");
        }
    }

    /// <summary>Saves a list screen's rows as an Excel file the user picks.</summary>
    internal static class Exportar
    {
        public static void Guardar(DataTable dt, string nombre)
        {
            if (dt == null || dt.Rows.Count == 0) { RadMessageBox.Show("No hay registros para exportar.", "Exportar", MessageBoxButtons.OK, RadMessageIcon.Info); return; }
            using (SaveFileDialog dlg = new SaveFileDialog { Filter = "Archivo de Excel (*.xlsx)|*.xlsx", FileName = nombre + "_" + DateTime.Now.ToString("yyyyMMddHHmm") + ".xlsx" })
            {
                if (dlg.ShowDialog() != DialogResult.OK) return;
                if (new Exporta_dt_to_excel().GeneraExcel(dt, dlg.FileName))
                    RadMessageBox.Show("Archivo guardado correctamente.", "Exportar", MessageBoxButtons.OK, RadMessageIcon.Info);
                else
                    RadMessageBox.Show("Error al generar el archivo, consulta a tu area de IT", "Exportar", MessageBoxButtons.OK, RadMessageIcon.Error);
            }
        }
    }
}
