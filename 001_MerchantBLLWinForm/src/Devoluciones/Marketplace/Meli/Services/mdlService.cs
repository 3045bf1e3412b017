/*
 * Plain data classes that Newtonsoft.Json fills from marketplace API JSON, with snake_case
 * properties named after the JSON keys. Members typed object or List<object> take whatever JSON
 * value arrives, without conversion.
 */
using System.Collections.Generic;

namespace MerchantBLLWinForm.Devoluciones.Marketplace.Meli.Services;

    public class AtmTransferReference
    {
        public object transaction_id { get; set; }

        public string company_id { get; set; }
    }

    public class Buyer
    {
        public int id { get; set; }

        public string nickname { get; set; }

        public string first_name { get; set; }

        public string last_name { get; set; }

        public object user_type { get; set; }

        public List<object> tags { get; set; }

        public List<object> internal_tags { get; set; }

        public object status { get; set; }

        public List<object> buy_restrictions { get; set; }

        public bool multi_warehouse { get; set; }
    }
