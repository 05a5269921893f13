Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The log (bitácora) of imports and downloads: option GAJ shows it.</summary>
    Partial Public Class CLS_BitacoraBAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_BitacoraDAL
            Return New CLS_BitacoraDAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>Writes the entry; the user is the one signed in when the entry names none.</summary>
        Public Function Save(ByVal Info As CLS_BitacoraInfo) As Integer
            If String.IsNullOrEmpty(Info.Usuario) AndAlso PROCNASA.GLOBAL.gUsuario IsNot Nothing Then Info.Usuario = PROCNASA.GLOBAL.gUsuario.Login
            Info.Id = Dal().Insert(Info)
            Return Info.Id
        End Function

        ''' <summary>Writes one entry for an event on a file (a download, a cancellation …), dated now.</summary>
        Public Shared Function PushBitacora(ByVal Evento As String, ByVal FileName As String, ByVal FullFileName As String, ByVal IdgMaestra As Integer,
                                            ByVal Message As String, ByVal Origen As String, ByVal XML As String) As Integer
            Dim info As New CLS_BitacoraInfo With {.Evento = Evento, .FileName = FileName, .FullFileName = FullFileName, .IdgMaestra = IdgMaestra,
                                                   .Message = Message, .Origen = Origen, .XML = XML, .FechaDeEvento = Now, .FechaImportacion = Now}
            Return (New CLS_BitacoraBAL).Save(info)
        End Function

        ''' <summary>The saved view (subset) of the bitácora that option GAJ shows, created the first time it is asked for.</summary>
        Public Function GetOrCreateBitacoraSubset(ByVal Id As Integer) As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
            Dim book = New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.GetBook(CLS_BitacoraDAL.BookName)
            If book Is Nothing Then Throw New Exception(String.Format("No existe el book {0}", CLS_BitacoraDAL.BookName))
            Return GetOrCreateBookSubset("ZALREVIK_BITACORA", "Bitácora", book)
        End Function

    End Class

End Namespace
