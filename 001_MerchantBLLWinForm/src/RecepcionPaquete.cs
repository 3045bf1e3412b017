/*
 * Runs a scanning station that records returned packages into a batch. On load it creates a batch
 * code and fills the carrier and warehouse lists, each headed by a placeholder row with id 0. Each
 * Enter in the scan box checks the scanned text against rules for the selected carrier, extracts
 * the tracking number, rejects duplicates, inserts it under the current batch and refreshes the
 * grid and counter. Closing asks for confirmation, then a background worker finishes the batch in
 * the database. When it succeeds, the form resets with a new batch code. The text of BatchTxt is
 * the batch key shared by inserts and closing.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using MerchantBLLWinForm.Devoluciones.Repository;
using MerchantBLLWPF.Modelos;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.Devices;
using MySqlConnector;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

namespace MerchantBLLWinForm
{
    public partial class RecepcionPaquete : RadForm
    {
        /// <summary>
        /// Passed to every insert and sync call; stays 0 unless the caller sets it before scanning.
        /// </summary>
        public int User_ID { get; set; }
        public RecepcionPaquete()
        {
            this.InitializeComponent();
        }

        private void RecepcionPaquete_Load(object sender, EventArgs e)
        {
            try
            {
                //GENERACION LOTE
                int nRandom = 0;
                Random lobjRandom = new Random();
                // Next excludes its upper bound, so this gives five digits from 10000 to 99998.
                // Appending the eight-digit yyyyMMdd date makes a 13-character batch code.
                nRandom = lobjRandom.Next(10000, 99999);
                BatchTxt.Text = nRandom.ToString() + DateTime.Now.ToString("yyyyMMdd");

                TrackingNumberTXT.Focus();

                clsConexion mObjConexion = new clsConexion();
                // The UNION adds a row with carrier_id 0 as the prompt. The scan handler rejects
                // id 0, so a real carrier must be chosen before any scan is accepted.
                CarrierListCB.DataSource = mObjConexion.TraeDataTable(@"SELECT 0 AS carrier_id,'- Seleccione paqueteria -' AS carrier_name
            UNION
            SELECT carrier_id, carrier_name FROM carrier WHERE active = 1 order by carrier_name; ", new MySqlParameter[0], CommandType.Text);

                // The warehouse list uses the same id-0 prompt row and is limited to active
                // warehouses of type 1.
                WarehouseIdCB.DataSource = mObjConexion.TraeDataTable(@"SELECT 0 AS warehouse_id,'- Seleccione almacen -' AS reference
            UNION
            SELECT warehouse_id, reference FROM warehouse WHERE active=1 AND warehouse_type_id=1;", new MySqlParameter[0], CommandType.Text);


            }
            catch (Exception ex)
            {
                RadMessageBox.ShowInTaskbar = true;
                RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error);
            }
        }

        private void cmdCerrar_Click(object sender, EventArgs e)
        {
            // Only a Yes answer starts closing; No leaves the batch open for more scans.
            if (RadMessageBox.Show("¿Esta seguro que desea cerrar esta recepcion?", "Cerrar recepcion", MessageBoxButtons.YesNo, RadMessageIcon.Question) == DialogResult.Yes)
            {
                // The grid stays hidden behind the waiting bar until
                // bwSincroniza_RunWorkerCompleted makes it visible again.
                this.wbEspera.StartWaiting();
                this.wbEspera.Visible = true;
                this.gridDevoluciones.Visible = false;

                bwSincroniza.RunWorkerAsync();
            }
        }

        private void TrackingNumberTXT_KeyPress(object sender, KeyPressEventArgs e)
        {
            RadMessageBox.ShowInTaskbar = true;
            Audio player = new Audio();
            string strTrackingNumberCompleto, lstrBatch;
            RecepcionPaquetePre objRecepcion = new RecepcionPaquetePre();
            try
            {
                // Only Enter triggers processing; every other key reaches the text box unchanged,
                // so the scanner's trailing Enter ends each read.
                if (e.KeyChar == (char)13)
                {
                    // Text containing any of these words, in any letter case, is cleared silently:
                    // no error text, no sound, no insert.
                    if ((TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0) ||
                    (TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0) ||
                    (TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0) ||
                    (TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0) ||
                    (TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0) ||
                    (TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0))
                    {
                        TrackingNumberTXT.Text = String.Empty;
                        return;
                    }
                    else
                    {
                        // The previous error is cleared only here, so scans dropped by the word
                        // filter above leave it showing.
                        ErrorLbl.Text = String.Empty;

                        lstrBatch = BatchTxt.Text;
                        int CarrierId;
                        int WarehouseId;

                        // SelectedValue holds the ValueMember column (carrier_id or warehouse_id).
                        // A placeholder selection parses to 0 and is rejected just below. Any
                        // exception goes to the catch block, which plays the alarm and shows the
                        // message.
                        CarrierId = int.Parse(CarrierListCB.SelectedValue.ToString());
                        WarehouseId = int.Parse(WarehouseIdCB.SelectedValue.ToString());

                        int tamanoGuia = TrackingNumberTXT.Text.Length;

                        if (CarrierId == 0) throw new Exception("Seleccione paqueteria");
                        if (WarehouseId == 0) throw new Exception("Seleccione Almacen");

                        // The carrier id sets the required scan length and which part of the scan
                        // becomes the stored tracking number.
                        switch (CarrierId)
                        {
                            //ESTAFETA
                            case 36:
                                if (tamanoGuia == 15)
                                {
                                    // A 15-character scan loses its first character and last
                                    // three. Substring(1, 11) keeps indexes 1 through 11.
                                    strTrackingNumberCompleto = TrackingNumberTXT.Text.Substring(1, TrackingNumberTXT.Text.Length - 4);
                                }
                                else if (tamanoGuia == 32)
                                {
                                    // A 32-character scan keeps indexes 18 through 28, which is 11
                                    // characters.
                                    strTrackingNumberCompleto = TrackingNumberTXT.Text.Substring(18, 11);
                                }
                                else { 
                                    throw new Exception("Guia Invalida");
                                }
                                break;
                            //Blue Express
                            case 33:
                                if (tamanoGuia != 18) throw new Exception("Guia Invalida");
                                strTrackingNumberCompleto = TrackingNumberTXT.Text;
                                break;
                            //Cart
                            case 40:
                                if (tamanoGuia != 26) throw new Exception("Guia Invalida");

                                // A 26-character scan keeps indexes 11 through 22, which is 12
                                // characters.
                                strTrackingNumberCompleto = TrackingNumberTXT.Text.Substring(11, 12);
                                break;
                            //Coordinadora
                            case 54:
                                if (tamanoGuia != 12) throw new Exception("Guia Invalida");
                                strTrackingNumberCompleto = TrackingNumberTXT.Text;
                                break;
                            //Correo de Mexico
                            case 4:
                                if (tamanoGuia != 11) throw new Exception("Guia Invalida");

                                strTrackingNumberCompleto = TrackingNumberTXT.Text;
                                break;
                            //DHL - Amazon
                            case 37:
                            case 72:
                                if (tamanoGuia != 10) throw new Exception("Guia Invalida");

                                strTrackingNumberCompleto = TrackingNumberTXT.Text;
                                break;
                            //FedEx 
                            case 39:
                                if (tamanoGuia != 9) throw new Exception("Guia Invalida");
                                strTrackingNumberCompleto = TrackingNumberTXT.Text;
                                // The length check runs on the raw text, so a 9-character scan
                                // with letters in it is stored with fewer than 9 digits.
                                strTrackingNumberCompleto = Regex.Replace(strTrackingNumberCompleto, "[^0-9]", "");
                                break;
                            default:
                                // For any other carrier, a scan longer than 5 characters is stored
                                // unchanged.
                                if (tamanoGuia <= 5) throw new Exception("Guia Invalida");
                                strTrackingNumberCompleto = TrackingNumberTXT.Text;
                                break;
                        }

                        //validar duplicidad
                        if (!objRecepcion._validTrackingNumber(strTrackingNumberCompleto)) throw new Exception("Guia Duplicada");


                        clsConexion objConexion = new clsConexion();
                        // This runs only after the duplicate check passes. The scan is inserted
                        // under the current batch, carrier, warehouse and user. Sincronizacion
                        // then receives the grid by reference to refresh its rows, and the counter
                        // is read from those rows.
                        objRecepcion._Insert(lstrBatch, CarrierId, WarehouseId, this.User_ID, strTrackingNumberCompleto);
                        objRecepcion.Sincronizacion(lstrBatch, strTrackingNumberCompleto, this.User_ID, ref gridDevoluciones, CarrierId);
                        _getTotalShipmentManifest();

                        // Clearing the box and taking focus back readies the station for the next
                        // scan without a click.
                        TrackingNumberTXT.Text = "";
                        TrackingNumberTXT.Focus();
                    }
                }
            }
            catch (Exception ex)
            {
                // The alarm plays in the background so the handler returns at once. The rejected
                // scan is cleared so the next read starts in an empty box.
                player.Play(Properties.Resources.SmokeAlarm, AudioPlayMode.Background);
                ErrorLbl.Text = ex.Message;
                TrackingNumberTXT.Text = String.Empty;
                TrackingNumberTXT.Focus();
            }
        }

        private void _getTotalShipmentManifest()
        {
            // "N0" adds group separators and no decimals, for example 1234 becomes "1,234" under
            // an en-US culture.
            TotalCountTXT.Text = gridDevoluciones.Rows.Count.ToString("N0");
        }

        /// <summary>
        /// Called only after a successful close. It empties the grid and counter and makes a new
        /// batch code, so later scans go into a new batch.
        /// </summary>
        private void _restart()
        {
            this.TotalCountTXT.Text = "0";
            this.gridDevoluciones.Rows.Clear();
            this.ErrorLbl.Text = "";


            int nRandom = 0;
            Random lobjRandom = new Random();
            nRandom = lobjRandom.Next(10000, 99999);
            this.BatchTxt.Text = nRandom.ToString() + DateTime.Now.ToString("yyyyMMdd");
        }

        /// <summary>
        /// Runs on a worker thread. It loads the batch's manifest rows joined with carrier,
        /// warehouse and user names, then runs SP_ReturnManifest for the same batch. Any exception
        /// here reaches RunWorkerCompleted as e.Error.
        /// </summary>
        private void bwSincroniza_DoWork(object sender, DoWorkEventArgs e)
        {
            string lobjBatch = BatchTxt.Text;
            string lstrCarrier = CarrierListCB.Text;
            clsConexion objConexion = new clsConexion();
            DataTable dtBatch;

            string sqlURL = @"SELECT
            trackingnumber_return aS tracking_number,
            a.carrier_id,
            b.carrier_name,
            a.batch,
            c.reference,
            d.user_name,
            a.date_created,
            '' aS date_printed
            FROM
            return_manifest AS a
            INNER JOIN carrier AS b ON a.carrier_id = b.carrier_id
            INNER JOIN warehouse AS c ON a.warehouse_id = c.warehouse_id
            INNER JOIN `user` AS d ON a.user_id = d.user_id WHERE a.batch = @batch";

            dtBatch = objConexion.TraeDataTable(sqlURL,
                new MySqlParameter[] { new MySqlParameter("@batch", MySqlDbType.VarChar) { Value = lobjBatch } }, CommandType.Text);

            objConexion.EjecutaConsulta("SP_ReturnManifest",
                new MySqlParameter[] { new MySqlParameter("in_batch", MySqlDbType.VarChar) { Value = lobjBatch } }, CommandType.StoredProcedure);

            
        }

        /// <summary>
        /// On success the form resets. On failure e.Error is rethrown only so the catch shows its
        /// message, and the batch code is kept, so scanning continues into the same batch. In both
        /// cases the finally block shows the grid and hides the waiting bar.
        /// </summary>
        private void bwSincroniza_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            try
            {
                //Se ha generado una excepción desde  
                //el evento DoWork  
                if (e.Error == null)
                {
                    _restart();
                }
                else
                    throw e.Error;

            }
            catch (Exception ex)
            {
                RadMessageBox.ShowInTaskbar = true;
                RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error);
            }
            finally
            {
                this.wbEspera.Visible = false;
                this.gridDevoluciones.Visible = true;
            }
        }

        private void WarehouseIdCB_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {

        }

        private void CarrierListCB_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {

        }

        private void gridDevoluciones_Click(object sender, EventArgs e)
        {

        }
    }
}
