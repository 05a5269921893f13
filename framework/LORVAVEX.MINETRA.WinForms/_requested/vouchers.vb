' Requested by vouchers (006 xGDC260010.vb): the output of a saved report, as CLS_Report.PerformReport's Mode takes it.
''' <summary>How eBOOK.CLS_Report.PerformReport shows a report: ODefault (0) is its usual viewer.</summary>
Public Enum ReportOutputFormat
    ODefault = 0
End Enum
