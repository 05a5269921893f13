Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>The kind of framework element an option or button starts.</summary>
    Public Class CLS_OptionTypeInfo
        ''' <summary>
        ''' Stored as an integer in dbBUTTONS.MINETRAOPTIONTYPE. Save writes CInt of it and FindBy
        ''' casts the number back without a check, so these numbers must not change. A stored number
        ''' not listed here comes back as an unnamed value.
        ''' </summary>
        Public Enum eMinetraElement
            None = 0
            Book = 1
            Subset = 2
            Report = 3
            OlapCube = 4
            Dashboard = 5
        End Enum
    End Class

    ''' <summary>
    ''' A button a program section shows (e.g. the process buttons of a subset, the reports of a group):
    ''' what it starts (a program with its parameters, or a framework element by OptionTypeId).
    ''' </summary>
    Public Class CLS_ButtonInfo
        Public Enum eProgramName
            gControlOrdenCompra
            Zalrevik
        End Enum
        Public Enum eSectionProgramName
            Subset
            Reportes
        End Enum
        ''' <summary>
        ''' Stored as an integer in PROCESSTYPE the same way. A NULL column reads back through
        ''' DB.Int as 0, which is None.
        ''' </summary>
        Public Enum eType
            None = 0
            StartProcess = 1
            PerformOption = 2
            PerformElement = 3
        End Enum
        ''' <summary>
        ''' 0 marks a button not yet stored, so Save inserts it and writes the new identity here.
        ''' FindBy filters on Id only when it is above 0.
        ''' </summary>
        Public Property Id As Integer
        Public Property IdConfiguracion As Integer
        Public Property ProgramName As String
        Public Property ProgramSectionName As String
        Public Property Prompt As String
        Public Property Description As String
        Public Property MinetraOptionType As CLS_OptionTypeInfo.eMinetraElement
        Public Property OptionTypeId As Integer
        Public Property ExeFullPath As String
        Public Property ExeParameters As String
        ''' <summary>
        ''' Read from ORDEN. FindBy sorts by it, then by Id among buttons with equal order.
        ''' </summary>
        Public Property Order As Integer
        Public Property ProcessType As eType
        ''' <summary>
        ''' A NULL ENABLED column reads back as False.
        ''' </summary>
        Public Property Enabled As Boolean
        Public Property IconPath As String
    End Class

    ''' <summary>A help (lookup) over a table: its code, the table and up to three columns with their headers.</summary>
    Public Class CLS_TabEstInfo
        ''' <summary>
        ''' An Id above 0 narrows CLS_HELP.FindBy to one help. CLS_HELP.Insert does not read it and
        ''' returns the new id instead.
        ''' </summary>
        Public Property Id As Integer
        Public Property Code As String
        Public Property Description As String
        Public Property TableName As String
        Public Property Field1 As String
        Public Property Field2 As String
        Public Property Field3 As String
        Public Property Header1 As String
        Public Property Header2 As String
        Public Property Header3 As String
    End Class

End Namespace

