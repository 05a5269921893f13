Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC

Namespace BusinessLayer.OC

    ''' <summary>Extra documents of a purchase-order line (book COM_DocumentosExtras; the file in the detail's "Archivo" file field).</summary>
    Public Class CLS_DocumentosExtrasBAL
        ''' <summary>
        ''' The book whose header and detail tables GetFileByOCByPartida looks up by name.
        ''' </summary>
        Public Const BookName As String = "COM_DocumentosExtras"
        ''' <summary>
        ''' Optional; when empty, Cs falls back to the connection string a new CLS_BaseDataObject
        ''' carries.
        ''' </summary>
        Public Property ConnectionString As String

        Private Function Cs() As String
            Return If(String.IsNullOrEmpty(ConnectionString), New CLS_BaseDataObject().ConnectionString, ConnectionString)
        End Function

        ''' <summary>Writes the header and its detail rows; each detail's Archivo (a file path) is stored as the file of field Archivo.</summary>
        Public Function Save(ByVal Info As CLS_DocumentosExtrasInfo) As Integer
            Dim detail As New List(Of List(Of CLS_FieldValues))
            ' A Nothing Detalle counts as empty, giving a header with no detail rows.
            For Each d In If(Info.Detalle, New List(Of CLS_DocumentosExtrasDETInfo))
                ' The row keeps only the file name; the full path stays on the info object so its
                ' bytes can be read below.
                detail.Add(New List(Of CLS_FieldValues) From {New CLS_FieldValues(CLS_DocumentosExtrasDETInfo.FieldNames.Archivo, Path.GetFileName(d.Archivo))})
            Next
            Dim values As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues(CLS_DocumentosExtrasInfo.FieldNames.Num_Compra, Info.Num_Compra),
                New CLS_FieldValues(CLS_DocumentosExtrasInfo.FieldNames.NumPartida, Info.NumPartida)}
            ' The header goes in first because its number is the IdSec of every attachment saved
            ' below.
            Info.Id = Functions.InsertinBook(BookName, values, detail, Cs())
            ' The book is read only for its Id, which becomes part of ProgramSec.
            Dim book = New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = Cs()}.GetBook(BookName)
            For Each d In If(Info.Detalle, New List(Of CLS_DocumentosExtrasDETInfo))
                d.Id = Info.Id
                ' A path that does not exist on disk keeps its name in the detail row but gets no
                ' attached content.
                If File.Exists(d.Archivo) Then
                    ' ProgramSec reads bookId|D| followed by the Archivo field name, e.g. book 12
                    ' gives "12|D|…". ContentType is the extension with its dot, such as ".pdf".
                    ' All files of one save share the header's number as IdSec.
                    Call New CLS_FileAttach With {.ConnectionString = Cs()}.Save(New CLS_FileAttachInfo With {
                        .ProgramSec = String.Format("{0}|D|{1}", book.Id, CLS_DocumentosExtrasDETInfo.FieldNames.Archivo), .IdSec = Info.Id,
                        .FileName = Path.GetFileName(d.Archivo), .ContentType = Path.GetExtension(d.Archivo), .FileData = File.ReadAllBytes(d.Archivo)})
                End If
            Next
            Return Info.Id
        End Function

        ''' <summary>The documents of that order and line (the last saved), or Nothing.</summary>
        Public Function GetFileByOCByPartida(ByVal OrdenCompra As String, ByVal Partida As String) As CLS_DocumentosExtrasInfo
            Dim m As New CLS_MAESTRA With {.ConnectionString = Cs()}
            Dim h = m.GetHeaderTableName(BookName), det = m.GetDetailTableName(BookName)
            ' Returns Nothing when the book's header table can't be found in this database.
            If String.IsNullOrEmpty(h) Then Return Nothing
            Dim db As New CLS_BaseDataObject With {.ConnectionString = Cs()}
            ' NUM_DOC > 0 skips rows deleted by negation; TOP 1 with DESC picks the newest save
            ' when the same order and line was saved more than once.
            Dim dt = db.ExecuteDatatable(String.Format("SELECT TOP 1 NUM_DOC, Num_Compra, NumPartida FROM {0} WHERE NUM_DOC > 0 AND Num_Compra = @oc AND NumPartida = @p ORDER BY NUM_DOC DESC", h), {"@oc", "@p"}, {OrdenCompra, Partida})
            If dt.Rows.Count = 0 Then Return Nothing
            ' Detalle starts empty, so callers get an empty list rather than Nothing when there is
            ' no detail table or no rows.
            Dim info As New CLS_DocumentosExtrasInfo With {.Id = CInt(dt.Rows(0)("NUM_DOC")), .Num_Compra = CStr(dt.Rows(0)("Num_Compra")), .NumPartida = CStr(dt.Rows(0)("NumPartida")), .Detalle = New List(Of CLS_DocumentosExtrasDETInfo)}
            If Not String.IsNullOrEmpty(det) Then
                ' Only the stored file names come back, in NUM_REN order, not the file data; a
                ' NULL name becomes an empty string.
                For Each r As DataRow In db.ExecuteDatatable(String.Format("SELECT Archivo FROM {0} WHERE NUM_DOC = @d ORDER BY NUM_REN", det), {"@d"}, {info.Id}).Rows
                    info.Detalle.Add(New CLS_DocumentosExtrasDETInfo With {.Id = info.Id, .Archivo = If(IsDBNull(r(0)), "", CStr(r(0)))})
                Next
            End If
            Return info
        End Function
    End Class

End Namespace
