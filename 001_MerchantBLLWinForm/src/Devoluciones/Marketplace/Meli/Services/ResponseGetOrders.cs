using System.Collections.Generic;

namespace MerchantBLLWinForm.Devoluciones.Marketplace.Meli.Services
{
    /// <summary>The order answer: the claims (mediations) opened on it.</summary>
    public class ResponseGetOrders
    {
        public long id { get; set; }
        public Buyer buyer { get; set; }
        public List<Mediation> mediations { get; set; } = new List<Mediation>();
    }

    public class Mediation
    {
        public long id { get; set; }
    }
}
