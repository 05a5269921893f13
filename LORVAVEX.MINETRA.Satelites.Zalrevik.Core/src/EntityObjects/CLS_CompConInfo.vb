Namespace EntityObjects

    ''' <summary>A company (RFC) of the multi-company import and the connection string of its database (gComCon book).</summary>
    Public Class CLS_CompConInfo
        Public Property ID As Integer
        Public Property RFC As String = ""
        Public Property Conn As String = ""
    End Class

End Namespace
