Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' The books: dbCONF_BLOQ holds each book (CVE_BLOQ id, DES_BLOQ name in capitals, FOL_ACT next document
    ''' number, CVE_TEMPLATE), DBMAESTRA its header/detail tables (TAB_ENC / TAB_DET).
    ''' </summary>
    Public Class CLS_Book
        Inherits Common.DataLayer.CLS_BaseDataObject

        Friend Const BookSelect As String = "SELECT B.CVE_BLOQ, B.DES_BLOQ, B.DESCRIPCION, B.FOL_ACT, B.CVE_TEMPLATE, B.MODULO, M.TAB_ENC, M.TAB_DET FROM dbCONF_BLOQ B LEFT JOIN DBMAESTRA M ON M.CVE_BLOQ = B.CVE_BLOQ"

        Friend Shared Function ToInfo(ByVal r As DataRow) As CLS_BookInfo
            Return New CLS_BookInfo With {
                .Id = DB.Int(r("CVE_BLOQ")), .Name = DB.Str(r("DES_BLOQ")), .Description = DB.Str(r("DESCRIPCION")),
                .ActualFolio = DB.Int(r("FOL_ACT")), .TemplateId = DB.Int(r("CVE_TEMPLATE")), .ModuleName = DB.Str(r("MODULO")),
                .IsForModule = Not String.IsNullOrEmpty(DB.Str(r("MODULO"))), .TableName = DB.Str(r("TAB_ENC")), .DetailTableName = DB.Str(r("TAB_DET"))}
        End Function

        ''' <summary>The active book of that name (names compare without regard to case), or Nothing.</summary>
        Public Function GetBook(ByVal BookName As String) As CLS_BookInfo
            Return GetBook(BookName, Nothing)
        End Function

        Friend Function GetBook(ByVal BookName As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As CLS_BookInfo
            Dim dt = DB.Table(ConnectionString, BookSelect & " WHERE B.DES_BLOQ = @name AND B.ESTATUS = 'A'", DB.P("@name", UCase(BookName)), Transaction)
            If dt.Rows.Count = 0 Then Return Nothing
            Return ToInfo(dt.Rows(0))
        End Function

        Public Function GetId(ByVal BookName As String) As Integer
            Dim b = GetBook(BookName)
            Return If(b Is Nothing, 0, b.Id)
        End Function

        Public Function ChkifBookExists(ByVal BookName As String) As Boolean
            Return GetBook(BookName) IsNot Nothing
        End Function

        ''' <summary>The last document number given by the book (its folio less one).</summary>
        Public Function GetLastAssignedDocumentNumber(ByVal BookName As String) As Integer
            Dim b = GetBook(BookName)
            If b Is Nothing Then Throw New Exception(String.Format("No existe el book {0}", BookName))
            Return b.ActualFolio - 1
        End Function

        ''' <summary>Id and name of every active book, for a lookup.</summary>
        Public Function GetSimpleHelpTable() As DataTable
            Return DB.Table(ConnectionString, "SELECT CVE_BLOQ AS Id, DES_BLOQ AS Name, DESCRIPCION AS Description FROM dbCONF_BLOQ WHERE ESTATUS = 'A' ORDER BY DES_BLOQ")
        End Function

        ''' <summary>Takes the book's next document number and advances its folio.</summary>
        Friend Function NextDocumentNumber(ByVal BookId As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim n = DB.Int(DB.Scalar(ConnectionString, "SELECT FOL_ACT FROM dbCONF_BLOQ WHERE CVE_BLOQ = @id", DB.P("@id", BookId), Transaction))
            If n < 1 Then n = 1
            DB.NonQuery(ConnectionString, "UPDATE dbCONF_BLOQ SET FOL_ACT = @next WHERE CVE_BLOQ = @id", DB.P("@next", n + 1, "@id", BookId), Transaction)
            Return n
        End Function

        ''' <summary>
        ''' INSERT of a row under its document number @NUM_DOC into Names / Keys. The header tables CLS_BookStructure
        ''' creates (Numbered: the table has CVE_ENC) also number their rows by the identity CVE_ENC, which an import that
        ''' leaves NUM_DOC out copies into NUM_DOC: there CVE_ENC takes the same number (SQL Server takes it under
        ''' IDENTITY_INSERT), so both stay equal.
        ''' </summary>
        Friend Shared Function InsertSql(ByVal Table As String, ByVal Names As IEnumerable(Of String), ByVal Keys As IEnumerable(Of String), ByVal Numbered As Boolean) As String
            Dim sql = "INSERT INTO {0} ({1}) VALUES ({2})"
            If Numbered Then
                Names = Names.Concat({"CVE_ENC"}) : Keys = Keys.Concat({"@NUM_DOC"})
                sql = "SET IDENTITY_INSERT {0} ON; " & sql & "; SET IDENTITY_INSERT {0} OFF"
            End If
            Return String.Format(sql, Table, String.Join(",", Names), String.Join(",", Keys))
        End Function

    End Class

    ''' <summary>The virtual books (filled from an outside database through dbCONF_TRANSFVIRTUAL).</summary>
    Public Class CLS_BookVirtual
        Inherits Common.DataLayer.CLS_BaseDataObject

        Public Function GetSimpleHelpTable() As DataTable
            Return DB.Table(ConnectionString, "SELECT CVE_BLOQ AS Id, DES_BLOQ AS Name, DESCRIPCION AS Description FROM dbCONF_BLOQ WHERE ESTATUS = 'A' AND VIRTUAL = 1 ORDER BY DES_BLOQ")
        End Function
    End Class

    ''' <summary>
    ''' The documents of a book: HeaderTable holds the header rows that fit the filter (a WHERE condition
    ''' the caller gives); Update writes back the rows added (with the next document numbers), changed and deleted.
    ''' </summary>
    Public Class CLS_BookDataset

        Public ReadOnly Property Book As CLS_BookInfo
        Public ReadOnly Property HeaderTable As DataTable
        Public Property ConnectionString As String

        Public Sub New(ByVal BookName As String, Optional ByVal Filter As String = "", Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing, Optional ByVal ConnectionString As String = Nothing)
            Me.ConnectionString = If(String.IsNullOrEmpty(ConnectionString), DB.DefaultConnectionString, ConnectionString)
            Book = New CLS_Book With {.ConnectionString = Me.ConnectionString}.GetBook(BookName, Transaction)
            If Book Is Nothing Then Throw New Exception(String.Format("No existe el book {0}", BookName))
            Dim sql = "SELECT * FROM " & Book.TableName
            If Not String.IsNullOrWhiteSpace(Filter) Then sql &= " WHERE " & Filter
            HeaderTable = DB.Table(Me.ConnectionString, sql, Nothing, Transaction)
            HeaderTable.TableName = Book.TableName
        End Sub

        Public Function Update(Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As Integer
            Dim count As Integer = 0
            Dim bookBal As New CLS_Book With {.ConnectionString = ConnectionString}
            Dim cols = HeaderTable.Columns.Cast(Of DataColumn).Where(Function(c) Not c.ColumnName.Equals("NUM_DOC", StringComparison.OrdinalIgnoreCase) AndAlso Not c.ColumnName.Equals("CVE_ENC", StringComparison.OrdinalIgnoreCase)).ToList()
            Dim insert = CLS_Book.InsertSql(Book.TableName, {"NUM_DOC"}.Concat(cols.Select(Function(c) c.ColumnName)),
                {"@NUM_DOC"}.Concat(cols.Select(Function(c, i) "@p" & i)), HeaderTable.Columns.Contains("CVE_ENC"))
            For Each row As DataRow In HeaderTable.Rows.Cast(Of DataRow).ToList()
                Select Case row.RowState
                    Case DataRowState.Added
                        row("NUM_DOC") = bookBal.NextDocumentNumber(Book.Id, Transaction)
                        Dim pars = DB.P("@NUM_DOC", row("NUM_DOC"))
                        For i As Integer = 0 To cols.Count - 1
                            pars.Add(New KeyValuePair(Of String, Object)("@p" & i, row(cols(i))))
                        Next
                        count += DB.NonQuery(ConnectionString, insert, pars, Transaction)
                    Case DataRowState.Modified
                        Dim pars = DB.P("@NUM_DOC", row("NUM_DOC"))
                        For i As Integer = 0 To cols.Count - 1
                            pars.Add(New KeyValuePair(Of String, Object)("@p" & i, row(cols(i))))
                        Next
                        count += DB.NonQuery(ConnectionString, String.Format("UPDATE {0} SET {1} WHERE NUM_DOC = @NUM_DOC", Book.TableName,
                            String.Join(",", cols.Select(Function(c, i) c.ColumnName & "=@p" & i))), pars, Transaction)
                    Case DataRowState.Deleted
                        count += DB.NonQuery(ConnectionString, String.Format("DELETE FROM {0} WHERE NUM_DOC = @NUM_DOC", Book.TableName),
                            DB.P("@NUM_DOC", row("NUM_DOC", DataRowVersion.Original)), Transaction)
                End Select
            Next
            HeaderTable.AcceptChanges()
            Return count
        End Function

    End Class

    ''' <summary>
    ''' A book that a module needs, with its template: Execute creates it (book, template, fields, tables)
    ''' when it is missing and adds to an existing one the fields it lacks.
    ''' </summary>
    Public Class CLS_BookStructure

        Public Property AssemblyName As String
        Public Property Book As CLS_BookInfo
        Public Property Comment As String
        Public Property Template As CLS_Template
        Public Property ConnectionString As String

        Public Sub New(ByVal AssemblyName As String, ByVal Book As CLS_BookInfo, ByVal Comment As String, ByVal Template As CLS_Template)
            Me.AssemblyName = AssemblyName
            Me.Book = Book
            Me.Comment = Comment
            Me.Template = Template
            ConnectionString = DB.DefaultConnectionString
        End Sub

        ''' <summary>Returns 1 when the book was created, 0 when it was there (its missing fields are added).</summary>
        Public Function Execute() As Integer
            Dim bookBal As New CLS_Book With {.ConnectionString = ConnectionString}
            Dim existing = bookBal.GetBook(Book.Name)
            If existing IsNot Nothing Then
                Dim current As New CLS_Template(existing.TemplateId) With {.ConnectionString = ConnectionString}
                For Each f As CLS_Template_Fields In Template.Fields
                    If current.Fields.Any(Function(x) String.Equals(x.FieldName, f.FieldName, StringComparison.OrdinalIgnoreCase)) Then Continue For
                    f.TemplateId = existing.TemplateId
                    f.ConnectionString = ConnectionString
                    f.Save()
                    Dim table = If(f.SectionType = "D", existing.DetailTableName, existing.TableName)
                    If Not String.IsNullOrEmpty(table) Then DB.NonQuery(ConnectionString, String.Format("ALTER TABLE {0} ADD {1}", table, ColumnDefinition(f)))
                Next
                Book.Id = existing.Id
                Return 0
            End If

            Book.Id = DB.Insert(ConnectionString, "INSERT INTO dbCONF_BLOQ (DES_BLOQ, DESCRIPCION, ESTATUS, FOL_ACT, CVE_TEMPLATE, MODULO, VIRTUAL) VALUES (@name, @desc, 'A', 1, 0, @module, 0)",
                                DB.P("@name", UCase(Book.Name), "@desc", If(Book.Description, Comment), "@module", If(Book.IsForModule, If(Book.ModuleName, AssemblyName), Nothing)))
            Book.TableName = "dbENC" & Book.Id
            Dim hasDetail = Template.Fields.Any(Function(x) x.SectionType = "D")
            Book.DetailTableName = If(hasDetail, "dbDET" & Book.Id, Nothing)
            DB.NonQuery(ConnectionString, "INSERT INTO DBMAESTRA (CVE_BLOQ, TAB_ENC, TAB_DET) VALUES (@id, @enc, @det)", DB.P("@id", Book.Id, "@enc", Book.TableName, "@det", Book.DetailTableName))

            Template.BookId = Book.Id
            Template.ConnectionString = ConnectionString
            Book.TemplateId = Template.Save()
            DB.NonQuery(ConnectionString, "UPDATE dbCONF_BLOQ SET CVE_TEMPLATE = @t WHERE CVE_BLOQ = @id", DB.P("@t", Book.TemplateId, "@id", Book.Id))

            Dim header = Template.Fields.Where(Function(x) x.SectionType <> "D").ToList()
            DB.NonQuery(ConnectionString, CreateTableSql(Book.TableName, "CVE_ENC INT IDENTITY(1,1) NOT NULL PRIMARY KEY, NUM_DOC INT NULL" & String.Concat(RecordColumns.Where(
                Function(c) Not header.Any(Function(f) c.StartsWith(f.FieldName & " ", StringComparison.OrdinalIgnoreCase))).Select(Function(c) ", " & c)), header))
            If hasDetail Then DB.NonQuery(ConnectionString, CreateTableSql(Book.DetailTableName, "idDet INT IDENTITY(1,1) NOT NULL, NUM_DOC INT NOT NULL, NUM_REN INT NOT NULL", Template.Fields.Where(Function(x) x.SectionType = "D")))
            Return 1
        End Function

        ''' <summary>The columns a header row keeps of its book and of who changed it last (where no field of the book has the name).</summary>
        Private Shared ReadOnly RecordColumns As String() = {"CVE_BLOQ INT NULL", "USUARIO NVARCHAR(50) NULL", "FHA_CAMBIO DATETIME NULL", "ULTIMOUSR NVARCHAR(50) NULL"}

        Private Shared Function CreateTableSql(ByVal Table As String, ByVal Keys As String, ByVal Fields As IEnumerable(Of CLS_Template_Fields)) As String
            Return String.Format("CREATE TABLE {0} ({1}{2})", Table, Keys, String.Concat(Fields.Select(Function(f) ", " & ColumnDefinition(f))))
        End Function

        ''' <summary>The SQL column of a template field, by its type.</summary>
        Friend Shared Function ColumnDefinition(ByVal f As CLS_Template_Fields) As String
            Dim type As String
            Select Case UCase(If(f.FieldType, ""))
                Case "NUMERO" : type = "DECIMAL(18,6)"
                Case "FECHA" : type = "DATETIME"
                Case "SINO" : type = "BIT"
                Case "ARCHIVO" : type = "NVARCHAR(260)"
                Case Else : type = String.Format("NVARCHAR({0})", If(f.Length > 0, f.Length.ToString(), If(f.Length < 0, "MAX", "255")))
            End Select
            Return f.FieldName & " " & type & " NULL"
        End Function

    End Class

End Namespace
