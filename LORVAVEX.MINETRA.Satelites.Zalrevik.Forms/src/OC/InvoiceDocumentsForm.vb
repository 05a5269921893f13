' Declares the designer-managed part of a ribbon form derived from eBookGeneralRibbonForm. It
' holds ribbon buttons and page groups, grid columns with check-box in-place editors, a status
' lookup editor, and a check editor placed through layout items. Because the class is Partial,
' these fields join any other Partial declarations of the same class at compile time. Private
' fields hold a business-layer object, a row selector, splash and background-callback helpers, the
' searched status and session variables.
Imports System.ComponentModel
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Namespace OC
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class InvoiceDocumentsForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        'Requerido por el Diseñador de Windows Forms
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Friend WithEvents lets each control be referenced anywhere in the assembly and have its
        ''' events bound with Handles clauses. Assigning a new instance to one of these fields moves
        ''' those handlers from the old object to the new one.
        ''' </summary>
        Friend WithEvents DownloadPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents DownloadAcuseBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents PrepolizaBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents ContratoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents ContabilizarBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents EstatusGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
        ''' <summary>
        ''' Typed as LookUpEdit, whose dropdown items come from a bound data source, even though its
        ''' name says ComboBox.
        ''' </summary>
        Friend WithEvents EstatusComboBoxEdit As DevExpress.XtraEditors.LookUpEdit
        Friend WithEvents ContabilizacionManualBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ExportExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents ShowContratoBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents AdjuntarArchivoBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents AdjuntarNotasBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ExistsFilesGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents ExistsNotesGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents ExistsContratosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents FolioPolizaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        ''' <summary>
        ''' RepositoryItemCheckEdit is an in-place editor that a grid column can use to draw a
        ''' Boolean cell as a check box, and one repository item may serve several columns.
        ''' </summary>
        Friend WithEvents FilesRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Friend WithEvents NotesRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Friend WithEvents ContratosRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Friend WithEvents TipoContabilizacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents ShowPolizaBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents ProrrateoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents ProrrateoRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Friend WithEvents ShowDocProrrateoBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents OrigenSystemGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents CloseOCBarButtonItem As DevExpress.XtraBars.BarButtonItem
        ''' <summary>
        ''' A standalone check box, unlike the grid's repository check editors, so its value lives
        ''' on the control rather than in a row.
        ''' </summary>
        Friend WithEvents TodoCheckEdit As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents UserRegisterGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents FhaAltaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents BtnRechazarFactura As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents CambiarGastosBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents RechazadoItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Friend WithEvents RejectedGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents MotivoRechazoGridColumn As DevExpress.XtraGrid.Columns.GridColumn

#Region "Declaraciones"
        ''' <summary>
        ''' Business  Aplication Layer
        ''' </summary>
        ''' <remarks></remarks>
        Private OCMultiempresaBAL As Core.BusinessLayer.OC.CLS_OCMultiempresa_BAL

        ''' <summary>
        ''' Declared without WithEvents, so any events it raises cannot be bound through Handles
        ''' clauses and would need AddHandler.
        ''' </summary>
        Private TempGridCheckBoxRowSelection As WinForms.Common.GridCheckBoxRowSelector

        ''' <summary>
        ''' Shares its name with the DevExpress SplashScreenManager type. Inside this class the
        ''' unqualified name resolves to this field, and VB still lets the type's Shared members be
        ''' reached through it.
        ''' </summary>
        Private SplashScreenManager As SplashScreenManager
        Private Callback As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
        Private Splash As PROCNASA.Controls.CTRL_LoadingSplash

        ''' <summary>
        ''' Holds a value of the EstatusFactura type nested in CLS_gControlOrdenCompra_Info.
        ''' </summary>
        Private EstatusBusqueda As Core.EntityObjects.OC.CLS_gControlOrdenCompra_Info.EstatusFactura
        Private SessionBal As CoreFoundation.eBook.CLS_SESS_VARS
#End Region

    End Class
End Namespace
