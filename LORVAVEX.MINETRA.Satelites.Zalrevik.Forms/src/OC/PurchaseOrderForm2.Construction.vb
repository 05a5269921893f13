' Sets up a partial ribbon form with class-level business-layer objects and tax totals that start
' at zero, a constructor that builds the designer controls, and disposal of designer components.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC
Imports LORVAVEX.MINETRA.WinForms

Namespace OC
Partial Public Class PurchaseOrderForm2
    Inherits eBookGeneralRibbonForm

    Dim DocExtrasBAL As New CLS_DocumentosExtrasBAL
    Dim gControlOrdenBAL As New CLS_gControlOrdenCompra_BAL
    Dim NumOCExpress As String = String.Empty
    Dim NumPartida As String = String.Empty
    Dim IVATraslado As Decimal = 0
    Dim IEPSTraslados As Decimal = 0
    Dim IVARetenciones As Decimal = 0
    Dim IEPSRetenciones As Decimal = 0
    Dim ISRRetenciones As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped during finalization and when the designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs the base disposal even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

End Namespace
