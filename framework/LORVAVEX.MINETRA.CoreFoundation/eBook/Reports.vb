Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace eBook.BusinessLayer

    ''' <summary>The saved queries (dbREPORTS): name, description, SQL text and kind.</summary>
    Public Class CLS_ReportBAL
        Inherits Common.DataLayer.CLS_BaseDataObject

        Private Shared Function ToInfo(ByVal r As DataRow) As CLS_ReportInfo
            Return New CLS_ReportInfo With {.Id = DB.Int(r("ID")), .Name = DB.Str(r("NAME")), .Description = DB.Str(r("DESCRIPTION")),
                .SQLStatement = DB.Str(r("SQLSTATEMENT")), .ReportType = CType(DB.Int(r("REPORTTYPE")), CLS_ReportInfo.eReportType),
                .ActualizarPorChk = DB.Bool(r("ACTUALIZARPORCHK"))}
        End Function

        ''' <summary>The report of that name, or Nothing.</summary>
        Public Function GetReport(ByVal Name As String) As CLS_ReportInfo
            Dim dt = DB.Table(ConnectionString, "SELECT * FROM dbREPORTS WHERE NAME = @n", DB.P("@n", Name))
            Return If(dt.Rows.Count = 0, Nothing, ToInfo(dt.Rows(0)))
        End Function

        Public Function GetReport(ByVal Id As Integer) As CLS_ReportInfo
            Dim dt = DB.Table(ConnectionString, "SELECT * FROM dbREPORTS WHERE ID = @id", DB.P("@id", Id))
            Return If(dt.Rows.Count = 0, Nothing, ToInfo(dt.Rows(0)))
        End Function

        Public Function GetId(ByVal Name As String) As Integer
            Dim r = GetReport(Name)
            Return If(r Is Nothing, 0, r.Id)
        End Function

        ''' <summary>Inserts the report (Id 0, or a name not stored yet) or rewrites the one of its id/name; returns the id.</summary>
        Public Function Save(ByVal Report As CLS_ReportInfo, Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As Integer
            If Report.Id <= 0 Then
                Dim current = GetReport(Report.Name)
                If current IsNot Nothing Then Report.Id = current.Id
            End If
            Dim pars = DB.P("@n", Report.Name, "@d", Report.Description, "@s", Report.SQLStatement, "@t", CInt(Report.ReportType), "@a", Report.ActualizarPorChk, "@id", Report.Id)
            If Report.Id > 0 Then
                DB.NonQuery(ConnectionString, "UPDATE dbREPORTS SET NAME=@n, DESCRIPTION=@d, SQLSTATEMENT=@s, REPORTTYPE=@t, ACTUALIZARPORCHK=@a WHERE ID=@id", pars, Transaction)
            Else
                Report.Id = DB.Insert(ConnectionString, "INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES (@n, @d, @s, @t, @a)", pars, Transaction)
            End If
            Return Report.Id
        End Function

        ''' <summary>Id and name of every report, for a lookup.</summary>
        Public Function GetSimpleHelpTable() As DataTable
            Return DB.Table(ConnectionString, "SELECT ID AS Id, NAME AS Name, DESCRIPTION AS Description FROM dbREPORTS ORDER BY NAME")
        End Function

        ''' <summary>
        ''' Runs the report's query; each entry of Parameters (name → value) becomes a parameter @name
        ''' of the statement.
        ''' </summary>
        Public Function ExecuteReport(ByVal ReportId As Integer, Optional ByVal Parameters As Hashtable = Nothing) As DataTable
            Dim r = GetReport(ReportId)
            If r Is Nothing Then Throw New Exception(String.Format("No existe el reporte {0}", ReportId))
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            If Parameters IsNot Nothing Then
                For Each k In Parameters.Keys
                    Dim name = CStr(k)
                    pars.Add(New KeyValuePair(Of String, Object)(If(name.StartsWith("@"), name, "@" & name), Parameters(k)))
                Next
            End If
            Dim dt = DB.Table(ConnectionString, r.SQLStatement, pars)
            dt.TableName = r.Name
            Return dt
        End Function

        ''' <summary>
        ''' The report's layout file in Folder: the layout stored with the report (attachment "REPORT" of its id)
        ''' is written there as {Name}.rpt; without one the path is where that file is expected.
        ''' </summary>
        Public Function GetRPTFilePath(ByVal Folder As String, ByVal ReportId As Integer) As String
            Dim r = GetReport(ReportId)
            If r Is Nothing Then Return String.Empty
            Dim path = IO.Path.Combine(Folder, r.Name & ".rpt")
            Dim layout = New CLS_FileAttach With {.ConnectionString = ConnectionString}.GetFileAttach("REPORT", ReportId, True)
            If layout IsNot Nothing AndAlso layout.FileData IsNot Nothing Then
                IO.Directory.CreateDirectory(Folder)
                IO.File.WriteAllBytes(path, layout.FileData)
            End If
            Return path
        End Function

    End Class

    ''' <summary>Files attached to records (dbFilesAttach: ProgramSec = program or book, IdSec = record).</summary>
    Public Class CLS_FileAttach
        Inherits Common.DataLayer.CLS_BaseDataObject

        Private Const Columns As String = "Id, ProgramSec, IdSec, FileName, ContentType, FileSize, AttachDate"

        Private Shared Function ToInfo(ByVal r As DataRow) As CLS_FileAttachInfo
            Return New CLS_FileAttachInfo With {.Id = DB.Int(r("Id")), .ProgramSec = DB.Str(r("ProgramSec")), .IdSec = DB.Int(r("IdSec")),
                .FileName = DB.Str(r("FileName")), .ContentType = DB.Str(r("ContentType")), .FileSize = If(IsDBNull(r("FileSize")), 0L, CLng(r("FileSize"))),
                .AttachDate = If(IsDBNull(r("AttachDate")), Date.MinValue, CDate(r("AttachDate"))),
                .FileData = If(r.Table.Columns.Contains("FileData") AndAlso Not IsDBNull(r("FileData")), CType(r("FileData"), Byte()), Nothing)}
        End Function

        Private Function Query(ByVal Where As String, ByVal WithData As Boolean, ByVal Pars As List(Of KeyValuePair(Of String, Object))) As List(Of CLS_FileAttachInfo)
            Dim sql = "SELECT " & Columns & If(WithData, ", FileData", "") & " FROM dbFilesAttach WHERE " & Where & " ORDER BY Id"
            Return DB.Table(ConnectionString, sql, Pars).Rows.Cast(Of DataRow).Select(AddressOf ToInfo).ToList()
        End Function

        ''' <summary>The file of that id (with its data unless told otherwise), or Nothing.</summary>
        Public Function GetFileAttach(ByVal Id As Integer, Optional ByVal WithData As Boolean = True) As CLS_FileAttachInfo
            Return Query("Id = @id", WithData, DB.P("@id", Id)).FirstOrDefault()
        End Function

        ''' <summary>The file of a record: Name is its program (ProgramSec) or its file name; an empty one (Id 0) when there is none.</summary>
        Public Function GetFileAttach(ByVal Name As String, ByVal IdSec As Integer, ByVal WithData As Boolean) As CLS_FileAttachInfo
            Return If(Query("(ProgramSec = @n OR FileName = @n) AND IdSec = @s", WithData, DB.P("@n", Name, "@s", IdSec)).FirstOrDefault(), New CLS_FileAttachInfo)
        End Function

        ''' <summary>The files that match what the probe has set (program, record, file name).</summary>
        Public Function FindBy(ByVal Probe As CLS_FileAttachInfo, Optional ByVal WithData As Boolean = False) As List(Of CLS_FileAttachInfo)
            Dim where = "1 = 1"
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            If Probe.Id > 0 Then where &= " AND Id = @id" : pars.Add(New KeyValuePair(Of String, Object)("@id", Probe.Id))
            If Not String.IsNullOrEmpty(Probe.ProgramSec) Then where &= " AND ProgramSec = @p" : pars.Add(New KeyValuePair(Of String, Object)("@p", Probe.ProgramSec))
            If Probe.IdSec > 0 Then where &= " AND IdSec = @s" : pars.Add(New KeyValuePair(Of String, Object)("@s", Probe.IdSec))
            If Not String.IsNullOrEmpty(Probe.FileName) Then where &= " AND FileName = @f" : pars.Add(New KeyValuePair(Of String, Object)("@f", Probe.FileName))
            Return Query(where, WithData, pars)
        End Function

        Public Function GetFileData(ByVal Id As Integer) As Byte()
            Dim f = GetFileAttach(Id)
            Return If(f Is Nothing, Nothing, f.FileData)
        End Function

        ''' <summary>Inserts the file (Id 0) or rewrites it; returns its id.</summary>
        Public Function Save(ByVal Info As CLS_FileAttachInfo) As Integer
            If Info.FileData IsNot Nothing Then Info.FileSize = Info.FileData.Length
            If Info.AttachDate = Date.MinValue Then Info.AttachDate = Now
            Dim pars = DB.P("@p", Info.ProgramSec, "@s", Info.IdSec, "@f", Info.FileName, "@c", Info.ContentType, "@z", Info.FileSize, "@a", Info.AttachDate, "@id", Info.Id)
            pars.Add(New KeyValuePair(Of String, Object)("@d", If(CObj(Info.FileData), DBNull.Value)))
            If Info.Id > 0 Then
                DB.NonQuery(ConnectionString, "UPDATE dbFilesAttach SET ProgramSec=@p, IdSec=@s, FileName=@f, ContentType=@c, FileSize=@z, AttachDate=@a, FileData=@d WHERE Id=@id", pars)
            Else
                Info.Id = DB.Insert(ConnectionString, "INSERT INTO dbFilesAttach (ProgramSec, IdSec, FileName, ContentType, FileSize, AttachDate, FileData) VALUES (@p, @s, @f, @c, @z, @a, @d)", pars)
            End If
            Return Info.Id
        End Function

    End Class

    ''' <summary>The file kept in a file field (ARCHIVO) of a book document: attachment "{book}|{section}|{field}" of the document.</summary>
    Public Class CLS_FileFieldAttachmentBAL
        Inherits Common.DataLayer.CLS_BaseDataObject

        Private Function Find(ByVal BookId As Integer, ByVal Section As String, ByVal DocumentId As Integer, ByVal FieldName As String) As CLS_FileAttachInfo
            Return New CLS_FileAttach With {.ConnectionString = ConnectionString}.GetFileAttach(String.Format("{0}|{1}|{2}", BookId, Section, FieldName), DocumentId, True)
        End Function

        Public Function GetFileData(ByVal BookId As Integer, ByVal Section As String, ByVal DocumentId As Integer, ByVal FieldName As String) As Byte()
            Return Find(BookId, Section, DocumentId, FieldName).FileData
        End Function

        Public Function GetFileName(ByVal BookId As Integer, ByVal Section As String, ByVal DocumentId As Integer, ByVal FieldName As String) As String
            Return If(Find(BookId, Section, DocumentId, FieldName).FileName, String.Empty)
        End Function

    End Class

