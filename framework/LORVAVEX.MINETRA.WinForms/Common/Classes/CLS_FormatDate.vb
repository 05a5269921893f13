Namespace Common.Classes
    Public Class CLS_FormatDate
        ''' <summary>The date a query is made for: today, without the time of day.</summary>
        Public Shared Function GetFechaConsulta() As Date
            Return Date.Today
        End Function
    End Class
End Namespace
