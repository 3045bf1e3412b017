' Declares the designer-side part of a Telerik RadForm that holds a grid, filter lists, date
' pickers, radio buttons, an action drop-down and a progress bar as WithEvents fields, together
' with public id and text fields that other code can read or set on the form instance. The
' constructor runs InitializeComponent, which creates and assigns the controls, so it has to
' finish before any control field is touched. Dispose releases the designer component container
' first and then hands over to the base form's cleanup.
Imports MerchantBLLWinForm
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports BrilaLia.DHL_Shipping
Imports WinFormApp
Imports System.Data.OleDb
Imports MySqlConnector
Imports MerchantBLLWPF.POS_BLL
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF.Helpers
Imports MerchantBLLWPF.ViewModels.ERP
Imports MerchantBLLWPF.Services.ERP
Imports MerchantBLLWPF
Imports Telerik.WinControls.Data
Imports System.Media
Imports RestSharp
Imports InventoryService = MerchantBLLWPF.Services.ERP.InventoryService

Imports MerchantBLLWinForm.SalesOrderProductInstruction_BLL

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs even if disposing the component
        ' container throws an exception.
        Try
            ' The container is disposed only on an explicit Dispose call, when disposing is True
            ' and not during finalization, and only if it was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and each
    ''' field stays Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents LinkUnselectAll As LinkLabel
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkSelectAll As LinkLabel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents ChannelStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents StatusIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents isCartCHK As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents isKitCHK As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents InventoryAllRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory0RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory1RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents WarehouseIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents pgbImpresionGuias As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cbshippingtype As Telerik.WinControls.UI.RadListControl
    Friend WithEvents RLC_carrier As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LBL_carrier As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel

    ''' <summary>
    ''' The id fields start at 0, so code reading them has to treat 0 as the value left when nothing
    ''' has set the field.
    ''' </summary>
    Public warehouse_id As Integer = 0
    Public asignar_warehouse_id As Integer = 0
    Public dropshipping_warehouse_id As Integer = 0
    Public warranty_type_id As Integer = 0
    ''' <summary>
    ''' These String fields have no initializer and start as Nothing, not an empty string, so
    ''' callers must allow for a null value.
    ''' </summary>
    Public warranty_comments As String
    Public warranty_tracking_number As String
    Public cancel_reason As String

    ''' <summary>
    ''' Runs InitializeComponent first so that the control fields exist before any event handler or
    ''' caller uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
