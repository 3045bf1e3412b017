' Shows a product inventory report in a grid. The search path runs the SQL text built by
' ObtenerQueryMX through ModelMain._GetDataSet and binds the first returned table to
' DataGridView1. The query text carries no WHERE clause of its own: the loader appends an
' always-true condition and an ORDER BY, so the builder and the loader must agree on how the text
' ends. The grid is cleared and its columns are rebuilt on every load, so repeated searches do not
' stack columns or bindings.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Public Class ReportInventoryList

    ''' <summary>
    ''' Holds no code, so no query runs when the form opens.
    ''' </summary>
    Private Sub ReportInventoryList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

    End Sub

    ''' <summary>
    ''' Delegates to the loader with no arguments. The loader reads no filter input, so every search
    ''' returns the same unfiltered list.
    ''' </summary>
    Private Sub SearchButton()

        Call Me._LoadDataGridViewReportList()

    End Sub

    ''' <summary>
    ''' Resets the grid, posts a status message, builds the SQL, fetches the data set, defines the
    ''' columns and binds, in that order. _GetDataSet returns the data directly, so the form waits
    ''' on this call until the query finishes.
    ''' </summary>
    Private Sub _LoadDataGridViewReportList()

        ' A new command is made on each call and only its CommandText is set here; opening and
        ' using a connection is left to ModelMain._GetDataSet.
        Dim LSQLCommand As New MySqlConnector.MySqlCommand
        Dim LDataSet As DataSet

        ' Columns are cleared and the grid is unbound before ColumnCount is set below. A standard
        ' DataGridView rejects ColumnCount changes while a DataSource is set, and columns from an
        ' earlier search would otherwise remain.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' The status text on the MDI parent is set before the blocking fetch, and this method does
        ' not change it again afterwards.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The builder's text ends with a closing parenthesis, so WHERE can follow with no space.
        ' 1=1 is always true, which lets more conditions be appended as " AND ..." without
        ' checking whether one is the first.
        LSQLCommand.CommandText = Me.ObtenerQueryMX() + "WHERE 1=1"

        ' Sorts by the second selected column, which in ObtenerQueryMX is pi_a.class; reordering
        ' that SELECT list changes the sort key.
        LSQLCommand.CommandText += " ORDER BY 2"
        ' ds_productList is the name passed for the result table, but the binding below reads
        ' Tables(0) by position, so at least one table must come back.
        LDataSet = ModelMain._GetDataSet(LSQLCommand, "ds_productList")

        ' With auto-generation off, only the columns defined here are shown. The query's other
        ' fields stay in the DataTable but get no column.
        DataGridView1.AutoGenerateColumns = False
        ' Creates 12 unbound columns. Only index 1 is given a DataPropertyName below, so index 0
        ' and indexes 2 to 11 show empty cells on every row.
        DataGridView1.ColumnCount = 12
        DataGridView1.Columns(1).Name = "product_id"
        ' The header reads SKU while the value shown is product_id, not the seller_sku field the
        ' query also returns.
        DataGridView1.Columns(1).HeaderText = "SKU"
        ' Must match the query's product_id alias exactly for values to appear in this column.
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).ReadOnly = True

        ' Bound last, after the column layout exists, so with auto-generation off the binding
        ' fills the configured column instead of adding new ones.
        DataGridView1.DataSource = LDataSet.Tables(0)

    End Sub
    
    ''' <summary>
    ''' Returns the report SELECT without WHERE or ORDER BY; the caller appends those. Rows come
    ''' from product, and every stock subquery is grouped by product_id, so each one matches at most
    ''' one row per product and cannot multiply product rows.
    ''' </summary>
    Public Function ObtenerQueryMX() As String
        ' Assigning the function name gives an empty default, which the next statement replaces
        ' with the query text.
        ObtenerQueryMX = ""
        
            ' Each derived table sums quantity from mu_v_product_to_location per product, filtered
            ' either by one location_id or by a warehouse_type, location_type and warehouse
            ' combination. Of all these sums, only qacti's qty_available_vallejo (location_id 398)
            ' is in the SELECT list. Example: rows at 398 with quantities 3 and 5 give 8, and a
            ' product with no such rows still appears, with NULL rather than 0. sumpending totals
            ' sale_order_detail quantities with status '1' dated on or after the server's current
            ' date minus 15 days.
            ObtenerQueryMX = "SELECT
						`pi_a`.`product_id` AS `product_id`,
						`pi_a`.`class` AS `class`,
						`pi_a`.`supplier_id` AS `supplier_id`,
						`pi_a`.`category_id` AS `category_id`,
						`pi_a`.`product_name` AS `product_name`,
						`pi_a`.`seller_sku` AS `seller_sku`,
						`pi_a`.`reference` AS `reference`,
						qacti.qty_available_vallejo
					FROM
						`product` `pi_a`
						LEFT JOIN `supplier` `pi_b` ON ( `pi_a`.`supplier_id` = `pi_b`.`supplier_id` )
						LEFT JOIN `user` `pi_d` ON ( `pi_a`.`user_id` = `pi_d`.`user_id` )
						LEFT JOIN `category` `pi_e` ON ( `pi_a`.`category_id` = `pi_e`.`c_ClaveProdServ` )
						LEFT JOIN `brands` ON ( `pi_a`.`brand_id` = `brands`.`official_store_id` )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_mkz' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`warehouse_type_id` = 1 
							AND `pi_x6`.`location_type_id` IN ( 1, 6 ) 
							AND `pi_x6`.`warehouse_id` IN ( 1, 28 ) 
						GROUP BY
							pi_x6.product_id 
						) AS qamkz ON ( qamkz.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fba' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 8 
						GROUP BY
							pi_x6.product_id 
						) AS qafba ON ( qafba.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fba_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 9 
						GROUP BY
							pi_x6.product_id 
						) AS qafbar ON ( qafbar.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbm' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 6 
						GROUP BY
							pi_x6.product_id 
						) AS qafbm ON ( qafbm.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbm_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 7 
						GROUP BY
							pi_x6.product_id 
						) AS qafbmr ON ( qafbmr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbl' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 29 
						GROUP BY
							pi_x6.product_id 
						) AS qafbl ON ( qafbl.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbc_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 409 
						GROUP BY
							pi_x6.product_id 
						) AS qafbcr ON ( qafbcr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbc' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 408 
						GROUP BY
							pi_x6.product_id 
						) AS qafbc ON ( qafbc.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbs' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 410 
						GROUP BY
							pi_x6.product_id 
						) AS qafbs ON ( qafbs.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbw_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 415 
						GROUP BY
							pi_x6.product_id 
						) AS qafbwr ON ( qafbwr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbw' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 414 
						GROUP BY
							pi_x6.product_id 
						) AS qafbw ON ( qafbw.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbcp_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 423 
						GROUP BY
							pi_x6.product_id 
						) AS qafbcpr ON ( qafbcpr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbcp' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 422 
						GROUP BY
							pi_x6.product_id 
						) AS qafbcp ON ( qafbcp.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbv' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 425 
						GROUP BY
							pi_x6.product_id 
						) AS qafbv ON ( qafbv.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_fbv_reserva' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 426 
						GROUP BY
							pi_x6.product_id 
						) AS qafbvr ON ( qafbvr.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_almex' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 4 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmex ON ( qaalmex.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_almex_z' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 424 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexz ON ( qaalmexz.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_almex_fiscal' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 5 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexf ON ( qaalmexf.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_cti_fiscal' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 421 
						GROUP BY
							pi_x6.product_id 
						) AS qactif ON ( qactif.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_vallejo' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 398 
						GROUP BY
							pi_x6.product_id 
						) AS qacti ON ( qacti.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_amazoncti' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 405 
						GROUP BY
							pi_x6.product_id 
						) AS qaamazononsite ON ( qaamazononsite.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_refurbish' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 113 
						GROUP BY
							pi_x6.product_id 
						) AS qarb ON ( qarb.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_warranty' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 110 
						GROUP BY
							pi_x6.product_id 
						) AS qaw ON ( qaw.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available_supplier' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`warehouse_type_id` = 3 
							AND `pi_x6`.`location_type_id` = 3 
						GROUP BY
							pi_x6.product_id 
						) AS qasp ON ( qasp.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_returns_supplier' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 111 
						GROUP BY
							pi_x6.product_id 
						) AS qart ON ( qart.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_almex_returns' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 412 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexrt ON ( qaalmexrt.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_almex_warranty' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 413 
						GROUP BY
							pi_x6.product_id 
						) AS qaalmexw ON ( qaalmexw.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_cti_returns' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`location_id` = 416 
						GROUP BY
							pi_x6.product_id 
						) AS qactirt ON ( qactirt.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							pi_x6.product_id,
							sum( `pi_x6`.`quantity` ) AS 'qty_available' 
						FROM
							mu_v_product_to_location AS pi_x6 
						WHERE
							`pi_x6`.`warehouse_type_id` = 1 
							AND `pi_x6`.`location_type_id` IN ( 1, 6 ) 
							AND `pi_x6`.`warehouse_id` IN ( 11, 34 ) 
						GROUP BY
							pi_x6.product_id 
						) AS qa ON ( qa.product_id = pi_a.product_id )
						LEFT JOIN (
						SELECT
							z.product_id,
							sum( `z`.`quantity` ) AS 'quantity_pending' 
						FROM
							`sale_order_detail` `z` 
						WHERE
							`z`.`sale_order_status_id` = '1' 
							AND (
							`z`.`date_add` >= ( curdate() - INTERVAL 15 DAY )) 
		
						GROUP BY
							z.product_id 
							) AS sumpending ON (
						sumpending.product_id = `pi_a`.`product_id` 
						)"
        ' The returned text ends with the closing parenthesis of the sumpending join, which the
        ' loader relies on when it appends WHERE without a leading space.
        Return ObtenerQueryMX
    End Function

End Class
