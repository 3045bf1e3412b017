namespace MerchantBLLWinForm.Devoluciones.Marketplace.Meli.Services.Shipment
{
    /// <summary>The shipment answer: the order the shipment belongs to.</summary>
    public class ResponseShipment
    {
        public long id { get; set; }
        public long order_id { get; set; }
    }
}
