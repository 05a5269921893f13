Namespace EntityObjects

    ''' <summary>One entry of the log (gBitacora book): what happened to a file during an import or a download.</summary>
    Public Class CLS_BitacoraInfo
        Public Property Id As Integer
        Public Property IdgMaestra As Integer
        Public Property Evento As String = ""
        Public Property FechaDeEvento As Date = Now
        Public Property FechaImportacion As Date = Now
        Public Property FileName As String = ""
        Public Property FullFileName As String = ""
        Public Property Origen As String = ""
        Public Property XML As String = ""
        Public Property Message As String = ""
        Public Property Usuario As String = ""
    End Class

End Namespace
