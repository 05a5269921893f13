Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The group names of option GAT (captured in their book; here read and given their period).</summary>
    Public Class CLS_GruposNombresBAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_GruposDAL
            Return New CLS_GruposDAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>The group with that number, or Nothing.</summary>
        Public Function GetEntityObjects(ByVal Id As Integer) As CLS_GruposNombresInfo
            Return Dal().GetNombres("NUM_DOC = @id", {"@id"}, {Id}).FirstOrDefault()
        End Function

        ''' <summary>The groups of a month (1-12) and year.</summary>
        Public Function GetEntityObjects(ByVal Mes As Integer, ByVal Anio As Integer) As List(Of CLS_GruposNombresInfo)
            Return Dal().GetNombres("MesGrupo = @m AND AnioGrupo = @a", {"@m", "@a"}, {Mes, Anio})
        End Function

        ''' <summary>Stamps the group with the month and year it is for.</summary>
        Public Function GrabaMesAnioGrupo(ByVal Id As Integer, ByVal Mes As Integer, ByVal Anio As Integer) As Integer
            Return Dal().SetPeriodo(Id, Mes, Anio)
        End Function

    End Class

End Namespace
