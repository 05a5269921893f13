' Designer-side part of a ribbon form: construction builds its controls through
' InitializeComponent, it holds fields for a data table, general configuration, company data and
' several book datasets, and disposal releases its component container.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BulkXmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private m_DataSource As DataTable = Nothing
    Private generalConfigBAL As Core.BusinessLayer.CLS_GeneralConfigBAL
    Private generalConfigInfo As Core.EntityObjects.CLS_GeneralConfigInfo
    Private ClientsDataset As CLS_BookDataset
    Private SuppliersDataset As CLS_BookDataset
    Private TrabajadorDataset As CLS_BookDataset
    Private ProductDataset As CLS_BookDataset
    Private SupplierProductDataset As CLS_BookDataset
    Private TrabajadorProductDataset As CLS_BookDataset
    Private CompanyInfo As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
    Private ComplementoComercioExterior As List(Of Core.EntityObjects.Complementos.CLS_ComercioExteriorInfo)
    Private IsMisatix As Boolean = False
    Private _SucursalParam As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose (disposing is True) and only if
            ' the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this runs in Finally, the base form is still disposed even when disposing
            ' the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
