Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer

Namespace BusinessLayer

    ''' <summary>The Oracle views payroll receipts are imported from.</summary>
    Partial Public Class CLS_ImportTHFromView_BAL
        ''' <summary>
        ''' Creates a fresh data-layer object without applying this class's ConnectionString and
        ''' hands it the six connection parts unchanged, so the Boolean is exactly what that
        ''' data-layer test returns.
        ''' </summary>
        Public Function TestConnection(ByVal PROTOCOL As String, ByVal HOST As String, ByVal PORT As String, ByVal SERVICE_NAME As String, ByVal User As String, ByVal Password As String) As Boolean
            Return New CLS_ImportTHFromView_DAL().TestConnection(PROTOCOL, HOST, PORT, SERVICE_NAME, User, Password)
        End Function
    End Class

End Namespace
