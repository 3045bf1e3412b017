<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseTransferForm
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.TransferIDTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.StatusLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.SourceCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.DestinationCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.SkuTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.QtyTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransferIDTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DestinationCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SkuTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QtyTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SourceLBL
        '
        Me.SourceLBL.Location = New System.Drawing.Point(660, 14)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Size = New System.Drawing.Size(12, 18)
        Me.SourceLBL.TabIndex = 0
        Me.SourceLBL.Text = "1"
        Me.SourceLBL.ThemeName = "Fluent"
        Me.SourceLBL.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Transferencia"
        Me.Label1.ThemeName = "Fluent"
        '
        'TransferIDTxt
        '
        Me.TransferIDTxt.ReadOnly = True
        Me.TransferIDTxt.Location = New System.Drawing.Point(104, 12)
        Me.TransferIDTxt.Name = "TransferIDTxt"
        Me.TransferIDTxt.Size = New System.Drawing.Size(80, 20)
        Me.TransferIDTxt.TabIndex = 2
        Me.TransferIDTxt.ThemeName = "Fluent"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(200, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Referencia"
        Me.Label2.ThemeName = "Fluent"
        '
        'ReferenceTxt
        '
        Me.ReferenceTxt.Location = New System.Drawing.Point(272, 12)
        Me.ReferenceTxt.Name = "ReferenceTxt"
        Me.ReferenceTxt.Size = New System.Drawing.Size(200, 20)
        Me.ReferenceTxt.TabIndex = 4
        Me.ReferenceTxt.ThemeName = "Fluent"
        '
        'StatusLBL
        '
        Me.StatusLBL.Location = New System.Drawing.Point(488, 14)
        Me.StatusLBL.Name = "StatusLBL"
        Me.StatusLBL.Size = New System.Drawing.Size(10, 18)
        Me.StatusLBL.TabIndex = 5
        Me.StatusLBL.Text = ""
        Me.StatusLBL.ThemeName = "Fluent"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Origen"
        Me.Label3.ThemeName = "Fluent"
        '
        'SourceCB
        '
        Me.SourceCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.SourceCB.Location = New System.Drawing.Point(104, 42)
        Me.SourceCB.Name = "SourceCB"
        Me.SourceCB.Size = New System.Drawing.Size(250, 24)
        Me.SourceCB.TabIndex = 7
        Me.SourceCB.ThemeName = "Fluent"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(368, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 18)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Destino"
        Me.Label4.ThemeName = "Fluent"
        '
        'DestinationCB
        '
        Me.DestinationCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DestinationCB.Location = New System.Drawing.Point(422, 42)
        Me.DestinationCB.Name = "DestinationCB"
        Me.DestinationCB.Size = New System.Drawing.Size(250, 24)
        Me.DestinationCB.TabIndex = 9
        Me.DestinationCB.ThemeName = "Fluent"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 18)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Comentarios"
        Me.Label5.ThemeName = "Fluent"
        '
        'CommentsTxt
        '
        Me.CommentsTxt.Location = New System.Drawing.Point(104, 74)
        Me.CommentsTxt.Name = "CommentsTxt"
        Me.CommentsTxt.Size = New System.Drawing.Size(568, 20)
        Me.CommentsTxt.TabIndex = 11
        Me.CommentsTxt.ThemeName = "Fluent"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 18)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "SKU / Codigo"
        Me.Label6.ThemeName = "Fluent"
        '
        'SkuTxt
        '
        Me.SkuTxt.Location = New System.Drawing.Point(104, 106)
        Me.SkuTxt.Name = "SkuTxt"
        Me.SkuTxt.Size = New System.Drawing.Size(180, 20)
        Me.SkuTxt.TabIndex = 13
        Me.SkuTxt.ThemeName = "Fluent"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(298, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 18)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Cantidad"
        Me.Label7.ThemeName = "Fluent"
        '
        'QtyTxt
        '
        Me.QtyTxt.Location = New System.Drawing.Point(360, 106)
        Me.QtyTxt.Name = "QtyTxt"
        Me.QtyTxt.Size = New System.Drawing.Size(70, 20)
        Me.QtyTxt.TabIndex = 15
        Me.QtyTxt.Text = "1"
        Me.QtyTxt.ThemeName = "Fluent"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(444, 103)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 26)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Agregar"
        Me.Button1.ThemeName = "Fluent"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 140)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(676, 326)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Productos"
        '
        'DataGridView1
        '
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = True
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(100, 100)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.Columns.Add("product_id", "ProductoId")
        Me.DataGridView1.Columns.Add("seller_sku", "SKU")
        Me.DataGridView1.Columns.Add("product_name", "Producto")
        Me.DataGridView1.Columns.Add("quantity", "Cantidad")
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(598, 478)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 26)
        Me.Button2.TabIndex = 18
        Me.Button2.Text = "Guardar"
        Me.Button2.ThemeName = "Fluent"
        '
        'WarehouseTransferForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.SourceLBL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TransferIDTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ReferenceTxt)
        Me.Controls.Add(Me.StatusLBL)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SourceCB)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DestinationCB)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CommentsTxt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.SkuTxt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.QtyTxt)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Name = "WarehouseTransferForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transferencia de inventario"
        Me.ThemeName = "Fluent"
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransferIDTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DestinationCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SkuTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QtyTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TransferIDTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents StatusLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SourceCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DestinationCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SkuTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents QtyTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
End Class