End Namespace

Namespace eBook

    ''' <summary>
    ''' Values that programs hand to each other inside one session (dbSESS_VARS). A session is numbered by
    ''' dbSESSIONS; the one made without a number takes a new number on first use.
    ''' </summary>
    Public Class CLS_SESS_VARS
        Inherits Common.DataLayer.CLS_BaseDataObject

        Private m_SessionId As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal SessionId As String)
            m_SessionId = SessionId
        End Sub

        Public ReadOnly Property SessionId As String
            Get
                If String.IsNullOrEmpty(m_SessionId) Then
                    m_SessionId = CStr(DB.Insert(ConnectionString, "INSERT INTO dbSESSIONS (CREATED) VALUES (@d)", DB.P("@d", Now)))
                End If
                Return m_SessionId
            End Get
        End Property

        Public Function getSessionId() As Integer
            Return CInt(SessionId)
        End Function

        Public Sub putVar(ByVal Name As String, ByVal Value As String)
            Dim pars = DB.P("@s", SessionId, "@n", Name, "@v", Value)
            If DB.NonQuery(ConnectionString, "UPDATE dbSESS_VARS SET VALOR = @v WHERE SESION = @s AND NOMBRE = @n", pars) = 0 Then
                DB.NonQuery(ConnectionString, "INSERT INTO dbSESS_VARS (SESION, NOMBRE, VALOR) VALUES (@s, @n, @v)", pars)
            End If
        End Sub

        ''' <summary>The value of the variable; Success tells whether it was there.</summary>
        Public Function getVar(ByVal Name As String, Optional ByRef Success As Boolean = False) As String
            Dim dt = DB.Table(ConnectionString, "SELECT VALOR FROM dbSESS_VARS WHERE SESION = @s AND NOMBRE = @n", DB.P("@s", SessionId, "@n", Name))
            Success = dt.Rows.Count > 0
            Return If(Success, DB.Str(dt.Rows(0)(0)), String.Empty)
        End Function

        ''' <summary>Drops every variable of the session.</summary>
        Public Sub closeSession()
            DB.NonQuery(ConnectionString, "DELETE FROM dbSESS_VARS WHERE SESION = @s", DB.P("@s", SessionId))
        End Sub

    End Class

End Namespace
