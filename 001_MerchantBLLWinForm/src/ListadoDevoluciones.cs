/*
 * Gives the shared search screen its returns query and the export file name. The base form binds
 * @d1, @d2, @s and @l and runs the query.
 */
namespace MerchantBLLWinForm
{
    /// <summary>
    /// The returns list: one row per return line (return_header + return_detail) registered between
    /// two dates, with the order, product, status, reason and the return guide received for it.
    /// </summary>
    public partial class ListadoDevoluciones : ListadoBusqueda
    {
        public ListadoDevoluciones()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Unidad keeps the base value, so the result caption counts "registros".
        /// </summary>
        protected override string NombreExportar => "devoluciones";

        protected override string Consulta(string buscar)
        {
            // Every join is LEFT, so a return with no detail, status, reason, product or manifest
            // row still appears, with nulls in those columns. A return with two detail lines and
            // two manifest rows gives four rows.
            string sql = @"SELECT rh.id_return, rh.date_created, rh.sale_order_id, soh.reference_order_number, rs.return_status_name, rr.reason_name,
                p.seller_sku, p.product_name, rd.quantity, rm.trackingnumber_return, rm.batch, rm.date_sync
                FROM return_header rh
                LEFT JOIN return_detail rd ON rd.id_return = rh.id_return
                LEFT JOIN return_status rs ON rs.id = rh.status_id
                LEFT JOIN return_reason rr ON rr.id = rh.return_reason_id
                LEFT JOIN product p ON p.product_id = rd.product_id
                LEFT JOIN sale_order_header soh ON soh.sale_order_id = rh.sale_order_id
                LEFT JOIN return_manifest rm ON rm.id_return = rh.id_return
                WHERE rh.date_created >= @d1 AND rh.date_created < @d2";
            // @s must equal the order id exactly. @l is the text wrapped in %, so "AB1" matches
            // the SKU "XAB12" and any reference or tracking number containing it.
            if (buscar != "")
                sql += " AND (rh.sale_order_id = @s OR soh.reference_order_number LIKE @l OR rm.trackingnumber_return LIKE @l OR p.seller_sku LIKE @l)";
            return sql + " ORDER BY rh.date_created DESC";
        }
    }
}
