' Sets up the purchase order form: business-layer helpers and tax totals are created with each
' instance, the constructor builds the designer controls, and Dispose releases the component
' container before the base form.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC


Namespace OC
Partial Public Class PurchaseOrderForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms

    Private DocExtrasBAL As New CLS_DocumentosExtrasBAL
    Private gControlOrdenBAL As New CLS_gControlOrdenCompra_BAL

    Dim NumOCExpress As String = String.Empty
    Dim NumPartida As String = String.Empty
    Dim CveCentroCosto As String = String.Empty
    ''' <summary>
    ''' Transferred and withheld tax totals start at zero.
    ''' </summary>
    Private IVATraslado As Decimal = 0
    Private IEPSTraslados As Decimal = 0
    Private IVARetenciones As Decimal = 0
    Private IEPSRetenciones As Decimal = 0
    Private ISRRetenciones As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally lets the base form dispose even if releasing the components throws.
        Try
            ' Components are released only on explicit disposal, not from a finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
