' Declares the grid columns, check-box editor and label fields of a partial ribbon form that
' inherits a shared base form, plus public properties that outside code can set on the form.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
Partial Public Class ZalrevikImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these columns' events, and assigning a
    ''' new object to the field moves those handlers to it.
    ''' </summary>
    Private WithEvents FechaEmisiongridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents DescuentoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents PorcentajeISHGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents AddendagridColumn As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' A repository check editor is an in-place editor that grid columns can use to show Boolean
    ''' cells as check boxes.
    ''' </summary>
    Private WithEvents repositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents MontoPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents TipoCambioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents UUID_ECCOMBUSTIBLEgridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents TipoOperacion_ECCOMBUSTIBLEgridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents NumeroDeCuenta_ECCOMBUSTIBLEgridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents SubTotal_ECCOMBUSTIBLEgridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents Total_ECCOMBUSTIBLEgridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents OrigenLabelControl As DevExpress.XtraEditors.LabelControl

    Public Property m_IsCancelledVisible As Boolean
    ''' <summary>
    ''' This starts as Nothing until a list is assigned, so code must set it before enumerating it.
    ''' </summary>
    Public Property OrigenesConsultados As List(Of OrigenStruct)
    ''' <summary>
    ''' This defaults to 0 when no caller sets it.
    ''' </summary>
    Public Property SesionId As Integer
    Public Property StringConexionSINF As String
End Class
End Namespace
