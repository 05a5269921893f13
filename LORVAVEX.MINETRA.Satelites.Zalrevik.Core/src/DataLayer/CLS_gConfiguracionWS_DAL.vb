Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace DataLayer

    ''' <summary>The configuration of the CFDI-list web service: the first active row of the gConfiguracionWS book.</summary>
    Public Class CLS_gConfiguracionWS_DAL
        Inherits CLS_BaseDataObject

        ''' <summary>
        ''' Rows are looked up in the header table that CLS_MAESTRA maps this book name to, so
        ''' GetEntityObject reads from that table and Insert and Update write to that book.
        ''' </summary>
        Public Const BookName As String = "gConfiguracionWS"

        Public Function GetEntityObject() As CLS_gConfiguracionWS_Info
            Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            ' TOP 1 with ORDER BY NUM_DOC picks the row with the lowest positive NUM_DOC, so any
            ' further rows in the book are never read here.
            Dim dt = ExecuteDatatable(String.Format("SELECT TOP 1 * FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC", table))
            ' With no row this returns Nothing rather than an empty object, so callers must check
            ' before reading URL or the credentials.
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r = dt.Rows(0)
            ' ToString turns a DBNull column into an empty string, so every text property comes
            ' back non-null; only NUM_DOC must convert to Integer.
            Return New CLS_gConfiguracionWS_Info With {.Id = CInt(r("NUM_DOC")), .URL = r("URL").ToString, .UserName = r("UserName").ToString,
                                                       .Password = r("Password").ToString, .wsSing = r("wsSing").ToString, .wsOption = r("wsOption").ToString}
        End Function

        ''' <summary>
        ''' Insert and Update share this list, so both always write the same five columns.
        ''' </summary>
        Private Shared Function Values(ByVal Info As CLS_gConfiguracionWS_Info) As List(Of CLS_FieldValues)
            Return New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("URL", Info.URL), New CLS_FieldValues("UserName", Info.UserName), New CLS_FieldValues("Password", Info.Password),
                New CLS_FieldValues("wsSing", Info.wsSing), New CLS_FieldValues("wsOption", Info.wsOption)}
        End Function

        Public Function Insert(ByVal Info As CLS_gConfiguracionWS_Info) As Integer
            Return Functions.InsertinBook(BookName, Values(Info), Nothing, ConnectionString)
        End Function

        Public Function Update(ByVal Info As CLS_gConfiguracionWS_Info) As Integer
            ' Info.Id must be the NUM_DOC that GetEntityObject read; it picks the record to
            ' overwrite.
            Return Functions.UpdateinBook(BookName, Values(Info), Nothing, Info.Id, ConnectionString)
        End Function

    End Class

End Namespace
