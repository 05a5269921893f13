' A DevExpress ribbon form for a DIOT report, declared as one part of a partial class. This part
' holds the form's layout controls, its working state (background callback, loading splash,
' business-layer objects, result tables, datasets and a relation) and the fixed column-name lists.
' The constructor builds the controls, and Dispose releases them.
Imports DevExpress.Utils
Imports DevExpress.Utils.Design
Imports LORVAVEX.MINETRA.Core.Standards.CFD
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.SeriesInfo
Imports LORVAVEX.MINETRA.Reports.eBookReporting
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls

Namespace DIOT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DiotReportForm
    Inherits eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of the class handle these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents LayoutControl6 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup6 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem

    Private Callback As CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash
    Private DIOT_BAL As CLS_DIOT_BAL
    Private dtDiot As DataTable
    Private dtFacturasDiot As DataTable
    Private FileName, Period As String
    Private CompaniaInfo As CLS_CompaniaInfo
    Private CompaniaBAL As CLS_CompaniaBAL

    Private ds As DataSet
    Private dsComercioExterior As DataSet
    Private rel As DataRelation

    Private ColumnsDIOT() As String = {"TipoTercero", "TipoOperacion", "RFC", "IDFISCAL", "NombreExtranjero", "PaisResidencia", "Nacionalidad"}
    ''' <summary>
    ''' Tax column names include spaces and percent signs, so any lookup must match them exactly as
    ''' written.
    ''' </summary>
    Private ColumnsDIOTIImpuestos() As String = {"Valor Actos 16%", "Valor Actos 15%", "IVANoAcreditable16%", "Valor Actos 11%", "Valor Actos 10%", "Valor Actos 8%", "IVANoAcreditable11%", "IVANoAcreditable8%", "ValorActosByS16%", "IVANoAcreditableImportacion16%", "ValorActosByS11%", "IVANoAcreditableImportacion11%", "ValorActosBySExentos", "Valor Actos 0%", "ActosExentos", "IVARetenido", "Devoluciones"}
    Private configInfo As CLS_ConfigDIOT_Info
    ''' <summary>
    ''' Enum.GetName returns the member's name, so this holds the text "Pagos" rather than its
    ''' numeric value.
    ''' </summary>
    Private defaultOrigin As String = [Enum].GetName(GetType(CLS_DIOT_BAL.Origen), CLS_DIOT_BAL.Origen.Pagos)

    ''' <summary>
    ''' InitializeComponent must run first, because every layout control is Nothing until it is
    ''' called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Child components are released only on an explicit Dispose call, not when the object
            ' is finalized.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this sits in Finally, the base form still disposes even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
