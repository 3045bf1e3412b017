/*
 * Nested classes mirror the reply's JSON, so the expected delivery sits at
 * shipping.lead_time.estimated_delivery_time.date. Any level not set is null, and a date that is
 * never set stays default(DateTime).
 */
using System;

namespace MerchantBLLWinForm.Devoluciones.Marketplace.Meli.Services.Return
{
    /// <summary>The claim's return answer: the return shipment and its expected delivery.</summary>
    public class ResponseReturn
    {
        public Shipping shipping { get; set; }
    }

    public class Shipping
    {
        public long id { get; set; }
        public string tracking_number { get; set; }
        public LeadTime lead_time { get; set; }
    }

    public class LeadTime
    {
        public EstimatedDeliveryTime estimated_delivery_time { get; set; }
    }

    public class EstimatedDeliveryTime
    {
        public DateTime date { get; set; }
    }
}
