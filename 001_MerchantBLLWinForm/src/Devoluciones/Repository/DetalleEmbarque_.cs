/*
 * Loads the return manifest detail of one batch as a DataTable whose columns use readable aliases.
 * ReturnList opens its own connection and runs one parameterized query. It keeps the result in the
 * DataTable property and also returns it.
 */
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using System;
using System.Data;


namespace MerchantBLLWinForm.Devoluciones.Repository;

public class DetalleEmbarque_
{
    /// <summary>
    /// Result of the last successful ReturnList call. It stays unchanged when the query throws.
    /// </summary>
    public DataTable DataTable { get; set; }

    /// <summary>
    /// Returns null instead of throwing when the query fails, so callers must check for null.
    /// </summary>
    public DataTable ReturnList(string Batch)
    {
        clsConexion _cn = new clsConexion();
        try
        {
            // The inner joins drop manifest rows whose carrier or user is missing. The left joins
            // keep rows that have no return yet, with their return, product and order columns
            // null. A return with several detail lines yields one row per line, so two products
            // give two rows with the same Dev_ID and RMID.
            DataTable = _cn.TraeDataTable(@"SELECT
	                                                rm.trackingnumber_return as 'NoGuia',
	                                                c.carrier_name as 'Paqueteria',
	                                                rm.batch,
	                                                u.user_name as 'UsuarioRecepcion',
	                                                rm.date_created as 'FechaRecepcion',
	                                                rm.date_sync as 'FechaSync',
	                                                rm.id_return as 'Dev_ID',
                                                    rs.return_status_name as 'DevEstatus',
	                                                rh.sale_order_id as 'SO_iD',
	                                                rd.product_id as 'SKU',
	                                                p.seller_sku as 'SellerSku',
	                                                s.supplier_name as 'Proveedor',
	                                                rd.quantity as 'Cantidad',
	                                                p.is_kit as 'is_kit',
	                                                rr.reason_name as 'MotivoDevolucion',
	                                                soh.carrier_shipping_status as 'UltimoEstatusPaqueteria',
                                                    rm.id as 'RMID'
                                                FROM	
	                                                return_manifest AS rm 
                                                INNER JOIN	carrier as c on c.carrier_id = rm.carrier_id
                                                INNER JOIN `user` as u on u.user_id = rm.user_id
                                                LEFT JOIN return_header as rh on rh.id_return = rm.id_return
                                                LEFT JOIN return_detail as rd on rd.id_return = rh.id_return
                                                LEFT JOIN return_status as rs on rs.id = rh.status_id
                                                LEFT JOIN product as p on p.product_id = rd.product_id
                                                LEFT JOIN supplier as s on s.supplier_id = p.supplier_id
                                                LEFT JOIN return_reason as rr on rr.id = rh.return_reason_id
                                                LEFT JOIN sale_order_header as soh on soh.sale_order_id = rh.sale_order_id
                                                WHERE
	                                                rm.batch = @batch", new MySqlParameter[] { new MySqlParameter("@batch", Batch) }, CommandType.Text);
            return DataTable;
        }
        catch (Exception)
        {
            return null;
        }
    }
}
