Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

''' <summary>
''' Captures the customer an invoice is made out to (Siigo's customer block). Guardar checks the data and closes with
''' DialogResult.OK and ClienteCreado = True; the caller reads the Cliente* values and txtIdentificacion.
''' ClienteCiudadCodigo is "Municipio - código DANE" (e.g. "Bogota - 11001"), as the callers split it.
''' </summary>
Public Class AltaClienteListo

    Public ClienteCreado As Boolean = False
    Public ClienteTipoId As Integer
    Public ClienteNombre As String = ""
    Public ClienteApellidos As String = ""
    Public ClienteDireccion As String = ""
    Public ClienteCiudadCodigo As String = ""
    Public ClienteTelefono As String = ""
    Public ClienteEmail As String = ""
    Public ClienteRegimen As String = ""
    Public ClienteEnPersona As String = ""

    ' The callers may show the same dialog twice; what was captured the first time stays.
    Private Sub AltaClienteListo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If cmbCiudad.Items.Count > 0 Then Exit Sub
        Dim cmd As New MySqlCommand("SELECT DISTINCT LEFT(codigodane, 5) AS codigo, nom_municipio FROM codigo_dane ORDER BY nom_municipio")
        For Each r As DataRow In _GetDataTable(cmd).Rows
            cmbCiudad.Items.Add(New RadListDataItem With {.Text = r("nom_municipio").ToString() & " - " & r("codigo").ToString()})
        Next
        cmbTipoId.SelectedIndex = 0
        cmbTipoPersona.SelectedIndex = 0
        cmbRegimen.SelectedIndex = 1
    End Sub

    ' NIT customers are companies, the other documents people.
    Private Sub cmbTipoId_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cmbTipoId.SelectedIndexChanged
        cmbTipoPersona.SelectedIndex = If(cmbTipoId.SelectedValue = "31", 1, 0)
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim faltan As New List(Of String)
        If Not txtIdentificacion.Text.Trim().All(AddressOf Char.IsDigit) OrElse txtIdentificacion.Text.Trim() = "" Then faltan.Add("identificación (solo números)")
        If txtNombre.Text.Trim() = "" Then faltan.Add("nombre")
        If txtDireccion.Text.Trim() = "" Then faltan.Add("dirección")
        If cmbCiudad.SelectedItem Is Nothing Then faltan.Add("ciudad")
        If Not txtEmail.Text.Contains("@") Then faltan.Add("correo")
        If faltan.Count > 0 Then
            RadMessageBox.Show("Capture: " & String.Join(", ", faltan), "Datos del cliente", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
            Exit Sub
        End If

        txtIdentificacion.Text = txtIdentificacion.Text.Trim()
        ClienteTipoId = CInt(cmbTipoId.SelectedValue)
        ClienteEnPersona = cmbTipoPersona.SelectedValue
        ClienteNombre = txtNombre.Text.Trim()
        ClienteApellidos = txtApellidos.Text.Trim()
        ClienteDireccion = txtDireccion.Text.Trim()
        ClienteCiudadCodigo = cmbCiudad.SelectedItem.Text
        ClienteTelefono = txtTelefono.Text.Trim()
        ClienteEmail = txtEmail.Text.Trim()
        ClienteRegimen = cmbRegimen.SelectedValue
        ClienteCreado = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ClienteCreado = False
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
