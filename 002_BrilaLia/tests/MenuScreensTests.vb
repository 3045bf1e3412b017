Imports System.IO
Imports ClosedXML.Excel

''' <summary>The screens behind the menu items that had no class: one job each, on rows made here.</summary>
Public Class MenuScreensTests
    Private ReadOnly tag As String = "MNU" & New Random().Next(100000, 999999).ToString()

    Private Function Exec(sql As String, ParamArray values() As Object) As Integer
        Dim cmd As New MySqlCommand(sql & "; SELECT LAST_INSERT_ID();")
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return CInt(ModelMain._execScalar(cmd))
    End Function

    ''' <summary>A control of a screen by its name (the designer's fields are Friend).</summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub Bulk_order_file_creates_two_orders_and_reports_the_bad_row()
        For Each sku In {"A", "B"}
            Exec("INSERT INTO product (seller_sku, product_name, cost_tax_inc, active) VALUES (@p0, 'Prueba', 50, 1)", tag & sku)
        Next
        Dim head = "referencia;cliente_id;tipo_id;paqueteria_id;destinatario;apellido;cedula;direccion;barrio;ciudad;departamento;codigo_dane;telefono;email;costo_envio;sku;cantidad;precio;comentarios"
        Dim row = Function(ref As String, sku As String) $"{ref};1;1;1;Juan Perez;Gomez;123456;Calle 1;Centro;Bogota;Cundinamarca;11001;3001234567;a@b.co;0;{sku};2;116;prueba"
        Dim file = Path.Combine(Path.GetTempPath(), tag & ".csv")
        IO.File.WriteAllLines(file, {head, row(tag & "-1", tag & "A"), row(tag & "-1", tag & "B"), row(tag & "-2", tag & "B"), row(tag & "-3", tag & "X")})

        Dim f As New SaleOrderBatch
        f._LoadFile(file)
        Assert.Equal(2, f._CreateOrders())

        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM sale_order_detail d JOIN sale_order_header h ON h.sale_order_id = d.sale_order_id WHERE h.reference_order_number = @r")
        cmd.Parameters.AddWithValue("@r", tag & "-1")
        Assert.Equal(2L, Convert.ToInt64(ModelMain._execScalar(cmd)))
        cmd.Parameters("@r").Value = tag & "-3"
        Assert.Equal(0L, Convert.ToInt64(ModelMain._execScalar(cmd)))
        Assert.StartsWith("Error: sku", f.Filas.Rows(3)("resultado").ToString)
    End Sub

    <Fact>
    Public Sub Exporta_dt_to_excel_writes_a_workbook_that_reads_back()
        Dim dt As New DataTable("guias")
        dt.Columns.Add("tracking_number")
        dt.Columns.Add("quantity", GetType(Integer))
        dt.Rows.Add("TRK1", 3)
        Dim file = Path.Combine(Path.GetTempPath(), tag & ".xlsx")
        Assert.True(New MerchantBLLWinForm.Exporta_dt_to_excel().GeneraExcel(dt, file))
        Using wb As New XLWorkbook(file)
            Assert.Equal("TRK1", wb.Worksheet(1).Cell(2, 1).GetString())
            Assert.Equal(3, wb.Worksheet(1).Cell(2, 2).GetValue(Of Integer)())
        End Using
    End Sub

    <Fact>
    Public Sub A_manifest_list_row_opens_its_detail()
        Dim carrier = Exec("INSERT INTO carrier (carrier_name) VALUES (@p0)", tag)
        Dim wh = Exec("INSERT INTO warehouse (warehouse_name, reference) VALUES (@p0, @p0)", tag)
        Dim user = Exec("INSERT INTO `user` (user_name, email) VALUES (@p0, @p1)", tag, tag & "@x.co")
        For Each trk In {"1", "2"}
            Exec("INSERT INTO shipment_manifest (batch, tracking_number, carrier_id, warehouse_id, user_id) VALUES (@p0, @p1, @p2, @p3, @p4)", tag, tag & trk, carrier, wh, user)
        Next
        Dim f As New WarehouseEmbarqueList
        f.Show()
        Ctl(Of TextBox)(f, "SearchTxt").Text = tag & "2"
        f._Search()
        Assert.Equal(1, Ctl(Of DataGridView)(f, "DataGridView1").Rows.Count)
        Dim d = f._OpenBatch(0)
        Assert.Equal(tag, d.Batch)
        Assert.Equal(2, Ctl(Of DataGridView)(d, "gridEmbarque").Rows.Count)
        d.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub The_purchase_log_search_finds_a_line_made_today()
        Dim supplier = Exec("INSERT INTO supplier (supplier_name) VALUES (@p0)", tag)
        Dim product = Exec("INSERT INTO product (seller_sku, product_name) VALUES (@p0, 'Prueba')", tag & "P")
        Dim po = Exec("INSERT INTO purchase_order_header (supplier_id, reference) VALUES (@p0, @p1)", supplier, tag)
        Exec("INSERT INTO purchase_order_detail (purchase_order_id, product_id, quantity, unit_cost_tax_inc) VALUES (@p0, @p1, 4, 10)", po, product)
        Dim f As New BitacoraCompras
        f.Show()
        Ctl(Of TextBox)(f, "SearchTxt").Text = tag
        f._Search()
        Assert.Equal(1, Ctl(Of DataGridView)(f, "DataGridView1").Rows.Count)
        Assert.Equal(tag & "P", Ctl(Of DataGridView)(f, "DataGridView1").Rows(0).Cells("seller_sku").Value)
        Assert.Equal(40D, CDec(Ctl(Of DataGridView)(f, "DataGridView1").Rows(0).Cells("total_cost_tax_inc").Value))
        f.Close()
    End Sub
End Class
