using System;
using System.Data;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Windows.Forms;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Xunit;

namespace MerchantBLLWinForm.Tests
{
    /// <summary>Marketplace and carrier calls against the local stand-in (stubs/Services, 127.0.0.1:8765).</summary>
    public class MarketplaceTests
    {
        static readonly clsConexion Cn = new clsConexion();
        static readonly Random Rnd = new Random();

        static void StandIn(string path, string json)
        {
            var host = new Uri(Cn.TraeDataTable("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MELI_API'", new MySqlParameter[0], CommandType.Text).Rows[0][0].ToString()).GetLeftPart(UriPartial.Authority);
            using (var wc = new WebClient()) { wc.Headers[HttpRequestHeader.ContentType] = "application/json"; wc.UploadString(host + "/" + path, json); }
        }

        /// <summary>
        /// Each order gets customer 27 and one line of product 77 with quantity 2. MAX picks the
        /// newest order if the reference was used before.
        /// </summary>
        static long Order(string reference, string tracking, string provider)
        {
            Cn.EjecutaConsulta("INSERT INTO sale_order_header (reference_order_number, customer_id, tracking_number, shipment_provider) VALUES (@r, 27, @t, @p)",
                new[] { new MySqlParameter("@r", reference), new MySqlParameter("@t", tracking), new MySqlParameter("@p", provider) }, CommandType.Text);
            var id = Convert.ToInt64(Cn.TraeDataTable("SELECT MAX(sale_order_id) FROM sale_order_header WHERE reference_order_number = @r", new[] { new MySqlParameter("@r", reference) }, CommandType.Text).Rows[0][0]);
            Cn.EjecutaConsulta("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@id, 77, 2)", new[] { new MySqlParameter("@id", id) }, CommandType.Text);
            return id;
        }

        [Fact]
        public void An_order_Mercado_Libre_does_not_know_is_an_error_and_has_no_label()
        {
            var ml = new mdlMercadoLibre();
            ml.Login();
            Assert.Null(ml.GetOrder("1"));
            var ex = Assert.Throws<Exception>(() => ml.GetShipmentInfo(1));
            Assert.Contains("not found", ex.Message);
            Assert.Equal("0", ml.GetLabelPDF("1", 0));
        }

        [Fact]
        public void Two_returned_parcels_are_received_in_the_screen_and_the_batch_is_closed()
        {
            // back is "4" plus ten digits, so it is eleven characters starting with "41". tracking
            // is "7", nine digits and "00", twelve characters in all.
            string order = Rnd.Next(100000000, 999999999).ToString(), back = "4" + Rnd.Next(1000000000, 2000000000), deprisa = "DP" + order, tracking = "7" + Rnd.Next(100000000, 999999999) + "00";
            var ml = Order(order, "MEL" + order, "MEL Distribution");
            // The Deprisa order stores "999" plus the tracking, not the bare tracking that is
            // scanned.
            var dp = Order(deprisa, "999" + tracking, "Deprisa");
            // The Mercado Libre order gets a claim whose return shipment and tracking number are
            // built from back.
            StandIn("meli/_setup/orders", "{\"id\":\"" + order + "\",\"claims\":[{\"id\":\"5" + order + "\",\"return_shipment_id\":\"" + back + "\",\"return_tracking_number\":\"MEL" + back + "\"}]}");
            StandIn("deprisa/_setup/shipments", "{\"tracking\":\"" + tracking + "\",\"reference\":\"" + deprisa + "\"}");
            // As MDIParent1's mnuNuevoRecepcionDevolucionesBeta_Click opens it.
            using (var f = new RecepcionPaquete { User_ID = 1, StartPosition = FormStartPosition.CenterParent })
            {
                // Show creates the controls so that their events run.
                f.Show();
                // Searches nested controls and takes the first match.
                Control C(string name) => f.Controls.Find(name, true)[0];
                // The batch number is captured before closing, since a new number is the sign that
                // the close has finished.
                var batch = C("BatchTxt").Text;
                ((Telerik.WinControls.UI.RadDropDownList)C("WarehouseIdCB")).SelectedValue = 1;
                // The last two guides are unknown to Deprisa and the marketplace: refused, not shown as received.
                foreach (var (carrier, scan, error) in new[] { (40, "DEPRISA0001" + tracking + "FIN", ""), (4, back, ""),
                    (40, "DEPRISA00016" + tracking.Substring(1) + "FIN", "No se encontro Guia"), (4, "5" + back.Substring(1), "No se encontro Guia") })
                {
                    ((Telerik.WinControls.UI.RadDropDownList)C("CarrierListCB")).SelectedValue = carrier;
                    C("TrackingNumberTXT").Text = scan;   // the scanner types the guide and Enter
                    // OnKeyPress is protected, so it is called by reflection to raise KeyPress
                    // with Enter ('\r'). The refused scans change one digit: 7 becomes 6 in the
                    // Deprisa guide, and 4 becomes 5 in back.
                    typeof(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(C("TrackingNumberTXT"), new object[] { new KeyPressEventArgs('\r') });
                    // An accepted scan leaves ErrorLbl empty.
                    Assert.Equal(error, C("ErrorLbl").Text);
                }
                var grid = (DataGridView)C("gridDevoluciones");
                // Only the two accepted guides are listed, in scan order. The Deprisa row holds
                // the bare tracking, without the "DEPRISA0001" and "FIN" around it.
                Assert.Equal(new[] { tracking, back }, grid.Rows.Cast<DataGridViewRow>().Select(r => r.Cells[1].Value.ToString()));
                // The click on cmdCerrar blocks while its confirmation box is open. This Windows
                // Forms timer keeps ticking inside that modal loop, finds the visible
                // RadMessageBoxForm, stops itself and clicks Yes through BeginInvoke.
                var answer = new Timer { Interval = 150 };
                answer.Tick += (s, e) => { var m = Application.OpenForms.Cast<Form>().LastOrDefault(x => x.Name == "RadMessageBoxForm" && x.Visible); if (m != null) { answer.Stop(); m.BeginInvoke(new Action(() => ((Button)m.Controls.Find("btnYes", true)[0]).PerformClick())); } };
                answer.Start();
                ((Button)C("cmdCerrar")).PerformClick();
                // Waits up to 20 seconds, pumping messages, until BatchTxt shows a new batch.
                for (var until = DateTime.Now.AddSeconds(20); C("BatchTxt").Text == batch && DateTime.Now < until; System.Threading.Thread.Sleep(20)) Application.DoEvents();
                Assert.Equal(0, grid.Rows.Count);
                // Only synced manifest rows (date_sync set) of the closed batch, in scan order.
                var rows = Cn.TraeDataTable("SELECT h.sale_order_id, h.status_id FROM return_manifest m JOIN return_header h ON h.id_return = m.id_return WHERE m.batch = @b AND m.date_sync IS NOT NULL ORDER BY m.id",
                    new[] { new MySqlParameter("@b", batch) }, CommandType.Text);
                // Both return headers point at their orders and have status_id 2, Deprisa first
                // because it was scanned first.
                Assert.Equal(new[] { dp + " 2", ml + " 2" }, rows.Rows.Cast<DataRow>().Select(r => r[0] + " " + r[1]));
            }
        }
    }
}
