/*
 * Handles reception of returned packages by tracking number. It checks that a number is not
 * already registered, inserts it into return_manifest, and syncs it. Sincronizacion first calls
 * the carrier API through mdlMeli for carrier 4 or mdlDeprisa for carrier 40, then runs
 * SP_ReturnRecepcionSync. It then adds a five-value grid row: forward tracking, return tracking,
 * carrier name, seller SKU and quantity.
 */
using MerchantBLLWinForm.Devoluciones.Marketplace.Meli;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using System;
using System.Data;
using Telerik.WinControls.UI;
namespace MerchantBLLWinForm.Devoluciones.Repository
{
    public class RecepcionPaquetePre
    {
        /// <summary>
        /// Returns true when no return_manifest row has this tracking number. A null number is
        /// looked up as an empty string.
        /// </summary>
        public bool _validTrackingNumber(object tracking_number)
        {
            clsConexion _cn = new clsConexion();
            DataTable dataTable = _cn.TraeDataTable("SELECT COUNT(id) FROM return_manifest WHERE trackingnumber_return = @trackingnumber_return", new MySqlParameter[] { new MySqlParameter("@trackingnumber_return", tracking_number != null ? tracking_number.ToString() : "") }, CommandType.Text);
            // An empty result is treated as not valid.
            if(dataTable.Rows.Count == 0) {return false;}
            return int.Parse(dataTable.Rows[0][0].ToString()) > 0 ? false : true;
        }

        /// <summary>
        /// Opens its own connection. date_created is set by the server's NOW(), and date_sync is
        /// left NULL.
        /// </summary>
        public void _Insert(string batch,int carrier_id,int warehouse_id,int User_ID,string Tracking_number)
        {
            clsConexion _cn = new clsConexion();
            _cn.EjecutaConsulta(@"INSERT INTO return_manifest (batch, carrier_id, warehouse_id, user_id, date_created, date_sync, trackingnumber_return) VALUES (@batch, @carrier_id, @warehouse_id, @user_id, NOW(), NULL, @trackingnumber_return)",
                new MySqlParameter[] { new MySqlParameter("@batch", batch), new MySqlParameter("@carrier_id", carrier_id), new MySqlParameter("@warehouse_id", warehouse_id), new MySqlParameter("@user_id", User_ID), new MySqlParameter("@trackingnumber_return", Tracking_number) }
                        , CommandType.Text);
        }

        /// <summary>
        /// Exceptions from the carrier lookups are not caught here, so a failed lookup skips the
        /// stored procedure and the grid row. Any other carrier id goes straight to
        /// SP_ReturnRecepcionSync.
        /// </summary>
        public void Sincronizacion(string batch, string tracking_number, int User_ID, ref RadGridView dataGridView,int carrier_id)
        {
            clsConexion _cn = new clsConexion();
            mdlMeli mdlMeli = new mdlMeli(_cn);
            Paquetera.Deprisa.Model.mdlDeprisa _mdlDeprisa = new Paquetera.Deprisa.Model.mdlDeprisa(_cn);
            switch (carrier_id)
            {
                case 4:
                    {
                        mdlMeli.GetShipment(tracking_number);
                    }
                    break;
                case 40:
                    {
                        _mdlDeprisa.DeprisaReturn(tracking_number);
                    }
                    break;
            }
            // Runs after the carrier lookup has written its data. User_ID is sent as text.
            _cn.EjecutaConsulta(@"Call SP_ReturnRecepcionSync(@batch, @tracking_number, @user_id)"
                            , new MySqlParameter[] { new MySqlParameter("@batch", batch), new MySqlParameter("@tracking_number", tracking_number), new MySqlParameter("@user_id", User_ID.ToString()) }
                            , CommandType.Text);

            string trackingNumber_return;
            string trackingNumber_forward;
            string carrierName;
            string seller_sku;
            string quantity;
            object[] someData;
            DataTable dataTable = _cn.TraeDataTable("Call SP_Sync_InfoProduct(@tracking_number)",
                new MySqlParameter[] { new MySqlParameter("@tracking_number", tracking_number) }, CommandType.Text);

                try
                {
                    // Without product info, the row shows the scanned number as forward tracking,
                    // "NA" as return tracking, and blanks elsewhere.
                    if(dataTable.Rows.Count > 0)
                    {
                    trackingNumber_forward = dataTable.Rows[0]["trackingNumber_forward"].ToString();
                    trackingNumber_return = dataTable.Rows[0]["trackingNumber_return"].ToString();
                    carrierName = dataTable.Rows[0]["carrierName_return"].ToString();
                    seller_sku = dataTable.Rows[0]["seller_sku"].ToString();
                    quantity = dataTable.Rows[0]["quantity"].ToString();
                    someData = new string[] { trackingNumber_forward, trackingNumber_return, carrierName, seller_sku, quantity };
                    }
                else
                    {
                        carrierName = "";
                        seller_sku = "";
                       quantity = "";
                    trackingNumber_return = "NA";
                    trackingNumber_forward = tracking_number;
                    someData = new string[] { tracking_number, trackingNumber_return, carrierName, seller_sku, quantity };
                }
                    dataGridView.Rows.Add(someData);
                }
                catch (Exception)
                {

                    // If reading the columns or adding the row throws, a fallback row with "NA"
                    // and dashes is added instead.
                    string[] somedata2 = new string[] { tracking_number, "NA", "---", "---", "---" };
                    dataGridView.Rows.Add(somedata2); 
                }
        }
    }
}
