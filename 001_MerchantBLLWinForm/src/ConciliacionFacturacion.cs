using System;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Invoicing reconciliation: each sale order made between two dates beside what Siigo invoiced
    /// for it (tbl_Siigo_Request, Tipo_Documento 1 invoice, 0 credit note). diferencia is the sale
    /// total less invoices plus credit notes; "Solo diferencias" keeps the orders where it isn't 0.
    /// </summary>
    public partial class ConciliacionFacturacion : ListadoBusqueda
    {
        public ConciliacionFacturacion()
        {
            this.InitializeComponent();
        }

        protected override string Unidad => "ordenes";
        protected override string NombreExportar => "conciliacion_facturacion";

        private void ConciliacionFacturacion_Load(object sender, EventArgs e)
        {
            dtpDesde.Value = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);
        }

        protected override string Consulta(string buscar)
        {
            // The request table holds one row per invoiced item with the document total on each,
            // so each document is counted once.
            string sql = @"SELECT h.sale_order_id, h.reference_order_number, h.date_add, c.customer_name, h.total_price_tax_inc AS total_venta,
                IFNULL(SUM(CASE WHEN f.Tipo_Documento = 1 THEN f.total END), 0) AS total_facturado,
                IFNULL(SUM(CASE WHEN f.Tipo_Documento = 0 THEN f.total END), 0) AS total_notas_credito,
                GROUP_CONCAT(f.document_name) AS documentos,
                h.total_price_tax_inc - IFNULL(SUM(CASE WHEN f.Tipo_Documento = 1 THEN f.total END), 0)
                    + IFNULL(SUM(CASE WHEN f.Tipo_Documento = 0 THEN f.total END), 0) AS diferencia
                FROM sale_order_header h
                LEFT JOIN customer c ON c.customer_id = h.customer_id
                LEFT JOIN (SELECT sale_order_id, Tipo_Documento, document_name, MAX(total) AS total FROM tbl_Siigo_Request
                    GROUP BY sale_order_id, Tipo_Documento, document_name) f ON f.sale_order_id = h.sale_order_id
                WHERE h.date_add >= @d1 AND h.date_add < @d2";
            if (buscar != "")
                sql += " AND (h.sale_order_id = @s OR h.reference_order_number LIKE @l OR c.customer_name LIKE @l)";
            sql += " GROUP BY h.sale_order_id, h.reference_order_number, h.date_add, c.customer_name, h.total_price_tax_inc";
            if (chkDiferencias.Checked) sql += " HAVING ABS(diferencia) >= 0.01";
            return sql + " ORDER BY h.date_add";
        }
    }
}
