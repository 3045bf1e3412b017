<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehousePackageReception
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehousePackageReception))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.TotalEstafetaTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button4 = New Telerik.WinControls.UI.RadButton()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalOtroTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.TotalDHLTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.TotalFedexTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.ErrorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ContadorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.TotalCountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.TrackingNumberLBL = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderNumberLBL = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerIDLBL = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerNameLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.TrackingNumberTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 169)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(960, 302)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lista de paquetes recibidos"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowTemplate.Height = 25
        Me.DataGridView1.Size = New System.Drawing.Size(954, 283)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.TotalEstafetaTxt)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TotalOtroTxt)
        Me.GroupBox1.Controls.Add(Me.TotalDHLTxt)
        Me.GroupBox1.Controls.Add(Me.TotalFedexTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ErrorLbl)
        Me.GroupBox1.Controls.Add(Me.ContadorLbl)
        Me.GroupBox1.Controls.Add(Me.TotalCountTXT)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberLBL)
        Me.GroupBox1.Controls.Add(Me.ReferenceOrderNumberLBL)
        Me.GroupBox1.Controls.Add(Me.CustomerIDLBL)
        Me.GroupBox1.Controls.Add(Me.CustomerNameLBL)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberTXT)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(960, 169)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(765, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Estafeta"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(738, 101)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(100, 23)
        Me.Button5.TabIndex = 24
        Me.Button5.Text = "Corte Estafeta"
        '
        'TotalEstafetaTxt
        '
        Me.TotalEstafetaTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalEstafetaTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalEstafetaTxt.Location = New System.Drawing.Point(738, 35)
        Me.TotalEstafetaTxt.Name = "TotalEstafetaTxt"
        Me.TotalEstafetaTxt.Size = New System.Drawing.Size(100, 60)
        Me.TotalEstafetaTxt.TabIndex = 23
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(844, 101)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 23)
        Me.Button4.TabIndex = 22
        Me.Button4.Text = "Corte Otros"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(632, 101)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 23)
        Me.Button3.TabIndex = 20
        Me.Button3.Text = "Corte DHL"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(533, 101)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(93, 23)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "Corte Fedex"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(877, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Otros"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(672, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "DHL"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(563, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "FedEx"
        '
        'TotalOtroTxt
        '
        Me.TotalOtroTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalOtroTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalOtroTxt.Location = New System.Drawing.Point(844, 35)
        Me.TotalOtroTxt.Name = "TotalOtroTxt"
        Me.TotalOtroTxt.Size = New System.Drawing.Size(100, 60)
        Me.TotalOtroTxt.TabIndex = 15
        '
        'TotalDHLTxt
        '
        Me.TotalDHLTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalDHLTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalDHLTxt.Location = New System.Drawing.Point(632, 35)
        Me.TotalDHLTxt.Name = "TotalDHLTxt"
        Me.TotalDHLTxt.Size = New System.Drawing.Size(100, 60)
        Me.TotalDHLTxt.TabIndex = 14
        '
        'TotalFedexTxt
        '
        Me.TotalFedexTxt.BackColor = System.Drawing.Color.DarkGray
        Me.TotalFedexTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalFedexTxt.Location = New System.Drawing.Point(533, 35)
        Me.TotalFedexTxt.Name = "TotalFedexTxt"
        Me.TotalFedexTxt.Size = New System.Drawing.Size(93, 60)
        Me.TotalFedexTxt.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(439, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Total"
        '
        'ErrorLbl
        '
        Me.ErrorLbl.AutoSize = True
        Me.ErrorLbl.BackColor = System.Drawing.Color.Red
        Me.ErrorLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLbl.ForeColor = System.Drawing.Color.White
        Me.ErrorLbl.Location = New System.Drawing.Point(12, 98)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(0, 46)
        Me.ErrorLbl.TabIndex = 11
        '
        'ContadorLbl
        '
        Me.ContadorLbl.AutoSize = True
        Me.ContadorLbl.Location = New System.Drawing.Point(439, 98)
        Me.ContadorLbl.Name = "ContadorLbl"
        Me.ContadorLbl.Size = New System.Drawing.Size(13, 13)
        Me.ContadorLbl.TabIndex = 10
        Me.ContadorLbl.Text = "0"
        '
        'TotalCountTXT
        '
        Me.TotalCountTXT.BackColor = System.Drawing.Color.Black
        Me.TotalCountTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalCountTXT.ForeColor = System.Drawing.Color.White
        Me.TotalCountTXT.Location = New System.Drawing.Point(406, 35)
        Me.TotalCountTXT.Name = "TotalCountTXT"
        Me.TotalCountTXT.Size = New System.Drawing.Size(100, 60)
        Me.TotalCountTXT.TabIndex = 9
        Me.TotalCountTXT.Text = "0"
        Me.TotalCountTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(311, 106)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Limpiar"
        Me.Button1.Visible = False
        '
        'TrackingNumberLBL
        '
        Me.TrackingNumberLBL.AutoSize = True
        Me.TrackingNumberLBL.Location = New System.Drawing.Point(50, 33)
        Me.TrackingNumberLBL.Name = "TrackingNumberLBL"
        Me.TrackingNumberLBL.Size = New System.Drawing.Size(13, 13)
        Me.TrackingNumberLBL.TabIndex = 7
        Me.TrackingNumberLBL.Text = "0"
        '
        'ReferenceOrderNumberLBL
        '
        Me.ReferenceOrderNumberLBL.AutoSize = True
        Me.ReferenceOrderNumberLBL.Location = New System.Drawing.Point(237, 111)
        Me.ReferenceOrderNumberLBL.Name = "ReferenceOrderNumberLBL"
        Me.ReferenceOrderNumberLBL.Size = New System.Drawing.Size(13, 13)
        Me.ReferenceOrderNumberLBL.TabIndex = 6
        Me.ReferenceOrderNumberLBL.Text = "0"
        Me.ReferenceOrderNumberLBL.Visible = False
        '
        'CustomerIDLBL
        '
        Me.CustomerIDLBL.AutoSize = True
        Me.CustomerIDLBL.Location = New System.Drawing.Point(265, 111)
        Me.CustomerIDLBL.Name = "CustomerIDLBL"
        Me.CustomerIDLBL.Size = New System.Drawing.Size(13, 13)
        Me.CustomerIDLBL.TabIndex = 5
        Me.CustomerIDLBL.Text = "0"
        Me.CustomerIDLBL.Visible = False
        '
        'CustomerNameLBL
        '
        Me.CustomerNameLBL.AutoSize = True
        Me.CustomerNameLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomerNameLBL.Location = New System.Drawing.Point(349, 15)
        Me.CustomerNameLBL.Name = "CustomerNameLBL"
        Me.CustomerNameLBL.Size = New System.Drawing.Size(38, 31)
        Me.CustomerNameLBL.TabIndex = 4
        Me.CustomerNameLBL.Text = "..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Guia:"
        '
        'TrackingNumberTXT
        '
        Me.TrackingNumberTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrackingNumberTXT.Location = New System.Drawing.Point(12, 49)
        Me.TrackingNumberTXT.Name = "TrackingNumberTXT"
        Me.TrackingNumberTXT.Size = New System.Drawing.Size(374, 46)
        Me.TrackingNumberTXT.TabIndex = 1
        '
        'WarehousePackageReception
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 471)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehousePackageReception"
        Me.Text = "Recepcion de Paquetes"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TotalEstafetaTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button4 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalOtroTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TotalDHLTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TotalFedexTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ErrorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ContadorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalCountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TrackingNumberLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderNumberLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerIDLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerNameLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TrackingNumberTXT As Telerik.WinControls.UI.RadTextBox
End Class
