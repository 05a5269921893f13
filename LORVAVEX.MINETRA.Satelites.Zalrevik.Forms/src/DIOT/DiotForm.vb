' Declares the ribbon form's controls and working state. The constructor runs InitializeComponent,
' and Dispose releases the component container and then the base form. The WithEvents fields hold
' the ribbon buttons, the selection submenu and the grid columns. The private fields hold the
' background callback and splash, the business-layer object, company data, the data tables and
' sets, a data relation, column-name lists and the default origin name. Field initializers run
' before the constructor body, so the column arrays and defaultOrigin are already set when
' InitializeComponent runs.
Imports LORVAVEX.PROCNASA.Controls
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT

Namespace DIOT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DiotForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Constructor"
    ''' <summary>
    ''' The form is built only through this parameterless constructor, so every control field
    ''' depends on InitializeComponent being called here.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

#End Region

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even when disposing the component
        ' container throws.
        Try
            ' When disposing is False, as in a finalizer, the container is skipped. The Nothing
            ' check covers a form whose container was never created.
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
    ''' Each WithEvents field lets event handlers attach through Handles clauses. Assigning a new
    ''' object to one of these fields moves those handlers to that object.
    ''' </summary>
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DownLoadPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents settingsBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents seleccionBarSubItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents MarcarTodosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DesmarcarTodosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MarcarErroresBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DesmarcarErroresBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents IDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoComprobanteGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VersionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MetodoPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FormaDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MonedaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoCambioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IVAGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalDePagosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalDeCreditosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalPagadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SaldoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PagadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AplicaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents HasErrorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MensajeGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NumPolizaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CuentasBarButtonItem As DevExpress.XtraBars.BarButtonItem

#Region "Campos"


    ''' <summary>
    ''' The background callback and the loading splash are kept together as fields, so later calls
    ''' reuse one callback and one splash instead of passing them around.
    ''' </summary>
    Private Callback As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash

    Private DIOT_BAL As Core.BusinessLayer.DIOT.CLS_DIOT_BAL

    Private dtDiot As DataTable
    Private dtFacturasDiot As DataTable
    Private FileName As String
    Private Period As String

    Private CompaniaInfo As MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
    Private CompaniaBAL As MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL

    Private ds As DataSet
    Private dsComercioExterior As DataSet

    Private rel As DataRelation

    ''' <summary>
    ''' These are seven column names given verbatim. Any lookup by these names must use exactly this
    ''' spelling and order.
    ''' </summary>
    Private ColumnsDIOT As String() = New String() {"TipoTercero", "TipoOperacion", "RFC", "IDFISCAL", "NombreExtranjero", "PaisResidencia", "Nacionalidad"}

    ''' <summary>
    ''' These are seventeen column names. They mix spaced forms such as "Valor Actos 16%" with
    ''' unspaced forms such as "IVANoAcreditable16%". Each entry must be used exactly as written,
    ''' including spaces and percent signs.
    ''' </summary>
    Private ColumnsDIOTIImpuestos As String() = New String() {"Valor Actos 16%", "Valor Actos 15%", "IVANoAcreditable16%", "Valor Actos 11%", "Valor Actos 10%", "Valor Actos 8%", "IVANoAcreditable11%", "IVANoAcreditable8%", "ValorActosByS16%", "IVANoAcreditableImportacion16%", "ValorActosByS11%", "IVANoAcreditableImportacion11%", "ValorActosBySExentos", "Valor Actos 0%", "ActosExentos", "IVARetenido", "Devoluciones"}

    Private configInfo As Core.EntityObjects.DIOT.CLS_ConfigDIOT_Info

    ''' <summary>
    ''' Enum.GetName turns the Facturas member of Origen into its name as a string, so this field
    ''' holds "Facturas". If that member is renamed, this value follows the new name.
    ''' </summary>
    Private defaultOrigin As String = System.Enum.GetName(GetType(CLS_DIOT_BAL.Origen), CLS_DIOT_BAL.Origen.Facturas)

#End Region

End Class
End Namespace
