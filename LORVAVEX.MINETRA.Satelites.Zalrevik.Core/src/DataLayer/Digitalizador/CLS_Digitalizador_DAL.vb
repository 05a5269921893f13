Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace DataLayer.Digitalizador

    ''' <summary>
    ''' Gives the gDigitalizador book's table name through a new CLS_DiotocTables built with this
    ''' connection string. It passes the book name together with the column definitions of the
    ''' scanned-file records.
    ''' </summary>
    Public Class CLS_Digitalizador_DAL
        Inherits CLS_BaseDataObject

        Public Const BookName As String = "gDigitalizador"

        Public Function TableName() As String
            Return New CLS_DiotocTables With {.ConnectionString = ConnectionString}.Table(BookName,
                "Descripcion NVARCHAR(500), FileFullName NVARCHAR(500), FileSizeDoc NVARCHAR(50), FileDataId INT, DocId INT, BookId INT, FileName NVARCHAR(250), FileType NVARCHAR(50)")
        End Function
    End Class

End Namespace
