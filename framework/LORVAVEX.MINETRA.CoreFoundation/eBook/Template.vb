Namespace eBook.BusinessLayer

    ''' <summary>
    ''' The layout of a book (dbTEMPLATES): its fields, each with its place on the capture screen. A view is a
    ''' template over the same book that refers to the book's own template (ParentTemplate).
    ''' </summary>
    Public Class CLS_Template
        Inherits Common.DataLayer.CLS_BaseDataObject

        ''' <summary>
        ''' Zero means the template is not stored yet, which makes Save insert it and take the new
        ''' id.
        ''' </summary>
        Public Property Id As Integer
        Public Property Description As String
        Public Property BookId As Integer
        Public Property ParentTemplate As Integer
        Public Property Version As String
        ''' <summary>
        ''' Starts as an empty collection, so a new template can be saved without fields. Load
        ''' replaces it with the fields read from the database.
        ''' </summary>
        Public Property Fields As New CLS_Template_Field_Collection

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Looks the template up by CVE_TEMPLATE. When no row matches, Load returns at once, so Id
        ''' stays 0 and Fields stays empty.
        ''' </summary>
        Public Sub New(ByVal Id As Integer)
            Load(DB.Table(ConnectionString, "SELECT * FROM dbTEMPLATES WHERE CVE_TEMPLATE = @id", DB.P("@id", Id)))
        End Sub

        ''' <summary>The template of that description; Id stays 0 when there is none.</summary>
        Public Sub New(ByVal Description As String)
            ' Descriptions are matched exactly. If several rows share one, Load takes the first
            ' row the query returns.
            Load(DB.Table(ConnectionString, "SELECT * FROM dbTEMPLATES WHERE DESCRIPCION = @d", DB.P("@d", Description)))
        End Sub

        ''' <summary>
        ''' Only the first row is read, and an empty table leaves every property at its default.
        ''' Fields are read only after Id is set, because the field query filters on that Id.
        ''' </summary>
        Private Sub Load(ByVal dt As DataTable)
            If dt.Rows.Count = 0 Then Return
            Dim r = dt.Rows(0)
            Id = DB.Int(r("CVE_TEMPLATE"))
            Description = DB.Str(r("DESCRIPCION"))
            BookId = DB.Int(r("CVE_BLOQ"))
            ParentTemplate = DB.Int(r("TEMPLATE_PADRE"))
            Version = DB.Str(r("VERSION"))
            ' A Nothing section adds no SECTIONTYPE filter in FindBy, so the fields of both
            ' sections (E and D) are loaded.
            Fields = CLS_Template_Field_Collection.Read(ConnectionString, Id, Nothing)
        End Sub

        ''' <summary>Writes the template and replaces its fields; returns its id.</summary>
        Public Function Save() As Integer
            ' One parameter list serves both branches. The INSERT simply does not use @id.
            Dim pars = DB.P("@d", Description, "@b", BookId, "@p", ParentTemplate, "@v", Version, "@id", Id)
            If Id > 0 Then
                DB.NonQuery(ConnectionString, "UPDATE dbTEMPLATES SET DESCRIPCION=@d, CVE_BLOQ=@b, TEMPLATE_PADRE=@p, VERSION=@v WHERE CVE_TEMPLATE=@id", pars)
            Else
                Id = DB.Insert(ConnectionString, "INSERT INTO dbTEMPLATES (DESCRIPCION, CVE_BLOQ, TEMPLATE_PADRE, VERSION) VALUES (@d, @b, @p, @v)", pars)
            End If
            ' Saving the fields works as replace-all. Every stored field row of the template is
            ' deleted, then each field in Fields is inserted again, so field ids change on every
            ' save. This step must follow the insert above, because a new template only has its Id
            ' from then on.
            DB.NonQuery(ConnectionString, "DELETE FROM dbTEMPLATE_FIELDS WHERE CVE_TEMPLATE = @id", DB.P("@id", Id))
            For Each f As CLS_Template_Fields In Fields
                ' Clearing Id makes the field's Save take the INSERT branch rather than updating a
                ' row just deleted. Resetting TemplateId attaches fields copied from another
                ' template to this one.
                f.Id = 0
                f.TemplateId = Id
                f.ConnectionString = ConnectionString
                f.Save()
            Next
            Return Id
        End Function

    End Class

    ''' <summary>A view over a book: a template of its own whose fields are the book's, shown or hidden.</summary>
    Public Class CLS_View
        Inherits CLS_Template
    End Class

    ''' <summary>One field of a template (dbTEMPLATE_FIELDS); SectionType E = header, D = detail.</summary>
    Public Class CLS_Template_Fields
        Inherits Common.DataLayer.CLS_BaseDataObject

        Public Property Id As Integer
        Public Property TemplateId As Integer
        Public Property FieldName As String
        Public Property Description As String
        Public Property FieldType As String
        Public Property Length As Integer
        Public Property SectionType As String
        Public Property TabIndex As Integer
        Public Property Coord_X As Integer
        Public Property Coord_Y As Integer
        Public Property Width As Integer
        Public Property Hide As Boolean
        Public Property isMandatory As Boolean
        Public Property BaseField As Integer
        Public Property MultiLine As Boolean
        Public Property Read_Only As Boolean
        Public Property IsEmail As Boolean
        Public Property DefaultValue As String
        Public Property HelpId As Integer
        Public Property Letter As String
        Public Property ActualizaChecka As Boolean

        ''' <summary>
        ''' Save pairs this list with Values() by position, so both must keep the same order and the
        ''' same count (20). For example, the first entry FIELDNAME goes with FieldName, and the
        ''' last entry CVE_TEMPLATE goes with TemplateId.
        ''' </summary>
        Private Shared ReadOnly Columns As String() = {"FIELDNAME", "DESCRIPCION", "FIELDTYPE", "LENGTH", "SECTIONTYPE", "TABINDEX", "COORD_X", "COORD_Y", "WIDTH", "HIDE", "MANDATORY", "BASEFIELD", "MULTILINE", "READ_ONLY", "ISEMAIL", "DEFAULTVALUE", "HELPID", "LETTER", "ACTUALIZACHECKA", "CVE_TEMPLATE"}

        Private Function Values() As Object()
            Return {FieldName, Description, FieldType, Length, SectionType, TabIndex, Coord_X, Coord_Y, Width, Hide, isMandatory, BaseField, MultiLine, Read_Only, IsEmail, DefaultValue, HelpId, Letter, ActualizaChecka, TemplateId}
        End Function

        ''' <summary>Inserts the field (Id 0) or rewrites it; returns its id.</summary>
        Public Function Save() As Integer
            ' Builds "@FIELDNAME", "@DESCRIPCION", … and pairs each name with the value at the
            ' same index of Values().
            Dim pars = DB.Pairs(Columns.Select(Function(c) "@" & c).ToArray(), Values())
            ' ID is not among Columns, so it is added on its own. It is used only in the WHERE
            ' clause and is never written.
            pars.Add(New KeyValuePair(Of String, Object)("@ID", Id))
            If Id > 0 Then
                ' Produces
                ' "FIELDNAME=@FIELDNAME,DESCRIPCION=@DESCRIPCION,…,CVE_TEMPLATE=@CVE_TEMPLATE".
                ' Every column is rewritten, including the template the field belongs to.
                DB.NonQuery(ConnectionString, "UPDATE dbTEMPLATE_FIELDS SET " & String.Join(",", Columns.Select(Function(c) c & "=@" & c)) & " WHERE ID=@ID", pars)
            Else
                Id = DB.Insert(ConnectionString, "INSERT INTO dbTEMPLATE_FIELDS (" & String.Join(",", Columns) & ") VALUES (" & String.Join(",", Columns.Select(Function(c) "@" & c)) & ")", pars)
            End If
            Return Id
        End Function

        ''' <summary>
        ''' The new field keeps the connection string, so it can be saved again without setting it.
        ''' </summary>
        Friend Shared Function FromRow(ByVal r As DataRow, ByVal ConnectionString As String) As CLS_Template_Fields
            Return New CLS_Template_Fields With {.ConnectionString = ConnectionString,
                .Id = DB.Int(r("ID")), .TemplateId = DB.Int(r("CVE_TEMPLATE")), .FieldName = DB.Str(r("FIELDNAME")), .Description = DB.Str(r("DESCRIPCION")),
                .FieldType = DB.Str(r("FIELDTYPE")), .Length = DB.Int(r("LENGTH")), .SectionType = DB.Str(r("SECTIONTYPE")), .TabIndex = DB.Int(r("TABINDEX")),
                .Coord_X = DB.Int(r("COORD_X")), .Coord_Y = DB.Int(r("COORD_Y")), .Width = DB.Int(r("WIDTH")), .Hide = DB.Bool(r("HIDE")),
                .isMandatory = DB.Bool(r("MANDATORY")), .BaseField = DB.Int(r("BASEFIELD")), .MultiLine = DB.Bool(r("MULTILINE")), .Read_Only = DB.Bool(r("READ_ONLY")),
                .IsEmail = DB.Bool(r("ISEMAIL")), .DefaultValue = DB.Str(r("DEFAULTVALUE")), .HelpId = DB.Int(r("HELPID")), .Letter = DB.Str(r("LETTER")),
                .ActualizaChecka = DB.Bool(r("ACTUALIZACHECKA"))}
        End Function

        ''' <summary>The fields that match the probe's template, name and section (those it has set).</summary>
        Public Shared Function FindBy(ByVal Probe As CLS_Template_Fields) As CLS_Template_Field_Collection
            ' "1 = 1" lets each filter below be appended as " AND …" whether or not an earlier one
            ' was added.
            Dim sql = "SELECT * FROM dbTEMPLATE_FIELDS WHERE 1 = 1"
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            ' A zero or empty probe value adds no filter. A probe with nothing set therefore
            ' returns every field of every template.
            If Probe.TemplateId > 0 Then sql &= " AND CVE_TEMPLATE = @t" : pars.Add(New KeyValuePair(Of String, Object)("@t", Probe.TemplateId))
            If Not String.IsNullOrEmpty(Probe.FieldName) Then sql &= " AND FIELDNAME = @f" : pars.Add(New KeyValuePair(Of String, Object)("@f", Probe.FieldName))
            If Not String.IsNullOrEmpty(Probe.SectionType) Then sql &= " AND SECTIONTYPE = @s" : pars.Add(New KeyValuePair(Of String, Object)("@s", Probe.SectionType))
            Dim result As New CLS_Template_Field_Collection
            ' Ordering by ID returns the fields in the order Save inserted them, which is the
            ' order of the collection that was saved.
            For Each r As DataRow In DB.Table(Probe.ConnectionString, sql & " ORDER BY ID", pars).Rows
                result.Add(FromRow(r, Probe.ConnectionString))
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' A list of template fields with lookups by name and section, plus readers that fill it from
    ''' dbTEMPLATE_FIELDS.
    ''' </summary>
    Public Class CLS_Template_Field_Collection
        Inherits List(Of CLS_Template_Fields)

        ''' <summary>Whether a field of that name is in the collection (names compare without regard to case).</summary>
        Public Overloads Function Contains(ByVal FieldName As String) As Boolean
            Return GetField(FieldName) IsNot Nothing
        End Function

        ''' <summary>The field of that name (and section, when given), or Nothing.</summary>
        Public Function GetField(ByVal FieldName As String, Optional ByVal Section As Char = Nothing) As CLS_Template_Fields
            ' A Char parameter left as Nothing holds Chr(0), so Section = Nothing means any
            ' section matches. Names and sections compare without regard to case, and the first
            ' match wins. For example, GetField("total", "D"c) finds a field named "TOTAL" whose
            ' SectionType is "d".
            Return Me.FirstOrDefault(Function(f) String.Equals(f.FieldName, FieldName, StringComparison.OrdinalIgnoreCase) AndAlso
                                         (Section = Nothing OrElse String.Equals(f.SectionType, CStr(Section), StringComparison.OrdinalIgnoreCase)))
        End Function

        Friend Shared Function Read(ByVal ConnectionString As String, ByVal TemplateId As Integer, ByVal Section As String) As CLS_Template_Field_Collection
            Return CLS_Template_Fields.FindBy(New CLS_Template_Fields With {.ConnectionString = ConnectionString, .TemplateId = TemplateId, .SectionType = Section})
        End Function

        ''' <summary>The fields of one section (E header, D detail) of a template.</summary>
        Public Shared Function getTemplateFields(ByVal TemplateId As Integer, ByVal Section As String) As CLS_Template_Field_Collection
            ' A template id of zero or less returns an empty collection without querying.
            If TemplateId <= 0 Then Return New CLS_Template_Field_Collection
            Return Read(Nothing, TemplateId, Section)
        End Function

        ''' <summary>The visible fields of one section, the ones a simple help (lookup) lists.</summary>
        Public Shared Function getTemplateFields_SimpleHelp(ByVal TemplateId As Integer, ByVal Section As String) As CLS_Template_Field_Collection
            Dim result As New CLS_Template_Field_Collection
            ' Keeps only fields whose Hide is False, in the order they were read (by ID).
            result.AddRange(getTemplateFields(TemplateId, Section).Where(Function(f) Not f.Hide))
            Return result
        End Function

        Public Shared Function SortFieldsByTabIndex(ByVal Fields As CLS_Template_Field_Collection) As CLS_Template_Field_Collection
            Dim result As New CLS_Template_Field_Collection
            ' OrderBy is a stable sort, so fields with equal TabIndex keep their current order.
            ' For example, TabIndex values 2, 1a, 1b come out as 1a, 1b, 2. A Nothing input gives
            ' an empty collection.
            If Fields IsNot Nothing Then result.AddRange(Fields.OrderBy(Function(f) f.TabIndex))
            Return result
        End Function

    End Class

End Namespace
