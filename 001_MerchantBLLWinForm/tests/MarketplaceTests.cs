using System;
using System.Data;
using System.Net;
using MerchantBLLWinForm.Devoluciones.Marketplace.Meli;
using MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Model;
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

        static long Order(string reference, string tracking, string provider)
        {
            Cn.EjecutaConsulta("INSERT INTO sale_order_header (reference_order_number, customer_id, tracking_number, shipment_provider) VALUES (@r, 27, @t, @p)",
                new[] { new MySqlParameter("@r", reference), new MySqlParameter("@t", tracking), new MySqlParameter("@p", provider) }, CommandType.Text);
            var id = Convert.ToInt64(Cn.TraeDataTable("SELECT MAX(sale_order_id) FROM sale_order_header WHERE reference_order_number = @r", new[] { new MySqlParameter("@r", reference) }, CommandType.Text).Rows[0][0]);
            Cn.EjecutaConsulta("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@id, 77, 2)", new[] { new MySqlParameter("@id", id) }, CommandType.Text);
            return id;
        }

        static DataTable Returns(long saleOrderId) => Cn.TraeDataTable(
            "SELECT h.tracking_number, d.product_id, d.quantity FROM return_header h JOIN return_detail d ON d.id_return = h.id_return WHERE h.sale_order_id = @id",
            new[] { new MySqlParameter("@id", saleOrderId) }, CommandType.Text);

        [Fact]
        public void A_returned_Mercado_Libre_parcel_writes_the_return_of_its_order()
        {
            string order = Rnd.Next(100000000, 999999999).ToString(), back = Rnd.Next(100000000, 999999999).ToString();
            var id = Order(order, "MEL" + order, "MEL Distribution");
            StandIn("meli/_setup/orders", "{\"id\":\"" + order + "\",\"shipment\":{\"id\":\"4" + order + "\"},\"claims\":[{\"id\":\"5" + order + "\",\"return_shipment_id\":\"" + back + "\",\"return_tracking_number\":\"MEL" + back + "\"}]}");
            new mdlMeli(Cn).GetShipment(back);
            var r = Returns(id);
            Assert.Equal(1, r.Rows.Count);
            Assert.Equal(back, r.Rows[0]["tracking_number"]);   // a MEL tracking number is replaced by the shipment id
            Assert.Equal(2, Convert.ToInt32(r.Rows[0]["quantity"]));
        }

        [Fact]
        public void A_returned_Deprisa_parcel_writes_the_return_of_its_order()
        {
            string order = "DP" + Rnd.Next(100000, 999999), tracking = Rnd.Next(100000000, 999999999).ToString();
            var id = Order(order, "999" + tracking, "Deprisa");
            StandIn("deprisa/_setup/shipments", "{\"tracking\":\"" + tracking + "\",\"reference\":\"" + order + "\"}");
            new mdlDeprisa(Cn).DeprisaReturn(tracking);
            Assert.Equal(tracking, Returns(id).Rows[0]["tracking_number"]);
        }

        [Fact]
        public void Refreshing_a_Mercado_Libre_order_writes_its_shipping_status_and_tracking()
        {
            var order = Rnd.Next(100000000, 999999999).ToString();
            Order(order, null, null);
            StandIn("meli/_setup/orders", "{\"id\":\"" + order + "\",\"buyer_id\":555,\"shipment\":{\"id\":\"4" + order + "\",\"status\":\"shipped\",\"substatus\":\"in_hub\",\"tracking_number\":\"TN" + order + "\",\"tracking_method\":\"Estafeta Estándar Domicilio\"}}");
            var ml = new mdlMercadoLibre();
            ml.Login();
            var p = ml.GetOrder(order);
            ml.ActualizaEstatus(p, ml.GetShipmentInfo(p.shipping.id));
            var h = Cn.TraeDataTable("SELECT shipping_status, tracking_number, shipment_provider, shipping_id_number FROM sale_order_header WHERE reference_order_number = @r", new[] { new MySqlParameter("@r", order) }, CommandType.Text).Rows[0];
            Assert.Equal("shipped", h["shipping_status"]);
            Assert.Equal("TN" + order, h["tracking_number"]);
            Assert.Equal("4" + order, h["shipping_id_number"]);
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
        public void The_Mercado_Envios_label_is_cut_to_4x6_out_of_the_sheet()
        {
            var order = Rnd.Next(100000000, 999999999).ToString();
            StandIn("meli/_setup/orders", "{\"id\":\"" + order + "\",\"shipment\":{\"id\":\"4" + order + "\",\"tracking_number\":\"MEL" + order + "\"}}");
            var ml = new mdlMercadoLibre();
            ml.Login();
            var sheet = ml.GetLabelPDF("4" + order, 0);
            var label = new iTextSharp.text.pdf.PdfReader(Convert.FromBase64String(ml.ManipulatePdfMEL(sheet, 0)));
            Assert.Equal(288, label.GetPageSize(1).Width, 0);
            Assert.Equal(432, label.GetPageSize(1).Height, 0);
        }
    }
}
