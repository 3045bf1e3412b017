' Loads the rows of a MySQL conciliation view, ordered by product_id, into a grid when the form
' opens, and keeps that table in a field. The export button writes that same table to a
' timestamped Excel file and opens it. Load must run before export, because only Load fills the
' table.
Imports MerchantBLLWinForm
Imports MySqlConnector

Public Class InventoryReportConciliation_vb

    ''' <summary>
    ''' Stays Nothing until Load runs; the export reads it.
    ''' </summary>
    Dim dt As DataTable

    Private Sub InventoryReportConciliation_vb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1

        Dim mcon As New MySqlCommand
        mcon.CommandText = "select * from vw_Conciliacion_mkz_sydarex ORDER BY product_id"

        Dim dts = _GetDataSet(mcon, "ds_conciliacion")

        dgvConciliation.DataSource = dts.Tables(0)

        ' This is the same DataTable object bound to the grid, so the export writes the rows the
        ' grid shows.
        dt = dts.Tables(0)


    End Sub

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click

        ' The file name uses this time down to the second, so two exports in the same second get
        ' the same name.
        Dim dia As DateTime = DateTime.Now
        Dim ruta As String = "C:\MerchantExportCOL"

        If Not System.IO.Directory.Exists(ruta) Then
            System.IO.Directory.CreateDirectory(ruta)
        End If

        Dim p_exporta As New Exporta_dt_to_excel
        ' Year, month, day, hour, minute and second are joined with padding; for example, 12 January
        ' 2024 at 09:05:30 gives Concilizacion_CTI_20240112_090530.xlsx.
        Dim filename As String = ruta + "\Concilizacion_" + "CTI_" & dia.ToString("yyyyMMdd_HHmmss") & ".xlsx"
        Dim result As Boolean = p_exporta.GeneraExcel(dt, filename)
        If result = False Then
            MsgBox(" Error al generar el archivo, consulta a tu area de IT")
        Else
            ' Runs only when GeneraExcel returns True.
            Process.Start(filename)
        End If

    End Sub

    Private Sub GrupoCaptura_Enter(sender As Object, e As EventArgs) Handles GrupoCaptura.Enter

    End Sub
End Class
