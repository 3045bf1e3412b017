/*
 * Edits a sale order's payments in an in-memory table that the caller shares. Load fills the
 * payment-type list and, when no table was handed in, builds one from the saved rows. Agregar and
 * Eliminar change the table, and each is followed by Recalcula, which shows the total, paid and
 * remaining amounts and offers the remainder as the next amount. Aceptar closes only when the paid
 * sum equals Total to two decimals. The form only reads from the database.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using MerchantBLLWPF.Modelos;
using MySqlConnector;

namespace MerchantBLLWPF.Formas
{
    /// <summary>
    /// Payments of a sale order. SaleOrderFormfrm hands in SaleOrderID, Total, UserId and its dtPagos
    /// (Nothing the first time: then the order's saved sale_order_pays rows are loaded) and takes back
    /// dtPagos (columns FormaPago = payment_id, payment_name, mount), which it saves with the order, and
    /// PagosAgregados: true only when the payments were accepted and add up to Total.
    /// </summary>
    public partial class SaleOrderPays : Form
    {
        public int SaleOrderID { get; set; }
        public double Total { get; set; }
        public int UserId { get; set; }
        public DataTable dtPagos { get; set; }
        public bool PagosAgregados { get; private set; }

        public SaleOrderPays()
        {
            InitializeComponent();
        }

        private void SaleOrderPays_Load(object sender, EventArgs e)
        {
            var cn = new clsConexion();
            cmbFormaPago.DataSource = cn.TraeDataTable("SELECT payment_id, payment_name FROM sale_order_payment_list ORDER BY payment_name", null, CommandType.Text);
            cmbFormaPago.DisplayMember = "payment_name";
            cmbFormaPago.ValueMember = "payment_id";
            // When the caller passes back its earlier table, the database is not read again, so
            // unsaved edits survive reopening the form.
            if (dtPagos == null)
            {
                dtPagos = new DataTable("dtPagos");
                dtPagos.Columns.Add("FormaPago", typeof(int));
                dtPagos.Columns.Add("payment_name", typeof(string));
                dtPagos.Columns.Add("mount", typeof(decimal));
                var saved = cn.TraeDataTable("SELECT p.payment_id, l.payment_name, p.mount FROM sale_order_pays p LEFT JOIN sale_order_payment_list l ON l.payment_id = p.payment_id WHERE p.sale_order_id = @sale_order_id ORDER BY p.id",
                    new[] { new MySqlParameter("@sale_order_id", SaleOrderID) }, CommandType.Text);
                foreach (DataRow r in saved.Rows) dtPagos.Rows.Add(r["payment_id"], r["payment_name"], r["mount"]);
            }
            dgvPagos.DataSource = dtPagos;
            Recalcula();
        }

        /// <summary>
        /// Skips deleted rows, because reading a field of a deleted row throws, and skips null
        /// amounts.
        /// </summary>
        private decimal Pagado() => dtPagos.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted && r["mount"] != DBNull.Value).Sum(r => Convert.ToDecimal(r["mount"]));

        private void Recalcula()
        {
            // Total 100.50 with 60 paid gives 40.50, which is put in txtMonto as "40.50". When the
            // order is fully paid or overpaid, the box is left empty.
            decimal restante = Math.Round((decimal)Total - Pagado(), 2);
            lblResumen.Text = $"Total: {Total:#,0.00}   Pagado: {Pagado():#,0.00}   Restante: {restante:#,0.00}";
            txtMonto.Text = restante > 0 ? restante.ToString("0.00") : "";
        }

        private void btnAgregar_Click(object sender, EventArgs e)
        {
            // Parses with the current culture and rejects zero and negative amounts.
            if (!decimal.TryParse(txtMonto.Text, out decimal monto) || monto <= 0)
            {
                MessageBox.Show("El importe no es valido.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            if (cmbFormaPago.SelectedValue == null)
            {
                MessageBox.Show("Seleccione la forma de pago.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // Values go in column order FormaPago, payment_name, mount. The name is the combo's
            // displayed text.
            dtPagos.Rows.Add(Convert.ToInt32(cmbFormaPago.SelectedValue), cmbFormaPago.Text, monto);
            Recalcula();
        }

        private void btnEliminar_Click(object sender, EventArgs e)
        {
            // ToList copies the selection first, because deleting rows changes SelectedRows during
            // the loop.
            foreach (DataGridViewRow row in dgvPagos.SelectedRows.Cast<DataGridViewRow>().ToList())
                if (row.DataBoundItem is DataRowView v) v.Row.Delete();
            // Removes the deleted rows for good, so neither Pagado nor the caller sees them. It
            // also marks every remaining row Unchanged.
            dtPagos.AcceptChanges();
            Recalcula();
        }

        private void btnAceptar_Click(object sender, EventArgs e)
        {
            // Both sides are rounded first. A Total of 99.999 becomes 100.00, so payments summing
            // to 100 are accepted.
            if (Math.Round(Pagado(), 2) != Math.Round((decimal)Total, 2))
            {
                MessageBox.Show("El importe pagado no coincide con el total.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            PagosAgregados = true;
            Close();
        }

        private void btnCancelar_Click(object sender, EventArgs e)
        {
            // Rows added or removed stay in dtPagos, which is the caller's table when one was
            // passed in. PagosAgregados being false is the only sign of cancelling.
            PagosAgregados = false;
            Close();
        }
    }
}
