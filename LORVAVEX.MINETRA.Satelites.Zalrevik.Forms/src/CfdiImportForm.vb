' Declares the designer-side half of a DevExpress ribbon form: ribbon buttons and page groups,
' grid columns with their check-box and memo editors, a grouping control and a label, plus private
' state for list data, a business object, a row-selection helper, two tables and session settings.
' Dispose releases the designer's component container before the base form is disposed. The
' constructor builds the controls through InitializeComponent.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CfdiImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True),
            ' and only when the container was created.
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
    ''' WithEvents lets methods with Handles clauses bind to these controls, and Friend lets code in
    ''' the same assembly reach them.
    ''' </summary>
    Friend WithEvents CtrL_GeneralAgrupaciones1 As CTRL_GeneralAgrupaciones
    Friend WithEvents ShowCancelledBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MessageGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents IsValidGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ShowInfoBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents IsValidRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ValidateBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TipoNominaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PeriodicidadGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PolizaGeneradaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PolizaGeneradaRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents DesmarcarPolizaBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CrearGruposBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GruposBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageCategory1 As DevExpress.XtraBars.Ribbon.RibbonPageCategory
    Friend WithEvents DescargarAcuseCanceladoBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents VerAcuseCanceladoBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ValidarVsSATBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FechaEmisionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ISHImporteGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ISHPorcentajeGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents VersionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FormaDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MetodoDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ExportarEspiritbarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MontoPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TrabajadoresEspiritbarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DescuentoGridColumn As DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' These three fields have no initializer, so they stay Nothing until assigned.
    ''' </summary>
    Private m_gMaestraList As List(Of CLS_gMaestraInfo)
    Private m_gMaestraBAL As CLS_gMaestraBAL
    Dim TempGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckBoxRowSelector

    ''' <summary>
    ''' A Boolean field with no initializer starts False.
    ''' </summary>
    Dim lPrimera As Boolean
    ''' <summary>
    ''' Class-level Dim is Private, and a field with no As clause is typed Object, since inference
    ''' covers only locals, so these two tables are used late-bound.
    ''' </summary>
    Dim dtImpuestos = New DataTable()
    Dim dtFacturasImpuestos = New DataTable()
    Dim ZalrevikPermissions As CLS_PERMISOS
    Dim columnasNuevas As New List(Of String)
    ''' <summary>
    ''' Trim leaves "Clientes" unchanged, so the starting source value is exactly "Clientes".
    ''' </summary>
    Dim OrigenSeleccionado As String = "Clientes".Trim()
    ''' <summary>
    ''' Before assignment, the session id is 0, the connection string is Nothing and the flag is
    ''' False.
    ''' </summary>
    Private M_SessionId As Integer
    Private M_stringConexionSINF As String
    Private m_IsCancelledVisible As Boolean

    ''' <summary>
    ''' Field initializers, such as the two tables, the columnasNuevas list and the "Clientes"
    ''' source, run before InitializeComponent, so they already hold values while the controls are
    ''' being built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
