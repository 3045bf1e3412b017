' Declares the designer-managed half of a Telerik RadForm: its controls as WithEvents fields, a
' few public fields that other code can set or read, and a guard pair made of an instance flag and
' a shared semaphore. The constructor runs InitializeComponent, which must happen before any
' control field is used, since those fields stay Nothing until it assigns them. Dispose releases
' the components container and then the base form.
Imports Telerik.WinControls.UI
Imports MerchantModelFacwin = MerchantBLLWinForm.Model
Imports System.Threading
Imports System.Net.Http
Imports MySqlConnector

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls with Handles clauses, and the binding
    ''' moves along when a field is reassigned.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CustomerIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents cmbEnviadoAF As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTTotalAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents OrderTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ChkFacturable As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmdImportarExcel As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnFacListoCS_SR As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmdImportarAF As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnFacturaListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnExportarListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnEnviarListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ChannelStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LinkUnselectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkSelectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents MediationStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OptTimbrado As System.Windows.Forms.RadioButton
    Friend WithEvents optPedido As System.Windows.Forms.RadioButton
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ProgressBar1 As ProgressBar

    ''' <summary>
    ''' These public fields are open for other forms to set before showing this one or to read
    ''' afterwards; unassigned, they keep these defaults, with CantidadNC at 0.
    ''' </summary>
    Public alta_cliente_res As Boolean = False
    Public cat_nota_credito As Boolean = False
    Public FormaPago As String = ""
    Public CantidadNC As Double
    Public TipoForma As Integer = 0
    Public id_nota As Integer = 0
    ''' <summary>
    ''' Per-instance flag, False for each new form, so it cannot see a process running in another
    ''' open instance.
    ''' </summary>
    Private _procesoEnEjecucion As Boolean = False
    ''' <summary>
    ''' Shared, so every instance of the form contends for this one semaphore; with count 1 and
    ''' maximum 1, only one holder at a time, and an extra Release past the maximum throws
    ''' SemaphoreFullException.
    ''' </summary>
    Private Shared ReadOnly _lockProceso As New SemaphoreSlim(1, 1)

    ''' <summary>
    ''' Control fields are usable only once InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form dispose even when disposing the components throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components is Nothing when no component needed the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
