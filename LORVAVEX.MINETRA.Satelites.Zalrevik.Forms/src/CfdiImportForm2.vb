' Declares the designer-managed half of a ribbon form: its toolbar buttons, tray icon, grid column
' and two background workers, and the state fields the rest of the class shares, such as
' configuration objects, book datasets, a cancellation flag, log path names and progress text. The
' constructor must run InitializeComponent before any control is touched, and Dispose frees the
' designer's component container before the base form cleans up.
Option Strict On
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Threading

Imports LORVAVEX.MINETRA.Core
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Btt
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Sentencias
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_3
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CfdiImportForm2
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CancelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ImportDayBarButtonItem As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' WithEvents lets handler methods bind to these workers' events through Handles clauses.
    ''' </summary>
    Friend WithEvents WSBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents TryBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' Starts as Nothing, so any reader must cope with the unassigned case.
    ''' </summary>
    Private m_DataSource As DataTable = Nothing

    Dim generalConfigBAL As CLS_GeneralConfigBAL
    Dim generalConfigInfo As CLS_GeneralConfigInfo
    Dim ClientsDataset As CLS_BookDataset
    Dim SuppliersDataset As CLS_BookDataset
    Dim TrabajadorDataset As CLS_BookDataset
    Dim ProductDataset As CLS_BookDataset
    Dim SupplierProductDataset As CLS_BookDataset
    Dim TrabajadorProductDataset As CLS_BookDataset
    Dim CompanyInfo As CLS_CompaniaInfo
    ''' <summary>
    ''' Created at construction, unlike the list and dataset fields, which stay Nothing until
    ''' assigned.
    ''' </summary>
    Private comprobante33 As New Comprobante
    Private ComplementoComercioExterior As List(Of CLS_ComercioExteriorInfo)
    Private gTiposDocumentosBAL As CLS_gTipoDocumentoBAL
    Private dsTiposDocumentos As CLS_BookDataset = Nothing
    Dim gConfiguracionWSBAL As CLS_gConfiguracionWS_BAL
    Private CancelImport As Boolean = False
    Private PathLog As String = "Logs"
    Private FileLog As String = "LogLANTERO"
    Private Const FileName As String = "MonitorWebServiceAlen.xml"
    Private ErrorQuery As List(Of Date)
    Private XMLALEN As List(Of ListaXML)
    Private ListXMLALEN As List(Of List(Of ListaXML))
    Private maxInsert As Integer = 0
    ''' <summary>
    ''' Progress is kept as display text starting at "0%", not as a number.
    ''' </summary>
    Private MessagePercentage As String = "0%"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs even if releasing the components
        ' throws.
        Try
            ' The container is checked because it is created only when the form holds components,
            ' and it is released only on an explicit dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
