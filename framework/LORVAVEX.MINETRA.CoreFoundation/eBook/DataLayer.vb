Namespace eBook.DataLayer

    ''' <summary>DBMAESTRA: the physical tables of each book, looked up by book name.</summary>
    Public Class CLS_MAESTRA
        Inherits Common.DataLayer.CLS_BaseDataObject

        Private Function Lookup(ByVal BookName As String, ByVal Column As String) As String
            Dim o = DB.Scalar(ConnectionString, String.Format("SELECT M.{0} FROM DBMAESTRA M INNER JOIN dbCONF_BLOQ B ON B.CVE_BLOQ = M.CVE_BLOQ WHERE B.DES_BLOQ = @name AND B.ESTATUS = 'A'", Column), DB.P("@name", UCase(BookName)))
            Return DB.Str(o)
        End Function

        ''' <summary>Header table of the book (empty when the book does not exist).</summary>
        Public Function GetHeaderTableName(ByVal BookName As String) As String
            Return Lookup(BookName, "TAB_ENC")
        End Function

        ''' <summary>Header table of the book of that id (CVE_BLOQ).</summary>
        Public Function GetHeaderTableName(ByVal BookId As Integer) As String
            Return DB.Str(DB.Scalar(ConnectionString, "SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ = @id", DB.P("@id", BookId)))
        End Function

        ''' <summary>Detail table of the book (empty when it has none).</summary>
        Public Function GetDetailTableName(ByVal BookName As String) As String
            Return Lookup(BookName, "TAB_DET")
        End Function

    End Class

    ''' <summary>The detail table of a book on the system database (CLS_MAESTRA.GetDetailTableName).</summary>
    Public Module ModMaestra
        Public Function GetDetailTableName(ByVal BookName As String) As String
            Return New CLS_MAESTRA().GetDetailTableName(BookName)
        End Function
    End Module

    ''' <summary>
    ''' Connections of the virtual books to outside databases (dbCONF_TRANSFVIRTUAL.PROVEEDORBD): an Oracle table is read
    ''' through OPENQUERY on a linked server, a SQL Server table through its four-part name.
    ''' </summary>
    Public Class CLS_Conf_TransfVirtual
        Public Enum ProveedorBDV
            Oracle = 1
            SQLServer = 2
        End Enum
    End Class

End Namespace
