/*
 * Lists returns reception batches from return_manifest, one summary row per batch, limited to a
 * date range and optionally to the batches matching a search. Consulta only builds the SQL and
 * leaves @d1, @d2, @l and @s for the caller to bind. A double click on a batch fills gridDetalle
 * with that batch's returns from DetalleEmbarque_.ReturnList. While that detail is loaded, export
 * saves it instead of the list. A new search empties the detail.
 */
using System;
using System.Data;
using System.Windows.Forms;
using MerchantBLLWinForm.Devoluciones.Repository;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// The returns reception batches made by RecepcionPaquete (return_manifest), one row per batch;
    /// a double click shows the received returns of the batch below.
    /// </summary>
    public partial class RecepcionDevoluciones : ListadoBusqueda
    {
        public RecepcionDevoluciones()
        {
            this.InitializeComponent();
        }

        protected override string Unidad => "lotes";
        protected override string NombreExportar => "recepcion_devoluciones";

        protected override string Consulta(string buscar)
        {
            // COUNT(rm.date_sync) skips NULLs, so sincronizados counts only the synced rows while
            // total counts every row of the batch. MIN(date_created) gives the batch's first scan,
            // and the result is sorted on it. The date range is half-open: d1 is included and d2
            // is not.
            string sql = @"SELECT rm.batch, c.carrier_name, w.reference AS almacen, u.user_name, MIN(rm.date_created) AS date_created,
                COUNT(rm.id) AS total, COUNT(rm.date_sync) AS sincronizados
                FROM return_manifest rm
                INNER JOIN carrier c ON c.carrier_id = rm.carrier_id
                INNER JOIN warehouse w ON w.warehouse_id = rm.warehouse_id
                INNER JOIN `user` u ON u.user_id = rm.user_id
                WHERE rm.date_created >= @d1 AND rm.date_created < @d2";
            // The subquery returns whole batches: a batch counts when its name is LIKE @l or any
            // one of its rows has the return tracking @s, so total and sincronizados still cover
            // every row of it.
            if (buscar != "")
                sql += " AND rm.batch IN (SELECT batch FROM return_manifest WHERE batch LIKE @l OR trackingnumber_return = @s)";
            return sql + " GROUP BY rm.batch, c.carrier_name, w.reference, u.user_name ORDER BY date_created DESC";
        }

        /// <summary>A new search empties the batch shown below.</summary>
        protected override void cmdBuscar_Click(object sender, EventArgs e)
        {
            // Clearing the detail also sends the next export back to the batch list, since
            // cmdExportar_Click exports the detail only while it holds a DataTable.
            gridDetalle.DataSource = null;
            base.cmdBuscar_Click(sender, e);
        }

        private void grid_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // A double click on the column header gives RowIndex -1.
            if (e.RowIndex < 0) return;
            DataTable detalle = new DetalleEmbarque_().ReturnList(grid.Rows[e.RowIndex].Cells["batch"].Value.ToString());
            // ReturnList gives null when the batch cannot be read, and the detail already shown is
            // left as it was.
            if (detalle == null) { RadMessageBox.Show("No se pudo leer el lote.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error); return; }
            gridDetalle.DataSource = detalle;
        }

        /// <summary>Exports the batch shown below when there is one, else the list of batches.</summary>
        protected override void cmdExportar_Click(object sender, EventArgs e)
        {
            if (gridDetalle.DataSource is DataTable detalle) Exportar.Guardar(detalle, "recepcion_devoluciones_detalle");
            else base.cmdExportar_Click(sender, e);
        }
    }
}
