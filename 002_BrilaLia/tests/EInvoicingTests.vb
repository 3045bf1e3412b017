' Tests of Siigo e-invoicing from Contabilidad › Bitacora Facturación Listo (issue 9): the screen's "Aplicar" button with an
' action chosen, as staff use it. They need MariaDB and the stand-in services (stubs/Services) on 127.0.0.1:8765.
' Modal boxes are answered from a Timer (Yes/OK), and their texts are kept for the assertions.
Imports System.Reflection

Public Class EInvoicingTests
    Private Shared Function Db(sql As String, ParamArray p() As Object) As Object
        Using cn As New MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("merchantu").ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(sql, cn)
                For i As Integer = 0 To p.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, p(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A one-line Colombian order shipped to <paramref name="city"/>; returns its sale_order_id.</summary>
    Private Shared Function NewOrder(reference As String, city As String) As Integer
        Db("DELETE FROM tbl_Siigo_Request WHERE reference_order_number = @p0", reference)
        Dim productId = CInt(Db("INSERT INTO product (product_name) VALUES ('Lampara einv'); SELECT LAST_INSERT_ID()"))
        Dim soid = CInt(Db("INSERT INTO sale_order_header (reference_order_number, shipping_recipient, shipping_address1, shipping_city) VALUES (@p0, 'ANA MARIA LOPEZ', 'Calle 10 # 5-20', @p1); SELECT LAST_INSERT_ID()", reference, city))
        Db("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_exc, unit_price_tax_inc) VALUES (@p0, @p1, 2, 100, 119)", soid, productId)
        Return soid
    End Function

    ''' <summary>Keeps answering message boxes (Yes, else OK) until stopped; returns the texts seen.</summary>
    Private Shared Function AnswerBoxes(t As Timer) As List(Of String)
        Dim seen As New List(Of String)
        t.Interval = 150
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                   If Not f.Visible Then Continue For
                                   If f.Name = "RadMessageBoxForm" Then
                                       seen.Add(f.Controls.Find("lblMessage", True)(0).Text)
                                       Dim b = f.Controls.Find("btnYes", True).Concat(f.Controls.Find("btnOK", True)).First()
                                       DirectCast(b, Button).PerformClick()
                                   ElseIf f.GetType().Name = "MessageBoxForm" Then
                                       seen.Add(Convert.ToString(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)))
                                       f.DialogResult = DialogResult.OK
                                   End If
                               Next
                           End Sub
        t.Start()
        Return seen
    End Function

    ''' <summary>Runs an action of the screen (its default instance, as the menu opens it) on the given grid lines.</summary>
    Private Shared Function Aplicar(action As String, lines As DataTable, Optional done As Func(Of Boolean) = Nothing) As List(Of String)
        Dim myProject As Type = GetType(BitacoraFacturacionListo).Assembly.GetType("BrilaLia.My.MyProject")
        Dim forms As Object = myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim screen As BitacoraFacturacionListo = forms.GetType().GetProperty("BitacoraFacturacionListo").GetValue(forms)
        screen.Show()
        DirectCast(screen.Controls.Find("DataGridView1", True)(0), DataGridView).DataSource = lines
        Dim actions = DirectCast(screen.Controls.Find("ActionMerchantCB", True)(0), Telerik.WinControls.UI.RadDropDownList)
        actions.SelectedIndex = actions.Items.IndexOf(actions.Items.First(Function(i) i.Text = action))
        Dim t As New Timer
        Dim seen = AnswerBoxes(t)
        DirectCast(screen.Controls.Find("Button2", True)(0), Button).PerformClick()
        Dim until = Date.Now.AddSeconds(40)
        Do While Date.Now < until AndAlso Not (seen.Any(Function(s) s.StartsWith("Facturas enviadas") OrElse s.Contains("No hay pedidos")) OrElse (done IsNot Nothing AndAlso done()))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Application.DoEvents()
        t.Stop()
        screen.Close()
        Return seen
    End Function

    Private Shared Function Lines(soid As Integer, reference As String, Optional chk As Boolean = True) As DataTable
        Dim dt As New DataTable
        For Each c In {"sale_order_id", "reference_order_number", "customer_name", "date_add"}
            dt.Columns.Add(c)
        Next
        dt.Columns.Add("chk", GetType(Boolean))
        dt.Rows.Add(soid, reference, "Mercadolibre", Date.Today.ToString("MM/dd/yyyy HH:mm:ss"), chk)
        Return dt
    End Function

    Private Shared Function SavedInvoice(soid As Integer) As Object
        Return Db("SELECT document_name FROM tbl_Siigo_Request WHERE sale_order_id = @p0 AND Tipo_Documento = 1 LIMIT 1", soid)
    End Function

    <Fact>
    Public Sub AutomaticInvoicingRenewsAnExpiredTokenAndSavesTheInvoice()
        Db("UPDATE m_configuration SET value = 'caducado' WHERE name = 'SIIGO_TOKE_FACTURA'")
        Dim soid = NewOrder("EINV-AUTO-1", "MEDELLIN")
        Aplicar("Fac.Cliente Final/Automatica", Lines(soid, "EINV-AUTO-1"))
        Assert.StartsWith("FV-1-", Convert.ToString(SavedInvoice(soid)))
        Assert.NotEqual("caducado", Db("SELECT value FROM m_configuration WHERE name = 'SIIGO_TOKE_FACTURA'"))
    End Sub

    <Fact>
    Public Sub InvoiceForAnUnknownCityIsResentForBogota()
        Dim soid = NewOrder("EINV-CITY-1", "PUEBLO SIN DANE")
        Aplicar("Fac.Cliente Final/Automatica", Lines(soid, "EINV-CITY-1"))
        Assert.StartsWith("FV-1-", Convert.ToString(SavedInvoice(soid)))
    End Sub

    <Fact>
    Public Sub ClienteFinalWithNoLineTickedSaysSoAndSendsNothing()
        Dim soid = NewOrder("EINV-NONE-1", "CALI")
        Dim seen = Aplicar("Fac.Cliente Final", Lines(soid, "EINV-NONE-1", chk:=False))
        Assert.Contains("No hay pedidos seleccionados.", seen)
        Assert.Null(SavedInvoice(soid))
    End Sub
End Class
