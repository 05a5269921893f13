Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The import configurations of the virtual books (gConf_ImportVirtual and its detail).</summary>
    Partial Public Class CLS_gConf_ImportVirtualBAL
        Private Function Dal() As CLS_gConf_ImportVirtualDAL
            Return New CLS_gConf_ImportVirtualDAL
        End Function

        Public Function GetEntityObject(ByVal Id As Integer) As CLS_gConf_ImportVirtualInfo
            Return Dal().GetEntityObject(Id)
        End Function

        Public Function GetEntityObjectDETTable(ByVal Id As Integer) As DataTable
            Return Dal().GetEntityObjectDETTable(Id)
        End Function

        Public Function GetEntityObjectDET(ByVal Id As Integer, ByVal CampoOrigen As String) As CLS_gConf_ImportVirtualDETInfo
            Return Dal().GetEntityObjectDET(Id, CampoOrigen)
        End Function

        ''' <summary>True when no configuration has that name yet.</summary>
        Public Function ValidarNombreExistente(ByVal ProcedureName As String) As Boolean
            Return Dal().ValidarNombreExistente(ProcedureName)
        End Function

        ''' <summary>A new configuration when its Id is 0, over the stored one otherwise; returns its Id.</summary>
        Public Function Save(ByVal Info As CLS_gConf_ImportVirtualInfo) As Integer
            If Info.Id > 0 Then
                Dal().Update(Info)
            Else
                Info.Id = Dal().Insert(Info)
            End If
            Return Info.Id
        End Function

        Public Function Delete(ByVal Id As Integer) As Integer
            Return Dal().Delete(Id)
        End Function

        Public Function DeleteDET(ByVal Id As Integer, ByVal IdDET As Integer) As Integer
            Return Dal().DeleteDET(Id, IdDET)
        End Function

        Public Function GetSimpleHelpTable() As DataTable
            Return Dal().GetSimpleHelpTable()
        End Function

        ''' <summary>Runs configuration ID_Conf: copies the origin book's rows into the destination book.</summary>
        Public Function InsertUpdategMaestra(ByVal BookID_Origen As Integer, ByVal ID_Conf As Integer, ByVal BookidDestino As Integer) As Boolean
            Return Dal().InsertUpdategMaestra(BookID_Origen, ID_Conf, BookidDestino)
        End Function
    End Class

End Namespace
