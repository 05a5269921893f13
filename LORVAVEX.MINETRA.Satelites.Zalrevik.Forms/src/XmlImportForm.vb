' A DevExpress ribbon form (partial class) that declares its layout, grid and editor controls, the
' form's disposal logic, and the state fields shared by its members. Those fields cover a
' configuration object, six book datasets, company info, a CFDI 3.3 Comprobante, a list of
' foreign-trade complements, server and binding-field info and some flags. The constructor builds
' the controls through InitializeComponent. Disposal releases the component container and then
' always reaches the base form's Dispose.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_3
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.WinForms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class XmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Descartar reemplazos de formulario para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and only
            ' when a container was created; from a finalizer disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form releases its own resources, including its controls, whichever way the
            ' Try block ended.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on this class receive these controls' events once the fields
    ''' are assigned.
    ''' </summary>
    Friend WithEvents FfinTextEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RetencionesGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ProdTrabajadorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ProdProveedorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ProductoCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TrabajadorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ProveedorCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ClienteCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ChkEValidaEstatusSAT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents OverWriteCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Dim at class level makes these fields Private, and the reference fields below start as
    ''' Nothing.
    ''' </summary>
    Dim m_DataSource As DataTable = Nothing
    Dim generalConfigBAL As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_GeneralConfigBAL
    Dim generalConfigInfo As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_GeneralConfigInfo
    Dim ClientsDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Dim SuppliersDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Dim TrabajadorDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Dim ProductDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Dim SupplierProductDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Dim TrabajadorProductDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Dim CompanyInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
    ''' <summary>
    ''' comprobante33 is the only field here created eagerly with New, so it is never Nothing after
    ''' construction, unlike its neighbours.
    ''' </summary>
    Dim comprobante33 As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_3.Comprobante()
    Dim ComplementoComercioExterior As List(Of LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos.CLS_ComercioExteriorInfo)
    Dim NewPATH As String
    Dim ServerConfigInfo As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_ExternalTable_InfoServerConfig
    Dim BindingFieldsInfo As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_ExternalTable_InfoBindingFields
    ''' <summary>
    ''' Lookups against the database stay off unless a member sets this flag to True.
    ''' </summary>
    Dim AllowFindXmlInDB As Boolean = False

    ''' <summary>
    ''' The list starts as Nothing, so it must be created before any item can be added to it.
    ''' </summary>
    Dim EmpresasProjectsConfig As List(Of xGDC460010.EmpresaProjectConfig)

    ''' <summary>
    ''' IsMisatix starts False. EstadoDeCuentaCombustibleInfo on the next line is explicitly
    ''' Nothing.
    ''' </summary>
    Private IsMisatix As Boolean = False
    Private EstadoDeCuentaCombustibleInfo As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_EstadoDeCuentaCombustibleInfo = Nothing
    ''' <summary>
    ''' The splash screen manager starts as Nothing and must be assigned before it is used.
    ''' </summary>
    Private SplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' InitializeComponent must run first so the control fields exist before any later setup
    ''' touches them.
    ''' </summary>
    Public Sub New()
        ' La llamada a InitializeComponent() es necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

End Class
