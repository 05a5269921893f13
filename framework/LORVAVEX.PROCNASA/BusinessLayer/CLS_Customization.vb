Namespace BusinessLayer

    ''' <summary>Culture and theme of the signed-in user's configuration (GLOBAL.Customization).</summary>
    Public Class CLS_Customization
        Public Property CultureFormat As String = String.Empty
        Public Property Theme As String = String.Empty
    End Class

End Namespace
