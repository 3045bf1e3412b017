// Stand-in for the AutoFactura (AF) invoicing service: POST /autofactura/facturar with a form body
// "ref=...&items[n][stock_id]=...&items[n][description]=...&items[n][price]=...&items[n][discount]=...&items[n][qty]=...".
// It makes one invoice per new ref (folio and total computed from the items, 16% IVA) and refuses repeated refs and bad lines.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Web;

namespace StandIn
{
    public static class AutoFactura
    {
        /// <summary>
        /// Refs and the folio counter live only in memory here, so a restart forgets every invoice
        /// and numbering starts again at AF-000001. A real invoicing service keeps its invoices.
        /// </summary>
        static readonly Dictionary<string, string> Invoiced = new Dictionary<string, string>();  // ref -> folio
        static int nextFolio = 1;

        public static bool Handle(Call call)
        {
            if (!call.Path.StartsWith("/autofactura/")) return false;
            if (call.Method != "POST") { call.Json(405, new { msg = "ERROR: metodo no permitido" }); return true; }
            var form = HttpUtility.ParseQueryString(call.Body ?? "");
            var reference = form["ref"];
            var errors = new List<string>();
            if (string.IsNullOrWhiteSpace(reference)) errors.Add("falta ref");
            var items = Enumerable.Range(0, 100).Where(n => form[$"items[{n}][stock_id]"] != null).ToList();
            if (items.Count == 0) errors.Add("sin partidas");
            double subtotal = 0;
            foreach (var n in items)
            {
                bool ok = double.TryParse(form[$"items[{n}][price]"], NumberStyles.Float, CultureInfo.InvariantCulture, out var price);
                ok &= int.TryParse(form[$"items[{n}][qty]"], out var qty);
                double.TryParse(form[$"items[{n}][discount]"], NumberStyles.Float, CultureInfo.InvariantCulture, out var discount);
                if (!ok || price <= 0 || qty <= 0) errors.Add($"partida {n}: precio o cantidad invalidos");
                else if (string.IsNullOrWhiteSpace(form[$"items[{n}][stock_id]"])) errors.Add($"partida {n}: falta clave de producto");
                else subtotal += price * qty - discount;
            }
            lock (Invoiced)
            {
                if (reference != null && Invoiced.TryGetValue(reference, out var folio)) errors.Add($"la referencia {reference} ya fue facturada con folio {folio}");
                if (errors.Count > 0) { call.Json(200, new { msg = "ERROR: " + string.Join("; ", errors) }); return true; }
                var nuevo = "AF-" + (nextFolio++).ToString("000000");
                Invoiced[reference] = nuevo;
                call.Json(200, new { msg = $"OK: factura {nuevo} total {(subtotal * 1.16).ToString("0.00", CultureInfo.InvariantCulture)}", folio = nuevo });
            }
            return true;
        }
    }
}
