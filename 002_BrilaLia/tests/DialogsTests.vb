' Tests of the dialogs that existing screens open (issue 8): the supervisor check, a picker, a transfer.
' Modal dialogs are answered from a Timer that finds them in Application.OpenForms.
Imports System.Reflection

Public Class DialogsTests
    Friend Shared Function Db(sql As String, ParamArray p() As Object) As Object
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

    ''' <summary>Acts on the named open forms in turn; each act is posted, so a modal box it opens does not stop the ticks.</summary>
    Friend Shared Sub Answer(ParamArray steps() As (Name As String, Act As Action(Of Form)))
        Dim i As Integer = 0
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               If i >= steps.Length Then t.Stop() : Return
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().ToList().LastOrDefault(Function(x) x.Name = steps(i).Name AndAlso x.Visible)
                               If f Is Nothing Then Return
                               i += 1
                               Dim act As Action(Of Form) = steps(i - 1).Act
                               f.BeginInvoke(act, f)
                           End Sub
        t.Start()
    End Sub

    Friend Shared Function Find(f As Form, name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Friend Shared Sub Click(f As Form, name As String)
        DirectCast(Find(f, name), Button).PerformClick()
    End Sub

    ''' <summary>The program's MDIParent1 default instance, which LoginAlphaLevel writes to.</summary>
    Private Shared Function AlphaLevelLabel() As ToolStripItem
        Dim myProject As Type = GetType(LoginAlphaLevel).Assembly.GetType("BrilaLia.My.MyProject")
        Dim forms As Object = myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim mdi As Form = forms.GetType().GetProperty("MDIParent1").GetValue(forms)
        Return mdi.Controls.OfType(Of StatusStrip)().SelectMany(Function(s) s.Items.Find("AlphaLevelLBL", True)).First()
    End Function

    Private Shared Function SupervisorLogin(password As String) As String
        Db("DELETE FROM `user` WHERE user_name = 'dlg_supervisor'")
        Db("INSERT INTO `user` (user_name, user_fullname, email, password, alpha_level, active) VALUES ('dlg_supervisor', 'Supervisor DLG', 'dlg_supervisor@test.local', 'dlg-secreto', 2, 1)")
        Dim label As ToolStripItem = AlphaLevelLabel()
        label.Text = "9"
        Dim login As Action(Of Form) = Sub(f)
                                           Find(f, "UserTxt").Text = "dlg_supervisor"
                                           Find(f, "PasswordTxt").Text = password
                                           Click(f, "Button1")
                                       End Sub
        If password = "dlg-secreto" Then
            Answer(("LoginAlphaLevel", login))
        Else
            Answer(("LoginAlphaLevel", login), ("RadMessageBoxForm", Sub(f) f.Close()), ("LoginAlphaLevel", Sub(f) Click(f, "Button2")))
        End If
        Try
            Using dlg As New LoginAlphaLevel
                dlg.ShowDialog()
            End Using
            Return label.Text
        Finally
            label.Text = "0"
        End Try
    End Function

    <Fact>
    Public Sub WrongSupervisorPasswordLeavesLevelZero()
        Assert.Equal("0", SupervisorLogin("mala"))
    End Sub

    <Fact>
    Public Sub SupervisorCredentialsSetTheirLevel()
        Assert.Equal("2", SupervisorLogin("dlg-secreto"))
    End Sub

    <Fact>
    Public Sub OperatorPickerHandsBackTheOperatorId()
        Db("DELETE FROM operator WHERE fullname = 'DLG Operador Prueba'")
        Dim id As Integer = CInt(Db("INSERT INTO operator (fullname, active) VALUES ('DLG Operador Prueba', 1); SELECT LAST_INSERT_ID()"))
        Using caller As New WarehousePurchaseOrderList
            caller.Show()
            Answer(("WarehouseOperadorEnRuta", Sub(f)
                                                   Dim grid As DataGridView = Find(f, "DataGridView1")
                                                   grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("Operador").Value) = "DLG Operador Prueba").Cells("Operador")
                                                   Click(f, "Button1")
                                               End Sub))
            Using dlg As New WarehouseOperadorEnRuta
                dlg.ShowDialog()
            End Using
            Assert.Equal(id, caller.operator_id)
        End Using
    End Sub

    <Fact>
    Public Sub NewTransferIsSavedWithItsLines()
        Dim sku As String = "DLG-TR-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim product_id As Integer = CInt(Db("INSERT INTO product (product_name, seller_sku, active) VALUES ('Producto DLG transferencia', @p0, 1); SELECT LAST_INSERT_ID()", sku))
        Dim locations As New List(Of String)
        For Each n As Integer In {0, 1}
            locations.Add(CStr(Db("SELECT CONCAT(warehouse_name, ' - ', location_name) FROM mu_v_locationinfo WHERE active = 1 ORDER BY location_id LIMIT 1 OFFSET " & n)))
        Next
        Using f As New WarehouseTransferForm
            f.Show()
            Find(f, "ReferenceTxt").Text = sku
            For Each cb In {(Find(f, "SourceCB"), locations(0)), (Find(f, "DestinationCB"), locations(1))}
                Dim combo As ComboBox = cb.Item1
                combo.SelectedIndex = combo.FindStringExact(cb.Item2)
            Next
            For Each qty In {"2", "1"}
                Find(f, "SkuTxt").Text = sku
                Find(f, "QtyTxt").Text = qty
                Click(f, "Button1")
            Next
            Answer(("RadMessageBoxForm", Sub(m) m.Close()))
            Click(f, "Button2")
            Dim transfer_id As Integer = CInt(Db("SELECT transfer_id FROM transfer_header WHERE reference = @p0", sku))
            Assert.Equal(CStr(transfer_id), Find(f, "TransferIDTxt").Text)
            Assert.Equal("1 3", CStr(Db("SELECT CONCAT(COUNT(*), ' ', SUM(quantity)) FROM transfer_detail WHERE transfer_id = @p0 AND product_id = @p1", transfer_id, product_id)))
        End Using
    End Sub
End Class
