' Shows, for one product, the matching rows from four item tables, each in its own grid with a
' checkbox column. When the form loads with a nonzero product id, four loaders run in turn. Each
' loader queries its table by the seller SKU in LBLSellerSku, puts the row count in a group box
' caption, builds the grid columns by hand and binds the first result table. The loaders share
' only the form's labels and the status label on MDIParent1, which each sets to a running message
' and later to "...". The ML grid also has a formatting handler that greys the item id of paused
' rows, using the column names the ML loader assigns.
Imports Telerik.WinControls.UI
Imports MySqlConnector
Imports System.Data
Imports System.Data.OleDb
Imports ClosedXML.Excel
''' <summary>
''' LBLProductId and LBLSellerSku must already hold their values when Load fires, because the four
''' loaders are called only from Load and read the labels once.
''' </summary>
Public Class ProductListPublications
    Private Sub ProductListPublications_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The label text is compared with the number 0, so it is converted to a number first; a
        ' value of 0 skips all four loaders and leaves every grid unbuilt. The lookups themselves
        ' use LBLSellerSku, not this id.
        If LBLProductId.Text <> 0 Then
            ' The loaders do not depend on each other, and an empty result only exits the loader
            ' it occurs in, so the following loaders still run.
            _loadMLItemList()
            _loadLNItemList()
            _loadAZItemList()
            _loadWMItemList()
        End If

    End Sub
    ''' <summary>
    ''' Fills MLGridView from m_meliitems rows whose seller_custom_field equals the seller SKU, and
    ''' is the only loader that shows a message box when nothing matches.
    ''' </summary>
    Private Sub _loadMLItemList()

        Dim Command As New MySqlCommand
        Dim ProductId As String = LBLSellerSku.Text

        Dim ds_productlist As DataSet
        Dim _resultsMax As Integer

        ' Clearing columns and unbinding before the query means an earlier result never stays on
        ' screen, even when this query finds nothing and the method returns early.
        MLGridView.Columns.Clear()
        MLGridView.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        Command.CommandText = "select * from m_meliitems where seller_custom_field = @sku"
        ' The SKU goes in as a parameter rather than being joined into the SQL text, so quotes in
        ' the label cannot change the statement.
        Command.Parameters.AddWithValue("@sku", ProductId)

        ds_productlist = ModelMain._GetDataSet(Command, "ds_productlist")

        'conteo de registros retornados para colocarlo en memoria
        _resultsMax = ds_productlist.Tables(0).Rows.Count

        ' Returning here leaves MLGridView with no columns at all, a state the CellFormatting
        ' handler checks for.
        If _resultsMax <= 0 Then
            Me.GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        ' For example, 3 matching rows give the caption "Resultado: 3 registros".
        Me.GroupBox2.Text = "Resultado: " & _resultsMax & " registros"

        ' With auto-generation off, only the hand-built columns appear, each filled from the field
        ' named in its DataPropertyName; other fields returned by select * stay hidden.
        MLGridView.AutoGenerateColumns = False
        ' Eleven text columns are created first. Inserting the checkbox at index 0 then shifts
        ' them to indices 1 through 11, for 12 in total. The index-based setup below depends on
        ' the insert happening before it.
        MLGridView.ColumnCount = 11

        ' configuramos las columnas de datos que vamos a mostrar.
        Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        ' The checkbox column has no DataPropertyName, so the query never fills it; it only holds
        ' what the user ticks.
        MLGridView.Columns.Insert(0, chk)
        ' The CellFormatting handler looks up the names item_id and status, so renaming either
        ' column stops the paused highlight.
        MLGridView.Columns(1).Name = "item_id"
        MLGridView.Columns(1).HeaderText = "MLMID"
        MLGridView.Columns(1).DataPropertyName = "item_id"
        MLGridView.Columns(1).ReadOnly = True

        MLGridView.Columns(2).Name = "title"
        MLGridView.Columns(2).HeaderText = "Titulo"
        MLGridView.Columns(2).DataPropertyName = "title"
        MLGridView.Columns(2).Width = 50
        MLGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        MLGridView.Columns(2).ReadOnly = True

        ' Category, status, shipping cost and link are not set read-only, and logistics is made
        ' editable explicitly. These cells can be edited in the grid, while the other data columns
        ' cannot.
        MLGridView.Columns(3).Name = "category_id"
        MLGridView.Columns(3).HeaderText = "Categoria"
        MLGridView.Columns(3).DataPropertyName = "category_id"
        MLGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet


        MLGridView.Columns(4).Name = "base_price"
        MLGridView.Columns(4).HeaderText = "PrecioFull"
        MLGridView.Columns(4).DataPropertyName = "base_price"
        MLGridView.Columns(4).ReadOnly = True

        MLGridView.Columns(5).Name = "price"
        MLGridView.Columns(5).HeaderText = "PrecioTag"
        MLGridView.Columns(5).DataPropertyName = "price"
        MLGridView.Columns(5).ReadOnly = True


        MLGridView.Columns(6).Name = "sold_quantity"
        MLGridView.Columns(6).HeaderText = "VentasHistoricas"
        MLGridView.Columns(6).DataPropertyName = "sold_quantity"
        MLGridView.Columns(6).ReadOnly = True

        MLGridView.Columns(7).Name = "listing_type_id"
        MLGridView.Columns(7).HeaderText = "TipoPublicacion"
        MLGridView.Columns(7).DataPropertyName = "listing_type_id"
        MLGridView.Columns(7).ReadOnly = True
        MLGridView.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        MLGridView.Columns(8).Name = "shipping_logistic_type"
        MLGridView.Columns(8).HeaderText = "Logistica"
        MLGridView.Columns(8).DataPropertyName = "shipping_logistic_type"
        MLGridView.Columns(8).ReadOnly = False
        MLGridView.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        MLGridView.Columns(9).Name = "status"
        MLGridView.Columns(9).HeaderText = "Estatus"
        MLGridView.Columns(9).DataPropertyName = "status"
        MLGridView.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        MLGridView.Columns(10).Name = "shipping_cost_discount"
        MLGridView.Columns(10).HeaderText = "CostoEnvio"
        MLGridView.Columns(10).DataPropertyName = "shipping_cost_discount"
        MLGridView.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        MLGridView.Columns(11).Name = "permalink"
        MLGridView.Columns(11).HeaderText = "Link"
        MLGridView.Columns(11).DataPropertyName = "permalink"
        MLGridView.Columns(11).Width = 50

        ' agregamos los datos al Grid.
        MLGridView.DataSource = ds_productlist.Tables(0)

        ' Reached only when rows were found; it clears the running message set before the query.
        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub

    ''' <summary>
    ''' Same steps as the ML loader, but against m_linioitems matched on Seller_Sku, into
    ''' DataGridView2 and GroupBox3. An empty result only sets the caption and shows no message.
    ''' </summary>
    Private Sub _loadLNItemList()

        Dim Command As New MySqlCommand
        Dim ProductId As String = LBLSellerSku.Text

        Dim ds_productlist As DataSet
        Dim _resultsMax As Integer

        DataGridView2.Columns.Clear()
        DataGridView2.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        Command.CommandText = "select * from m_linioitems where Seller_Sku = @sku"
        Command.Parameters.AddWithValue("@sku", ProductId)

        ds_productlist = ModelMain._GetDataSet(Command, "ds_productlist")

        'conteo de registros retornados para colocarlo en memoria
        _resultsMax = ds_productlist.Tables(0).Rows.Count

        If _resultsMax <= 0 Then
            Me.GroupBox3.Text = "Resultado: 0"

            Exit Sub
        End If

        Me.GroupBox3.Text = "Resultado: " & _resultsMax & " registros"

        DataGridView2.AutoGenerateColumns = False
        ' Five text columns plus the inserted checkbox give six columns, indices 0 through 5.
        DataGridView2.ColumnCount = 5

        ' configuramos las columnas de datos que vamos a mostrar.
        Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        DataGridView2.Columns.Insert(0, chk)

        DataGridView2.Columns(1).Name = "Seller_Sku"
        DataGridView2.Columns(1).HeaderText = "SellerSku"
        DataGridView2.Columns(1).DataPropertyName = "Seller_Sku"
        DataGridView2.Columns(1).ReadOnly = True

        DataGridView2.Columns(2).Name = "Name"
        DataGridView2.Columns(2).HeaderText = "Titulo"
        DataGridView2.Columns(2).DataPropertyName = "Name"
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView2.Columns(2).ReadOnly = True


        DataGridView2.Columns(3).Name = "Price"
        DataGridView2.Columns(3).HeaderText = "PrecioFull"
        DataGridView2.Columns(3).DataPropertyName = "Price"
        DataGridView2.Columns(3).ReadOnly = True

        DataGridView2.Columns(4).Name = "Sale_Price"
        DataGridView2.Columns(4).HeaderText = "PrecioTag"
        DataGridView2.Columns(4).DataPropertyName = "Sale_Price"
        DataGridView2.Columns(4).ReadOnly = True


        DataGridView2.Columns(5).Name = "Status"
        DataGridView2.Columns(5).HeaderText = "Estatus"
        DataGridView2.Columns(5).DataPropertyName = "Status"
        DataGridView2.Columns(5).ReadOnly = True

        ' agregamos los datos al Grid.
        DataGridView2.DataSource = ds_productlist.Tables(0)

        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub

    ''' <summary>
    ''' Same steps against m_amazonitem matched on SKU_del_vendedor, into DataGridView3 and
    ''' GroupBox7.
    ''' </summary>
    Private Sub _loadAZItemList()

        Dim Command As New MySqlCommand
        Dim ProductId As String = LBLSellerSku.Text

        Dim ds_productlist As DataSet
        Dim _resultsMax As Integer

        DataGridView3.Columns.Clear()
        DataGridView3.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        Command.CommandText = "select * from m_amazonitem where SKU_del_vendedor = @sku"
        Command.Parameters.AddWithValue("@sku", ProductId)

        ds_productlist = ModelMain._GetDataSet(Command, "ds_productlist")

        'conteo de registros retornados para colocarlo en memoria
        _resultsMax = ds_productlist.Tables(0).Rows.Count

        If _resultsMax <= 0 Then
            Me.GroupBox7.Text = "Resultado: 0"

            Exit Sub
        End If

        Me.GroupBox7.Text = "Resultado: " & _resultsMax & " registros"

        DataGridView3.AutoGenerateColumns = False
        DataGridView3.ColumnCount = 5

        ' configuramos las columnas de datos que vamos a mostrar.
        Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        DataGridView3.Columns.Insert(0, chk)

        ' The hyphenated name has to match the returned field name exactly, or binding leaves this
        ' column blank.
        DataGridView3.Columns(1).Name = "listing-id"
        DataGridView3.Columns(1).HeaderText = "ListingID"
        DataGridView3.Columns(1).DataPropertyName = "listing-id"
        DataGridView3.Columns(1).ReadOnly = True

        DataGridView3.Columns(2).Name = "Titulo_del_producto"
        DataGridView3.Columns(2).HeaderText = "Titulo"
        DataGridView3.Columns(2).DataPropertyName = "Titulo_del_producto"
        DataGridView3.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(2).ReadOnly = True


        DataGridView3.Columns(3).Name = "Precio"
        DataGridView3.Columns(3).HeaderText = "Precio"
        DataGridView3.Columns(3).DataPropertyName = "Precio"
        DataGridView3.Columns(3).ReadOnly = True

        DataGridView3.Columns(4).Name = "Sale_Price"
        DataGridView3.Columns(4).HeaderText = "PrecioTag"
        DataGridView3.Columns(4).DataPropertyName = "Sale_Price"
        DataGridView3.Columns(4).ReadOnly = True


        DataGridView3.Columns(5).Name = "ASIN_1"
        DataGridView3.Columns(5).HeaderText = "ASIN"
        DataGridView3.Columns(5).DataPropertyName = "ASIN_1"
        DataGridView3.Columns(5).ReadOnly = True

        ' agregamos los datos al Grid.
        DataGridView3.DataSource = ds_productlist.Tables(0)

        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub

    ''' <summary>
    ''' Same steps against m_walmartitems matched on SKU_de_oferta, into DataGridView4 and
    ''' GroupBox9.
    ''' </summary>
    Private Sub _loadWMItemList()

        Dim Command As New MySqlCommand
        Dim ProductId As String = LBLSellerSku.Text

        Dim ds_productlist As DataSet
        Dim _resultsMax As Integer

        DataGridView4.Columns.Clear()
        DataGridView4.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        Command.CommandText = "select * from m_walmartitems where SKU_de_oferta = @sku"
        Command.Parameters.AddWithValue("@sku", ProductId)

        ds_productlist = ModelMain._GetDataSet(Command, "ds_productlist")

        'conteo de registros retornados para colocarlo en memoria
        _resultsMax = ds_productlist.Tables(0).Rows.Count

        ' On this empty path the status label is also reset to "..." before leaving.
        If _resultsMax <= 0 Then
            Me.GroupBox9.Text = "Resultado: 0"
            MDIParent1.MDIMessage_lbl.Text = "..."
            Exit Sub
        End If

        Me.GroupBox9.Text = "Resultado: " & _resultsMax & " registros"

        DataGridView4.AutoGenerateColumns = False
        DataGridView4.ColumnCount = 5

        ' configuramos las columnas de datos que vamos a mostrar.
        Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        DataGridView4.Columns.Insert(0, chk)

        DataGridView4.Columns(1).Name = "SKU_de_producto"
        DataGridView4.Columns(1).HeaderText = "SKUProducto"
        DataGridView4.Columns(1).DataPropertyName = "SKU_de_producto"
        DataGridView4.Columns(1).ReadOnly = True

        DataGridView4.Columns(2).Name = "Producto"
        DataGridView4.Columns(2).HeaderText = "Titulo"
        DataGridView4.Columns(2).DataPropertyName = "Producto"
        DataGridView4.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(2).ReadOnly = True

        DataGridView4.Columns(3).Name = "Categoria_Label"
        DataGridView4.Columns(3).HeaderText = "Categoria"
        DataGridView4.Columns(3).DataPropertyName = "Categoria_Label"
        DataGridView4.Columns(3).ReadOnly = True
        ' ColumnHeader sizes the column to fit its header text only, ignoring the width of the
        ' cell contents.
        DataGridView4.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader


        DataGridView4.Columns(4).Name = "Precio"
        DataGridView4.Columns(4).HeaderText = "Precio"
        DataGridView4.Columns(4).DataPropertyName = "Precio"
        DataGridView4.Columns(4).ReadOnly = True


        DataGridView4.Columns(5).Name = "Activado"
        DataGridView4.Columns(5).HeaderText = "Activado"
        DataGridView4.Columns(5).DataPropertyName = "Activado"
        DataGridView4.Columns(5).ReadOnly = True


        ' agregamos los datos al Grid.
        DataGridView4.DataSource = ds_productlist.Tables(0)

        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub

    ''' <summary>
    ''' Runs each time an ML grid cell is formatted for display, so it can fire while the grid is
    ''' cleared, unbound or half rebuilt.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles MLGridView.CellFormatting
        ' Header cells come with a row index of -1 and have no data row to read.
        If e.RowIndex < 0 Then Exit Sub

        ' After Columns.Clear, and after an empty result, the grid has no status column, so this
        ' lookup returns Nothing and the handler must stop.
        If MLGridView.Columns("status") Is Nothing Then
            Exit Sub
        End If

        ' Assigning DBNull to a String would throw, so rows without a status keep their default
        ' style.
        If IsDBNull(MLGridView.Rows(e.RowIndex).Cells("status").Value) Then
            Exit Sub

        End If

        Dim sStatus As String = MLGridView.Rows(e.RowIndex).Cells("status").Value

        ' Only an exact "paused" value matches. Whichever cell raised the event, the row's item_id
        ' cell is the one that gets greyed.
        If sStatus = "paused" Then
            MLGridView.Rows(e.RowIndex).Cells("item_id").Style.BackColor = Color.LightGray
        End If

    End Sub


End Class