Namespace eBook.BusinessLayer.InternalBooks

    ''' <summary>The buttons (dbBUTTONS) of the programs' sections.</summary>
    Public Class CLS_Button
        Inherits Common.DataLayer.CLS_BaseDataObject

        Private Shared ReadOnly Columns As String() = {"IDCONFIGURACION", "PROGRAMNAME", "PROGRAMSECTIONNAME", "PROMPT", "DESCRIPTION", "MINETRAOPTIONTYPE", "OPTIONTYPEID", "EXEFULLPATH", "EXEPARAMETERS", "ORDEN", "PROCESSTYPE", "ENABLED", "ICONPATH"}

        ''' <summary>
        ''' Both enums are written as their integers so FindBy can cast them back.
        ''' </summary>
        Private Shared Function Values(ByVal b As CLS_ButtonInfo) As Object()
            Return {b.IdConfiguracion, b.ProgramName, b.ProgramSectionName, b.Prompt, b.Description, CInt(b.MinetraOptionType), b.OptionTypeId, b.ExeFullPath, b.ExeParameters, b.Order, CInt(b.ProcessType), b.Enabled, b.IconPath}
        End Function

        ''' <summary>The buttons that match what the probe has set (configuration, program, section, prompt), in their order.</summary>
        Public Function FindBy(ByVal Probe As CLS_ButtonInfo) As List(Of CLS_ButtonInfo)
            ' WHERE 1 = 1 lets each filter append its AND clause without checking whether it is
            ' the first. Only set members filter, all as exact matches: Id and IdConfiguracion
            ' when above 0, text members when not Nothing or empty. An empty probe returns every
            ' button; a probe with only ProgramName X and ProgramSectionName Subset adds AND
            ' PROGRAMNAME = @p AND PROGRAMSECTIONNAME = @s.
            Dim sql = "SELECT * FROM dbBUTTONS WHERE 1 = 1"
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            If Probe.Id > 0 Then sql &= " AND ID = @id" : pars.Add(New KeyValuePair(Of String, Object)("@id", Probe.Id))
            If Probe.IdConfiguracion > 0 Then sql &= " AND IDCONFIGURACION = @c" : pars.Add(New KeyValuePair(Of String, Object)("@c", Probe.IdConfiguracion))
            If Not String.IsNullOrEmpty(Probe.ProgramName) Then sql &= " AND PROGRAMNAME = @p" : pars.Add(New KeyValuePair(Of String, Object)("@p", Probe.ProgramName))
            If Not String.IsNullOrEmpty(Probe.ProgramSectionName) Then sql &= " AND PROGRAMSECTIONNAME = @s" : pars.Add(New KeyValuePair(Of String, Object)("@s", Probe.ProgramSectionName))
            If Not String.IsNullOrEmpty(Probe.Prompt) Then sql &= " AND PROMPT = @t" : pars.Add(New KeyValuePair(Of String, Object)("@t", Probe.Prompt))
            ' NULL columns map to 0, empty text or False through the DB readers.
            Return DB.Table(ConnectionString, sql & " ORDER BY ORDEN, ID", pars).Rows.Cast(Of DataRow).Select(
                Function(r) New CLS_ButtonInfo With {.Id = DB.Int(r("ID")), .IdConfiguracion = DB.Int(r("IDCONFIGURACION")), .ProgramName = DB.Str(r("PROGRAMNAME")),
                    .ProgramSectionName = DB.Str(r("PROGRAMSECTIONNAME")), .Prompt = DB.Str(r("PROMPT")), .Description = DB.Str(r("DESCRIPTION")),
                    .MinetraOptionType = CType(DB.Int(r("MINETRAOPTIONTYPE")), CLS_OptionTypeInfo.eMinetraElement), .OptionTypeId = DB.Int(r("OPTIONTYPEID")),
                    .ExeFullPath = DB.Str(r("EXEFULLPATH")), .ExeParameters = DB.Str(r("EXEPARAMETERS")), .Order = DB.Int(r("ORDEN")),
                    .ProcessType = CType(DB.Int(r("PROCESSTYPE")), CLS_ButtonInfo.eType), .Enabled = DB.Bool(r("ENABLED")), .IconPath = DB.Str(r("ICONPATH"))}).ToList()
        End Function

        ''' <summary>Inserts the button (Id 0) or rewrites it; returns its id.</summary>
        Public Function Save(ByVal Button As CLS_ButtonInfo) As Integer
            ' One parameter list serves both statements. @ID is sent to the INSERT too, which does
            ' not use it.
            Dim pars = DB.Pairs(Columns.Select(Function(c) "@" & c).ToArray(), Values(Button))
            pars.Add(New KeyValuePair(Of String, Object)("@ID", Button.Id))
            ' An Id above 0 updates in place; otherwise the button is inserted. An UPDATE whose Id
            ' matches no row changes nothing and still returns that Id.
            If Button.Id > 0 Then
                DB.NonQuery(ConnectionString, "UPDATE dbBUTTONS SET " & String.Join(",", Columns.Select(Function(c) c & "=@" & c)) & " WHERE ID=@ID", pars)
            Else
                ' Writing the new id back (0 if none came back) makes a later Save of the same
                ' object update that row rather than add another.
                Button.Id = DB.Insert(ConnectionString, "INSERT INTO dbBUTTONS (" & String.Join(",", Columns) & ") VALUES (" & String.Join(",", Columns.Select(Function(c) "@" & c)) & ")", pars)
            End If
            Return Button.Id
        End Function

        ''' <summary>
        ''' Returns the rows removed, which is 0 when no button has that id.
        ''' </summary>
        Public Function Delete(ByVal Id As Integer) As Integer
            Return DB.NonQuery(ConnectionString, "DELETE FROM dbBUTTONS WHERE ID = @id", DB.P("@id", Id))
        End Function

        ''' <summary>Keeps the icon file of the button as its attachment "BUTTON_ICON".</summary>
        Public Function UploadIconImageFile(ByVal ButtonId As Integer, ByVal IconPath As String, ByVal UserInitials As String) As Integer
            ' The file is read whole before Save is called, so an unreadable path throws with
            ' nothing stored. Only the file name, not its folder, is kept, under ProgramSec
            ' BUTTON_ICON with IdSec the button id. The result is whatever CLS_FileAttach.Save
            ' returns.
            Return New eBook.BusinessLayer.CLS_FileAttach With {.ConnectionString = ConnectionString}.Save(New EntityObjects.CLS_FileAttachInfo With {
                .ProgramSec = "BUTTON_ICON", .IdSec = ButtonId, .FileName = IO.Path.GetFileName(IconPath), .ContentType = "ICON", .FileData = IO.File.ReadAllBytes(IconPath)})
        End Function

    End Class

    ''' <summary>The helps (dbTABEST): lookups over a table that template fields point to (HelpId).</summary>
    Public Class CLS_HELP
        Inherits Common.DataLayer.CLS_BaseDataObject

        ''' <summary>
        ''' Uses the same probe pattern as CLS_Button.FindBy, with exact matches: Id when above 0,
        ''' Code and Description when not empty. An empty probe returns every help, ordered by Id.
        ''' </summary>
        Public Function FindBy(ByVal Probe As CLS_TabEstInfo) As List(Of CLS_TabEstInfo)
            Dim sql = "SELECT * FROM dbTABEST WHERE 1 = 1"
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            If Probe.Id > 0 Then sql &= " AND ID = @id" : pars.Add(New KeyValuePair(Of String, Object)("@id", Probe.Id))
            If Not String.IsNullOrEmpty(Probe.Code) Then sql &= " AND CODE = @c" : pars.Add(New KeyValuePair(Of String, Object)("@c", Probe.Code))
            If Not String.IsNullOrEmpty(Probe.Description) Then sql &= " AND DESCRIPTION = @d" : pars.Add(New KeyValuePair(Of String, Object)("@d", Probe.Description))
            Return DB.Table(ConnectionString, sql & " ORDER BY ID", pars).Rows.Cast(Of DataRow).Select(
                Function(r) New CLS_TabEstInfo With {.Id = DB.Int(r("ID")), .Code = DB.Str(r("CODE")), .Description = DB.Str(r("DESCRIPTION")), .TableName = DB.Str(r("TABLENAME")),
                    .Field1 = DB.Str(r("FIELD1")), .Field2 = DB.Str(r("FIELD2")), .Field3 = DB.Str(r("FIELD3")),
                    .Header1 = DB.Str(r("HEADER1")), .Header2 = DB.Str(r("HEADER2")), .Header3 = DB.Str(r("HEADER3"))}).ToList()
        End Function

        ''' <summary>Stores a new help; returns its id.</summary>
        Public Function Insert(ByVal Help As CLS_TabEstInfo) As Integer
            ' SqlParams binds Nothing members as DBNull. Returns the new ID from SCOPE_IDENTITY,
            ' or 0 when none was made.
            Return DB.Insert(ConnectionString, "INSERT INTO dbTABEST (CODE, DESCRIPTION, TABLENAME, FIELD1, FIELD2, FIELD3, HEADER1, HEADER2, HEADER3) VALUES (@c, @d, @t, @f1, @f2, @f3, @h1, @h2, @h3)",
                             DB.P("@c", Help.Code, "@d", Help.Description, "@t", Help.TableName, "@f1", Help.Field1, "@f2", Help.Field2, "@f3", Help.Field3, "@h1", Help.Header1, "@h2", Help.Header2, "@h3", Help.Header3))
        End Function

    End Class

End Namespace
