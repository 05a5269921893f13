Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Digitalizador

Namespace BusinessLayer.Digitalizador

    ''' <summary>Documents attached to a voucher (DocId): the record in gDigitalizador, the file in dbFilesAttach ("@gDigitalizador", record id).</summary>
    Public Class CLS_Digitalizador_BAL
        ''' <summary>
        ''' Stores documents attached to a voucher in two places: a row in the data layer's table
        ''' and the file bytes in dbFilesAttach, linked both ways by record id and FileDataId. Every
        ''' method builds its data layer through Dal, so a non-empty per-call connection string
        ''' overrides ConnectionString. Save writes the row first, then the attachment, then the
        ''' link back to it. Reads and deletes address each store separately.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' Returns a data layer on Cs, or on ConnectionString when Cs is Nothing or empty.
        ''' </summary>
        Private Function Dal(ByVal Cs As String) As DataLayer.Digitalizador.CLS_Digitalizador_DAL
            Return New DataLayer.Digitalizador.CLS_Digitalizador_DAL With {.ConnectionString = If(String.IsNullOrEmpty(Cs), ConnectionString, Cs)}
        End Function

        Public Function Save(ByVal Info As CLS_Digitalizador_Info, ByVal Cs As String) As Integer
            Dim d = Dal(Cs)
            Dim t = d.TableName()
            ' The file is read before any insert, so a missing or unreadable file throws without
            ' leaving a row behind.
            Dim data As Byte() = File.ReadAllBytes(Info.FileFullName)
            ' Inserts with FileDataId 0 and takes the new identity from SCOPE_IDENTITY; with no
            ' current user, USUARIO is stored as an empty string.
            Info.Id = CInt(d.ExecuteScalar(String.Format("INSERT INTO {0} (FHA_ALTA, USUARIO, Descripcion, FileFullName, FileSizeDoc, FileDataId, DocId, BookId, FileName, FileType) VALUES (GETDATE(), @u, @de, @ff, @fs, 0, @doc, @book, @fn, @ft); SELECT CAST(SCOPE_IDENTITY() AS INT)", t),
                {"@u", "@de", "@ff", "@fs", "@doc", "@book", "@fn", "@ft"},
                {If(PROCNASA.GLOBAL.gUsuario Is Nothing, "", PROCNASA.GLOBAL.gUsuario.Iniciales), Info.Descripcion, Info.FileFullName, Info.FileSizeDoc, Info.DocId, Info.BookId, Info.FileName, Info.FileType}))
            ' The attachment is keyed by "@" plus the book name and the new row id, so it can only
            ' be saved once the insert has produced that id.
            Info.FileDataId = New CLS_FileAttach With {.ConnectionString = d.ConnectionString}.Save(New CLS_FileAttachInfo With {
                .ProgramSec = "@" & DataLayer.Digitalizador.CLS_Digitalizador_DAL.BookName, .IdSec = Info.Id, .FileName = Info.FileName & Info.FileType, .ContentType = Info.FileType, .FileData = data})
            ' Links the row to the stored file; until this runs, the row keeps FileDataId 0.
            d.ExecuteNonQuery(String.Format("UPDATE {0} SET FileDataId = @f WHERE NUM_DOC = @id", t), {"@f", "@id"}, {Info.FileDataId, Info.Id})
            Return Info.Id
        End Function

        Public Function GetDocumentosDigitalizados(ByVal DocId As Integer, ByVal Cs As String) As DataTable
            Dim d = Dal(Cs)
            Return d.ExecuteDatatable(String.Format("SELECT NUM_DOC, FHA_ALTA, FileName, FileType, FileSizeDoc, Descripcion, DocId, BookId, FileDataId FROM {0} WHERE DocId = @doc ORDER BY NUM_DOC", d.TableName()), {"@doc"}, {DocId})
        End Function

        Public Function GetEntityObject(ByVal Id As Integer, ByVal Cs As String) As CLS_Digitalizador_Info
            Dim d = Dal(Cs)
            Dim dt = d.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC = @id", d.TableName()), {"@id"}, {Id})
            ' An unknown id yields Nothing rather than an empty object.
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r = dt.Rows(0)
            ' s and n turn DBNull into "" and 0, so null columns never fail the casts below.
            Dim s = Function(c As String) If(IsDBNull(r(c)), "", CStr(r(c)))
            Dim n = Function(c As String) If(IsDBNull(r(c)), 0, CInt(r(c)))
            Return New CLS_Digitalizador_Info With {.Id = CInt(r("NUM_DOC")), .Descripcion = s("Descripcion"), .FileFullName = s("FileFullName"), .FileSizeDoc = s("FileSizeDoc"),
                .FileDataId = n("FileDataId"), .DocId = n("DocId"), .BookId = n("BookId"), .FileName = s("FileName"), .FileType = s("FileType")}
        End Function

        Public Function Delete(ByVal Id As Integer, ByVal Cs As String) As Integer
            Dim d = Dal(Cs)
            ' Removes only the row and returns the affected row count; the stored file stays until
            ' DeleteAttachFile is called with that row's FileDataId.
            Return d.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE NUM_DOC = @id", d.TableName()), {"@id"}, {Id})
        End Function

        Public Function DeleteAttachFile(ByVal FileDataId As Integer, ByVal Cs As String) As Integer
            Return Dal(Cs).ExecuteNonQuery("DELETE FROM dbFilesAttach WHERE Id = @id", {"@id"}, {FileDataId})
        End Function
    End Class

End Namespace
