Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace eBook.BusinessLayer.InternalBooks

    ''' <summary>The saved views (dbSUBSETS) over a book or a report, with their processes (dbSUBSET_PROCESSES).</summary>
    Public Class CLS_SubSet
        Inherits Common.DataLayer.CLS_BaseDataObject

        ''' <summary>
        ''' Processes is not filled here, so a loaded subset has Processes = Nothing.
        ''' GetSubsetProcessList reads them separately. SOURCETYPE is cast to the enum without a
        ''' range check.
        ''' </summary>
        Private Shared Function ToInfo(ByVal r As DataRow) As CLS_SubsetInfo
            Return New CLS_SubsetInfo With {.Id = DB.Int(r("ID")), .Code = DB.Str(r("CODE")), .Title = DB.Str(r("TITLE")),
                .SourceType = CType(DB.Int(r("SOURCETYPE")), CLS_SubsetInfo.eSubSetSourceType), .SourceId = DB.Int(r("SOURCEID")),
                .TemplateId = DB.Int(r("TEMPLATEID")), .Filter = DB.Str(r("FILTER")), .AllowEdit = DB.Bool(r("ALLOWEDIT")), .AllowNew = DB.Bool(r("ALLOWNEW")),
                .AllowDelete = DB.Bool(r("ALLOWDELETE")), .AllowEditOnGrid = DB.Bool(r("ALLOWEDITONGRID")), .MultiSelect = DB.Bool(r("MULTISELECT")),
                .DisplayEmailButton = DB.Bool(r("DISPLAYEMAIL")), .DisplayExcelButton = DB.Bool(r("DISPLAYEXCEL")), .DisplayPreviewButton = DB.Bool(r("DISPLAYPREVIEW"))}
        End Function

        ''' <summary>The subset of that code, or Nothing.</summary>
        Public Function GetSubSetConfiguration(ByVal Code As String) As CLS_SubsetInfo
            ' There is no ORDER BY, so if several rows share a code, which one is taken is up to
            ' the database.
            Dim dt = DB.Table(ConnectionString, "SELECT * FROM dbSUBSETS WHERE CODE = @c", DB.P("@c", Code))
            Return If(dt.Rows.Count = 0, Nothing, ToInfo(dt.Rows(0)))
        End Function

        Public Function GetSubSetConfiguration(ByVal Id As Integer) As CLS_SubsetInfo
            Dim dt = DB.Table(ConnectionString, "SELECT * FROM dbSUBSETS WHERE ID = @id", DB.P("@id", Id))
            Return If(dt.Rows.Count = 0, Nothing, ToInfo(dt.Rows(0)))
        End Function

        Public Function GetSubsetProcessList(ByVal SubsetId As Integer) As List(Of CLS_SubsetProcessInfo)
            Return DB.Table(ConnectionString, "SELECT * FROM dbSUBSET_PROCESSES WHERE SUBSETID = @id ORDER BY ID", DB.P("@id", SubsetId)).Rows.Cast(Of DataRow).Select(
                Function(r) New CLS_SubsetProcessInfo With {.Id = DB.Int(r("ID")), .SubsetId = DB.Int(r("SUBSETID")), .Name = DB.Str(r("NAME")), .Description = DB.Str(r("DESCRIPTION"))}).ToList()
        End Function

        ''' <summary>Inserts the subset (Id 0) or rewrites it, with its processes; returns its id.</summary>
        Public Function Save(ByVal Info As CLS_SubsetInfo) As Integer
            ' One parameter set serves both statements. The INSERT simply does not use @id.
            Dim pars = DB.P("@code", Info.Code, "@title", Info.Title, "@st", CInt(Info.SourceType), "@sid", Info.SourceId, "@tid", Info.TemplateId, "@f", Info.Filter,
                            "@ae", Info.AllowEdit, "@an", Info.AllowNew, "@ad", Info.AllowDelete, "@ag", Info.AllowEditOnGrid, "@ms", Info.MultiSelect,
                            "@de", Info.DisplayEmailButton, "@dx", Info.DisplayExcelButton, "@dp", Info.DisplayPreviewButton, "@id", Info.Id)
            ' An Id above 0 updates that row. 0 (or a negative Id) inserts, and the new id from
            ' DB.Insert is written back onto Info.
            If Info.Id > 0 Then
                DB.NonQuery(ConnectionString, "UPDATE dbSUBSETS SET CODE=@code, TITLE=@title, SOURCETYPE=@st, SOURCEID=@sid, TEMPLATEID=@tid, FILTER=@f, ALLOWEDIT=@ae, ALLOWNEW=@an, ALLOWDELETE=@ad, ALLOWEDITONGRID=@ag, MULTISELECT=@ms, DISPLAYEMAIL=@de, DISPLAYEXCEL=@dx, DISPLAYPREVIEW=@dp WHERE ID=@id", pars)
            Else
                Info.Id = DB.Insert(ConnectionString, "INSERT INTO dbSUBSETS (CODE, TITLE, SOURCETYPE, SOURCEID, TEMPLATEID, FILTER, ALLOWEDIT, ALLOWNEW, ALLOWDELETE, ALLOWEDITONGRID, MULTISELECT, DISPLAYEMAIL, DISPLAYEXCEL, DISPLAYPREVIEW) VALUES (@code, @title, @st, @sid, @tid, @f, @ae, @an, @ad, @ag, @ms, @de, @dx, @dp)", pars)
            End If
            ' Processes = Nothing leaves the stored processes untouched, while an empty list
            ' deletes them all. Otherwise they are replaced wholesale: delete, then reinsert in
            ' list order, so process ids change on every save.
            If Info.Processes IsNot Nothing Then
                DB.NonQuery(ConnectionString, "DELETE FROM dbSUBSET_PROCESSES WHERE SUBSETID = @id", DB.P("@id", Info.Id))
                For Each proc In Info.Processes
                    ' Each process object gets its owner's id and its own new Id written back.
                    proc.SubsetId = Info.Id
                    proc.Id = DB.Insert(ConnectionString, "INSERT INTO dbSUBSET_PROCESSES (SUBSETID, NAME, DESCRIPTION) VALUES (@s, @n, @d)", DB.P("@s", proc.SubsetId, "@n", proc.Name, "@d", proc.Description))
                Next
            End If
            Return Info.Id
        End Function

        ''' <summary>
        ''' The rows the subset shows: the live documents of its book (a book with detail lines gives each line beside its
        ''' document), or the rows of its report run with Parameters, that fit its filter.
        ''' </summary>
        Public Function GetSubsetData(ByVal SubsetId As Integer, Optional ByVal Parameters As Hashtable = Nothing) As DataTable
            Dim info = GetSubSetConfiguration(SubsetId)
            ' An unknown id throws rather than returning an empty table.
            If info Is Nothing Then Throw New Exception(String.Format("No existe el subset {0}", SubsetId))
            If info.SourceType = CLS_SubsetInfo.eSubSetSourceType.Book Then
                ' SourceId is first taken as a template id and resolved to its book through
                ' dbTEMPLATES. If that finds no table, it is used as the book id itself. For
                ' example, SourceId 7 with no template 7 falls back to DBMAESTRA row CVE_BLOQ = 7.
                Dim table = DB.Str(DB.Scalar(ConnectionString, "SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ = (SELECT CVE_BLOQ FROM dbTEMPLATES WHERE CVE_TEMPLATE = @t)", DB.P("@t", info.SourceId)))
                If String.IsNullOrEmpty(table) Then table = DB.Str(DB.Scalar(ConnectionString, "SELECT TAB_ENC FROM DBMAESTRA WHERE CVE_BLOQ = @b", DB.P("@b", info.SourceId)))
                ' The detail table is found through the header table name, and is empty when the
                ' book has none.
                Dim detail = DB.Str(DB.Scalar(ConnectionString, "SELECT TAB_DET FROM DBMAESTRA WHERE TAB_ENC = @t", DB.P("@t", table)))
                ' The LEFT JOIN keeps documents with no lines as one row with empty detail
                ' columns. A document with 3 lines gives 3 rows. The h/d aliases are what the
                ' Filter can refer to.
                Dim sql = "SELECT * FROM " & table & " h" & If(detail = "", "", " LEFT JOIN " & detail & " d ON d.NUM_DOC = h.NUM_DOC") & " WHERE h.NUM_DOC > 0"
                ' The parentheses keep an OR inside the filter from escaping the NUM_DOC > 0
                ' condition.
                If Not String.IsNullOrWhiteSpace(info.Filter) Then sql &= " AND (" & info.Filter & ")"
                Return DB.Table(ConnectionString, sql & " ORDER BY h.NUM_DOC" & If(detail = "", "", ", d.NUM_REN"))
            End If
            ' Report source: report SourceId is run with the caller's Parameters unchanged.
            Dim data = New CLS_ReportBAL With {.ConnectionString = ConnectionString}.ExecuteReport(info.SourceId, Parameters)
            If String.IsNullOrWhiteSpace(info.Filter) Then Return data
            ' Here Filter is evaluated as a DataView RowFilter expression rather than SQL, so a
            ' subset's filter text must suit its source type. ToTable copies only the matching
            ' rows.
            Dim view As New DataView(data) With {.RowFilter = info.Filter}
            Return view.ToTable()
        End Function

    End Class

    ''' <summary>The saved OLAP cubes (dbOLAPCUBES): a report and its row, column and data fields.</summary>
    Public Class CLS_OLAPCube
        Inherits Common.DataLayer.CLS_BaseDataObject

        ''' <summary>The cubes that match the probe's id and name (those it has set).</summary>
        Public Function FindBy(ByVal Probe As CLS_OLAPCubeInfo) As List(Of CLS_OLAPCubeInfo)
            ' 1 = 1 lets each optional condition be appended with AND. A probe with Id 0 and no
            ' name returns every cube.
            Dim sql = "SELECT * FROM dbOLAPCUBES WHERE 1 = 1"
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            If Probe.Id > 0 Then sql &= " AND ID = @id" : pars.Add(New KeyValuePair(Of String, Object)("@id", Probe.Id))
            If Not String.IsNullOrEmpty(Probe.Name) Then sql &= " AND NAME = @n" : pars.Add(New KeyValuePair(Of String, Object)("@n", Probe.Name))
            Return DB.Table(ConnectionString, sql & " ORDER BY ID", pars).Rows.Cast(Of DataRow).Select(
                Function(r) New CLS_OLAPCubeInfo With {.Id = DB.Int(r("ID")), .Name = DB.Str(r("NAME")), .Description = DB.Str(r("DESCRIPTION")), .ReportId = DB.Int(r("REPORTID")),
                                                      .RowFields = DB.Str(r("ROWFIELDS")), .ColumnFields = DB.Str(r("COLUMNFIELDS")), .DataFields = DB.Str(r("DATAFIELDS"))}).ToList()
        End Function

    End Class

    ''' <summary>The saved dashboards (dbDASHBOARDS).</summary>
    Public Class CLS_DashboardBAL
        Inherits Common.DataLayer.CLS_BaseDataObject

        ''' <summary>Id of the dashboard of that name (0 when there is none).</summary>
        Public Function GetId(ByVal Name As String) As Integer
            ' If several dashboards share the name, which ID is returned is up to the database.
            Return DB.Int(DB.Scalar(ConnectionString, "SELECT ID FROM dbDASHBOARDS WHERE NAME = @n", DB.P("@n", Name)))
        End Function

    End Class

    ''' <summary>The satellite products known to this installation (dbPRODUCTOS_SATELITE).</summary>
    Public Class CLS_ProductoSatelliteBAL
        Inherits Common.DataLayer.CLS_BaseDataObject

        Public Function GetProductos() As List(Of CLS_ProductoSatelliteInfo)
            ' Sorted by NOMBRE.
            Return DB.Table(ConnectionString, "SELECT * FROM dbPRODUCTOS_SATELITE ORDER BY NOMBRE").Rows.Cast(Of DataRow).Select(
                Function(r) New CLS_ProductoSatelliteInfo With {.Name = DB.Str(r("NOMBRE")), .Description = DB.Str(r("DESCRIPCION")), .Version = DB.Str(r("VERSION")), .URL = DB.Str(r("URL"))}).ToList()
        End Function

        ''' <summary>Stores the product under its name: rewritten when that name is there, added otherwise.</summary>
        Public Function SaveByName(ByVal Producto As CLS_ProductoSatelliteInfo) As Integer
            Dim pars = DB.P("@n", Producto.Name, "@d", Producto.Description, "@v", Producto.Version, "@u", Producto.URL)
            ' The UPDATE goes first, and its affected-row count decides the path. For example, an
            ' existing name gives 1 and stops here. A new name gives 0, then the INSERT gives 1.
            ' The count is what the method returns.
            Dim n = DB.NonQuery(ConnectionString, "UPDATE dbPRODUCTOS_SATELITE SET DESCRIPCION=@d, VERSION=@v, URL=@u WHERE NOMBRE=@n", pars)
            If n = 0 Then n = DB.NonQuery(ConnectionString, "INSERT INTO dbPRODUCTOS_SATELITE (NOMBRE, DESCRIPCION, VERSION, URL) VALUES (@n, @d, @v, @u)", pars)
            Return n
        End Function

    End Class

End Namespace
