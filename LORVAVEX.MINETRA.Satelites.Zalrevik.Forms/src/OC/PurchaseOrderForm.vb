' Holds the designer-managed part of a DevExpress ribbon form that inherits
' eBookGeneralRibbonForm. It declares layout items, text editors such as TextEditSerie,
' TextEditFolio and TextEditFechaTimbrado, ribbon buttons and groups, an image collection, and a
' grid column edited through a button editor. Alongside the controls it keeps private state in two
' datasets, a UUID string and two extra-document info objects, and exposes five auto-properties
' that callers can set or read.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms.ServicioTimbradoCFDI33

Namespace OC
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PurchaseOrderForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that handlers using Handles clauses attach to whatever instance the
    ''' field holds, and follow the field if it is reassigned.
    ''' </summary>
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditCveProv As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BarButtonItemAutomatico As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemManual As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupProrateo As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemVerXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupFacturas As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarButtonItemPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridColumnctacontable As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemButtonEditctacontables As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents TextEditCtaContable As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TextEditSerie As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditFolio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditFechaTimbrado As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemRetFletes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditRetFletes As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' These plain private fields cannot raise Handles-bound events and stay Nothing until
    ''' assigned, so code reading them must check for Nothing first.
    ''' </summary>
    Private m_DatasetOC As DataSet
    Private m_UUID_OC As String
    Private DocExtraInfo As Core.EntityObjects.OC.CLS_DocumentosExtrasInfo
    Private DocExtraDetInfo As Core.EntityObjects.OC.CLS_DocumentosExtrasDETInfo
    Private DsPartidas As DataSet

    ''' <summary>
    ''' Until set, these auto-properties hold their type defaults: Nothing for the strings, 0 for
    ''' Total and Estatus, and Date.MinValue for FechaTimbrado.
    ''' </summary>
    Public Property UUID As String
    Public Property RFC As String
    Public Property Total As Decimal
    Public Property Estatus As Integer
    Public Property FechaTimbrado As Date

End Class
End Namespace
