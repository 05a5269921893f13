Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>The classifications of the vouchers (option GAE), with the "Sin Clasificar" group of each origin and type.</summary>
    Public Class CLS_AgrupacionesBAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_AgrupacionesDAL
            Return New CLS_AgrupacionesDAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>Every active classification.</summary>
        Public Function GetEntityObjects() As List(Of CLS_AgrupacionesInfo)
            Return Dal().GetList(Nothing, Nothing, Nothing)
        End Function

        ''' <summary>The classification with that number, or Nothing.</summary>
        Public Function GetEntityObjects(ByVal Id As Integer) As CLS_AgrupacionesInfo
            Return Dal().GetList("NUM_DOC = @id", {"@id"}, {Id}).FirstOrDefault()
        End Function

        ''' <summary>The unclassified group of that origin and voucher type, or Nothing when there is none.</summary>
        Public Function GetAgrupacionSinClasificar(ByVal Origen As String, ByVal TipoComprobante As String) As CLS_AgrupacionesInfo
            Return Dal().GetList("Nombre = @n AND Origen = @o AND TipoComprobante = @t", {"@n", "@o", "@t"},
                                 {CLS_AgrupacionesInfo.SinClasificar, If(Origen, ""), If(TipoComprobante, "")}).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Rewrites the classification when it has a number, else adds it; returns its number. Its parent is the
        ''' "Sin Clasificar" group of its origin and type (that group's own number for the group itself), so GAE's delete
        ''' dialog offers only the classifications of that origin and type.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_AgrupacionesInfo) As Integer
            Dim Grupo As CLS_AgrupacionesInfo = GetAgrupacionSinClasificar(Info.Origen, Info.TipoComprobante)
            If Grupo IsNot Nothing Then Info.ParentId = Grupo.Id
            If Info.Id > 0 Then
                Dal().Update(Info)
            Else
                Info.Id = Dal().Insert(Info)
                If Grupo Is Nothing AndAlso Info.Nombre = CLS_AgrupacionesInfo.SinClasificar Then
                    Info.ParentId = Info.Id
                    Dal().Update(Info)
                End If
            End If
            Return Info.Id
        End Function

        ''' <summary>Deletes the classification in the caller's transaction; True when it existed.</summary>
        Public Function Delete(ByVal Id As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As Boolean
            Return Dal().Delete(Id, Transaction) > 0
        End Function

    End Class

End Namespace
