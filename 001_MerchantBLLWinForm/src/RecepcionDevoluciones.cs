using System;
using System.Data;
using System.Windows.Forms;
using MerchantBLLWinForm.Devoluciones.Repository;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// The returns reception batches made by RecepcionPaquete (return_manifest), one row per batch;
    /// a double click shows the received returns of the batch below.
    /// </summary>
    public partial class RecepcionDevoluciones : RadForm
    {
        public int User_ID { get; set; }
        public DataTable Datos { get; private set; }

        public RecepcionDevoluciones()
        {
            this.InitializeComponent();
        }

        private void RecepcionDevoluciones_Load(object sender, EventArgs e)
        {
            dtpDesde.Value = DateTime.Today.AddDays(-7);
            dtpHasta.Value = DateTime.Today;
        }

        private void cmdBuscar_Click(object sender, EventArgs e)
        {
            try
            {
                string sql = @"SELECT rm.batch, c.carrier_name, w.reference AS almacen, u.user_name, MIN(rm.date_created) AS date_created,
                    COUNT(rm.id) AS total, COUNT(rm.date_sync) AS sincronizados
                    FROM return_manifest rm
                    INNER JOIN carrier c ON c.carrier_id = rm.carrier_id
                    INNER JOIN warehouse w ON w.warehouse_id = rm.warehouse_id
                    INNER JOIN `user` u ON u.user_id = rm.user_id
                    WHERE rm.date_created >= @d1 AND rm.date_created < @d2";
                string buscar = txtBuscar.Text.Trim();
                if (buscar != "")
                    sql += " AND rm.batch IN (SELECT batch FROM return_manifest WHERE batch LIKE @l OR trackingnumber_return = @s)";
                Datos = new clsConexion().TraeDataTable(sql + " GROUP BY rm.batch, c.carrier_name, w.reference, u.user_name ORDER BY date_created DESC", new MySqlParameter[] {
                    new MySqlParameter("@d1", dtpDesde.Value.Date), new MySqlParameter("@d2", dtpHasta.Value.Date.AddDays(1)),
                    new MySqlParameter("@s", buscar), new MySqlParameter("@l", "%" + buscar + "%") }, CommandType.Text);
                grid.DataSource = Datos;
                gridDetalle.DataSource = null;
                GroupBox1.Text = "Busqueda - Resultado: " + Datos.Rows.Count.ToString("N0") + " lotes";
            }
            catch (Exception ex)
            {
                RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error);
            }
        }

        private void grid_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0) return;
            DataTable detalle = new DetalleEmbarque_().ReturnList(grid.Rows[e.RowIndex].Cells["batch"].Value.ToString());
            if (detalle == null) { RadMessageBox.Show("No se pudo leer el lote.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error); return; }
            gridDetalle.DataSource = detalle;
        }

        /// <summary>Exports the batch shown below when there is one, else the list of batches.</summary>
        private void cmdExportar_Click(object sender, EventArgs e)
        {
            if (gridDetalle.DataSource is DataTable detalle) Exportar.Guardar(detalle, "recepcion_devoluciones_detalle");
            else Exportar.Guardar(Datos, "recepcion_devoluciones");
        }
    }
}
