' For 006 xGDC260010.vb, xGDC250010.vb, CfdiImportForm: the output of a saved report, as
' CLS_Report.PerformReport's Mode takes it; and the Activated the screens build their grid selectors in (checked under
' Mono and Xvfb: without it option GAU and SINF_GRUPOS fail with "Object reference not set" on their first search).
''' <summary>How eBOOK.CLS_Report.PerformReport shows a report: ODefault (0) is its usual viewer.</summary>
Public Enum ReportOutputFormat
    ODefault = 0
End Enum

''' <summary>
''' The screens build their grid selectors in their Activated handler (xGDC250010, CfdiImportForm …). Under Mono (checked
''' on Xvfb, with and without a window manager) a dialog that is shown is not activated; then Shown raises it once.
''' </summary>
Partial Public Class eBookGeneralRibbonForm
    Private m_WasActivated As Boolean

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        m_WasActivated = True
        MyBase.OnActivated(e)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        If Not m_WasActivated Then OnActivated(EventArgs.Empty)
    End Sub
End Class
