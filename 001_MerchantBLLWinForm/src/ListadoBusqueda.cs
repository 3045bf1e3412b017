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
    /// The library's list screens: a search text and two dates (the last week at first) over a grid,
    /// Buscar and Exportar. Each screen gives its query, which reads the dates as @d1 (from) and @d2
    /// (the day after "Hasta") and the text as @s (as it is) and @l (inside a LIKE).
    /// </summary>
    public abstract partial class ListadoBusqueda : RadForm
    {
        public int User_ID { get; set; }
        public DataTable Datos { get; private set; }

        protected ListadoBusqueda()
        {
            this.InitializeComponent();
        }

        /// <summary>The screen's query for the search text (already trimmed).</summary>
        protected abstract string Consulta(string buscar);
        /// <summary>What the result caption counts.</summary>
        protected virtual string Unidad => "registros";
        /// <summary>The start of the exported file's name.</summary>
        protected abstract string NombreExportar { get; }

        private void ListadoBusqueda_Load(object sender, EventArgs e)
        {
            dtpDesde.Value = DateTime.Today.AddDays(-7);
            dtpHasta.Value = DateTime.Today;
        }

        protected virtual void cmdBuscar_Click(object sender, EventArgs e)
        {
            try
            {
                string buscar = txtBuscar.Text.Trim();
                Datos = new clsConexion().TraeDataTable(Consulta(buscar), new MySqlParameter[] {
                    new MySqlParameter("@d1", dtpDesde.Value.Date), new MySqlParameter("@d2", dtpHasta.Value.Date.AddDays(1)),
                    new MySqlParameter("@s", buscar), new MySqlParameter("@l", "%" + buscar + "%") }, CommandType.Text);
                grid.DataSource = Datos;
                GroupBox1.Text = "Busqueda - Resultado: " + Datos.Rows.Count.ToString("N0") + " " + Unidad;
            }
            catch (Exception ex)
            {
                RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error);
            }
        }

        protected virtual void cmdExportar_Click(object sender, EventArgs e)
        {
            Exportar.Guardar(Datos, NombreExportar);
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
