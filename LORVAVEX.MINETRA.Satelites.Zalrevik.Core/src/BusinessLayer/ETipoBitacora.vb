Namespace BusinessLayer

    ''' <summary>Kinds of entry of the log (bitácora).</summary>
    Public Enum ETipoBitacora
        Informacion = 0
    End Enum

End Namespace
