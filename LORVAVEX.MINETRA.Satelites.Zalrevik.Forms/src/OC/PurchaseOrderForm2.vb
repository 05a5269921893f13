Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC

Namespace OC
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PurchaseOrderForm2
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any handler declared with Handles ButtonEditArchivo attach to whichever
    ''' editor the field currently holds, so assigning a new instance here moves those handlers with
    ''' it.
    ''' </summary>
    Friend WithEvents ButtonEditArchivo As DevExpress.XtraEditors.ButtonEdit
    ''' <summary>
    ''' A DevExpress layout item positions and captions one hosted control inside the LayoutControl,
    ''' so label text and sizing live on the item rather than on the editor.
    ''' </summary>
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditTipoIva As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Empty space items take up layout cells without hosting a control and act only as spacing.
    ''' </summary>
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Bar button items report presses through ItemClick, not through a Click event.
    ''' </summary>
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A grid column shows whichever data source field its FieldName names.
    ''' </summary>
    Friend WithEvents GridColumnNotas As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TextEditCtaContable As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarButtonItemVerXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemVerPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupFacturas As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' Images in this collection are picked by index.
    ''' </summary>
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TextEditFolio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditSerie As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdituuid As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TextEditFechaTimbrado As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Despite its name, this field is a layout item, not the editor that holds the value.
    ''' </summary>
    Friend WithEvents FechaTimbrado As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' These fields are private to the form and start as Nothing, so any code that reads them must
    ''' cope with a form whose order data has not been loaded yet.
    ''' </summary>
    Dim m_DatasetOC As DataSet
    ''' <summary>
    ''' VB's = operator treats Nothing as an empty string, but calling members such as Length on it
    ''' throws.
    ''' </summary>
    Dim m_UUID_OC As String
    ''' <summary>
    ''' Reading members of these objects before they are assigned throws a NullReferenceException.
    ''' </summary>
    Dim DocExtraInfo As CLS_DocumentosExtrasInfo
    Dim DocExtraDetInfo As CLS_DocumentosExtrasDETInfo

End Class
End Namespace
