' Declares the designer-side part of a ribbon form whose main view is a DevExpress grid. Its
' columns cover series, folio, payment and stamping dates, issuer and receiver tax IDs and names,
' UUID, subtotal, IVA, total, currency, version, payment form and method, and payroll type, plus
' check columns and a lookup editor for grouping. Construction builds the controls, and disposal
' releases the designer container before the base form. The remaining fields are state shared
' across the class: record lists, tax data tables, report and configuration helpers, two
' background callbacks, and the selected origin, month and year.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Framework
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls

Imports System.Diagnostics
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Enumerations

Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing

Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer

Imports CFDLib
Imports DevExpress.XtraGrid

Imports DevExpress.XtraGrid.Columns

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ZalrevikImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' VB runs field initializers such as ReportBAL, generalConfigBAL and columnasNuevas after the
    ''' implicit base constructor and before this body, so they already exist when
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose call, not on the
            ' finalizer path, and the container is skipped when it was never created.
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
    ''' The WithEvents declarations here and below let methods attach to control events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents AnioSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents FormCtrL_GeneralAgrupaciones As LORVAVEX.MINETRA.Satelites.Zalrevik.CTRL_GeneralAgrupaciones
    Friend WithEvents ImportGrid2Control1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents ImportGrid1View As DevExpress.XtraGrid.Views.Grid.GridView

    Friend WithEvents IdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaTimbradoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AgrupacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Repository editor for cells in the grouping column, separate from the column object itself.
    ''' </summary>
    Friend WithEvents AgrupacionRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents TipoComprobanteGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RazonSocialReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SubTotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IvaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MonedaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsCancelledGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' The IsCancelled, IsValid and PolizaGenerada columns each have their own check-edit
    ''' repository item, declared alongside.
    ''' </summary>
    Friend WithEvents IsCancelledRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents MessageGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents IsValidGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsValidRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents TipoNominaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PeriodicidadGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PolizaGeneradaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PolizaGeneradaRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImporteISHGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VersionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FormaDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MetodoDePagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RPTRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' These three fields share the same element type and start as Nothing until assigned.
    ''' </summary>
    Dim m_gMaestraList As List(Of CLS_gMaestraInfo)
    Dim m_gMaestraVigeList As List(Of CLS_gMaestraInfo)
    Dim m_gMaestraCancList As List(Of CLS_gMaestraInfo)
    Dim AgrupacionesList As List(Of CLS_AgrupacionesInfo)
    Dim TempGridCheckMarkSelection As GridCheckBoxRowSelector
    Dim dtFacturasImpuestos As DataTable
    Dim dtNombresImpuestos As DataTable
    ''' <summary>
    ''' Created empty at construction, so items can be added without a Nothing check.
    ''' </summary>
    Dim columnasNuevas As New List(Of String)
    Public ExisteConexion As Boolean
    Public BaseVacia As Boolean
    Dim ReportBAL As New CLS_ReportBAL
    Dim ReportInfo As CLS_ReportInfo
    ''' <summary>
    ''' Trim on this literal leaves "Clientes", the origin value held from construction onward.
    ''' </summary>
    Public OrigenSeleccionado As String = "Clientes".Trim
    ''' <summary>
    ''' Holds exactly two currency strings, "MXN" and "PESOS".
    ''' </summary>
    Dim MonedasList() As String = {"MXN", "PESOS"}
    ''' <summary>
    ''' The two callback fields are separate instances, so two background operations can each keep
    ''' their own callback.
    ''' </summary>
    Dim callback As CLS_BackgroundCallBack
    Dim callback2 As CLS_BackgroundCallBack
    Dim MesSeleccionado As String
    Dim AnioSeleccionado As Integer
    Dim LoadingSplash As CTRL_LoadingSplash
    Dim generalConfigBAL As New CLS_GeneralConfigBAL
    Dim generalConfig As CLS_GeneralConfigInfo
    ''' <summary>
    ''' Starts at zero with each new form instance.
    ''' </summary>
    Dim DataSetCounter As Integer = 0

    'Variable global para conservar el ID de Sesión

    'Variable global para conservar la cadena de conexión de zalrevik
End Class
End Namespace
