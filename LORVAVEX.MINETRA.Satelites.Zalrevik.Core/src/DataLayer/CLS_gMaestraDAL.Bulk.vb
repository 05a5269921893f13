Imports System.Data.SqlClient
Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos

Namespace DataLayer

    ''' <summary>
    ''' The bulk import of vouchers: the rows of a batch of files are built in memory, one DataTable per book (BooksList),
    ''' numbered from 0 inside the batch (the Id counters), and InsertBooksG writes them all in one transaction, turning the
    ''' batch numbers into the books' document numbers (folios) and the links between books with them.
    ''' </summary>
    Partial Public Class CLS_gMaestraDAL

        ''' <summary>The rows of one book (or of its detail: a name ending in DET) that a batch will insert.</summary>
        Public Class ZalrevikBooks
            ''' <summary>
            ''' May carry an ENC or DET suffix. TableOf strips the suffix to find the physical table
            ''' and book, and InsertBooksG keys its offsets by this exact text.
            ''' </summary>
            Public Property BookName As String
            ''' <summary>
            ''' The schema comes from the table given to AddDTToProcessG. Only columns present here
            ''' are filled by AddRow and written by InsertBooksG.
            ''' </summary>
            Public Property DataContent As DataTable
        End Class

        ''' <summary>
        ''' Book finds entries here by name, ignoring case, and InsertBooksG writes every entry that
        ''' has both columns and rows.
        ''' </summary>
        Public Property BooksList As New List(Of ZalrevikBooks)
        ''' <summary>True when the AddendaNumOrden book (purchase-order number of the addenda) is filled too.</summary>
        Public Property IsMisatix As Boolean

        ' The next batch number of each book; each equals the rows its book holds.
        Public IdMaestra As Integer
        ''' <summary>
        ''' Advances only for vouchers that carry a Comprobante, so it can fall behind IdMaestra.
        ''' Taxes link through IdMaestra, not through this counter.
        ''' </summary>
        Public IdComprobante As Integer
        Public IdImpuestoTras As Integer
        Public IdImpuestoRet As Integer
        ''' <summary>
        ''' Each payment row takes this number, and its documents and tax rows take it as their
        ''' OperacionId before it advances.
        ''' </summary>
        Public IdPago As Integer
        Public IdPagoDocto As Integer
        ''' <summary>
        ''' The payment retention and transfer rows take this number as their OperacionId, so it
        ''' advances only after they are added.
        ''' </summary>
        Public IdPagoImpuesto As Integer
        Public IdPagoRet As Integer
        Public IdPagoTras As Integer
        Public IdRecibo As Integer
        Public IdBitacora As Integer
        Public IdComercioExterior As Integer
        Public IdComercioExteriorMercancia As Integer
        Public IdMercanciaDescripcionEspecifica As Integer
        ''' <summary>
        ''' Advances only when IsMisatix is set and the voucher has an order number, so it counts
        ''' AddendaNumOrden rows, not vouchers.
        ''' </summary>
        Public IdAddendanumOrden As Integer
        Public IdValesDeDespensa As Integer
        ''' <summary>
        ''' Advances once per food-voucher line. The lines themselves use their header's
        ''' IdValesDeDespensa as NUM_DOC and a 1-based NUM_REN.
        ''' </summary>
        Public IdValesDeDespensaDET As Integer

        ''' <summary>
        ''' The book entry of a batch for the table given; its rows are cleared so every batch starts empty. The voucher header book
        ''' (gComprobante) is entered as gComprobanteENC, beside its detail gComprobanteDET, the names the import screens look them up by.
        ''' </summary>
        Public Function AddDTToProcessG(ByVal Table As DataTable, ByVal BookName As String) As ZalrevikBooks
            ' The same DataTable object is kept, so the caller's table loses its rows too. Only
            ' its columns carry into the batch.
            Table.Rows.Clear()
            ' The name is compared ignoring case, so "gComprobante" or "GCOMPROBANTE" becomes
            ' "gComprobanteENC" or "GCOMPROBANTEENC". Other names are kept unchanged.
            If String.Equals(BookName, CLS_gComprobanteDAL.BookName, StringComparison.OrdinalIgnoreCase) Then BookName &= "ENC"
            Return New ZalrevikBooks With {.BookName = BookName, .DataContent = Table}
        End Function

        ''' <summary>A copy of the row at Index of the table, numbered as the next row (NUM_DOC = rows held); not added.</summary>
        Public Function AddGenericRowG(ByVal Table As DataTable, ByVal Index As Integer) As DataRow
            ' Index must point at an existing row. ItemArray copies every column value, including
            ' NUM_DOC, which is replaced just below.
            Dim row As DataRow = Table.NewRow
            row.ItemArray = Table.Rows(Index).ItemArray
            ' With three rows held, the copy gets NUM_DOC 3, the next batch number counting from
            ' 0.
            If Table.Columns.Contains("NUM_DOC") Then row("NUM_DOC") = Table.Rows.Count
            Return row
        End Function

        Private Function Book(ByVal ParamArray Names As String()) As DataTable
            ' Returns the first entry whose name matches any of the names given, ignoring case.
            ' Nothing means no such book is in the batch, and AddRow then drops the row.
            Dim b = BooksList.Find(Function(x) Names.Any(Function(n) String.Equals(x.BookName, n, StringComparison.OrdinalIgnoreCase)))
            Return If(b Is Nothing, Nothing, b.DataContent)
        End Function

        ''' <summary>Adds a row to the table with the values of the columns it has (the others stay empty); none to a book that does not exist (no columns).</summary>
        Private Shared Sub AddRow(ByVal Table As DataTable, ByVal Values As IDictionary(Of String, Object))
            ' A missing or columnless book silently takes no row, so data for books the batch was
            ' not given is lost without an error.
            If Table Is Nothing OrElse Table.Columns.Count = 0 Then Return
            Dim row As DataRow = Table.NewRow
            For Each kv In Values
                ' Properties with no matching column are skipped, so the entity may carry more
                ' fields than the table holds.
                If Not Table.Columns.Contains(kv.Key) Then Continue For
                Dim v As Object = kv.Value
                ' Nothing and Date.MinValue both mean unset and are stored as DBNull. This matches
                ' how CLS_gComprobanteDAL.Value writes Date.MinValue as Nothing.
                If v Is Nothing OrElse (TypeOf v Is Date AndAlso CDate(v) = Date.MinValue) Then v = DBNull.Value
                row(kv.Key) = v
            Next
            Table.Rows.Add(row)
        End Sub

        ''' <summary>The simple (value and text) properties of an object as column values.</summary>
        Private Shared Function Props(ByVal Item As Object) As Dictionary(Of String, Object)
            Dim d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each p As PropertyInfo In Item.GetType().GetProperties()
                ' Indexers are skipped because GetValue with no index arguments would throw on
                ' them.
                If p.GetIndexParameters().Length > 0 Then Continue For
                ' Lists such as Detalle or Documentos and nested objects are left out, so child
                ' collections are added by BuildDataBooksG as their own rows. Nullable types are
                ' value types and are kept.
                If p.PropertyType Is GetType(String) OrElse p.PropertyType.IsValueType Then d(p.Name) = p.GetValue(Item, Nothing)
            Next
            ' The entity's own Id never reaches a column. Callers set NUM_DOC themselves to the
            ' batch number.
            d.Remove("Id")
            Return d
        End Function

        ''' <summary>
        ''' Adds the rows of one voucher to the batch: gMaestra, the gComprobante header and its concept lines, its taxes, the
        ''' payments of its complement, foreign trade, the addenda order number (IsMisatix) and the food vouchers. The links
        ''' carry batch numbers. Returns "" or the error met.
        ''' </summary>
        Public Function BuildDataBooksG(ByVal Maestra As CLS_gMaestraInfo, ByVal Comprobante As CLS_gComprobanteInfo, ByVal Traslados As List(Of CLS_gTrasladosInfo),
                                        ByVal Retenciones As List(Of CLS_gRetencionesInfo), ByVal Pagos As List(Of CLS_Pago), ByVal ComercioExterior As List(Of CLS_ComercioExteriorInfo),
                                        ByVal FullFileName As String, ByVal AddendaNumOrden As CLS_AddendaNumOrden_Info, ByVal ValesDeDespensa As CLS_ValesDeDespensa_Info) As String
            Try
                ' The XML text is loaded from the file only when Maestra has none and the file
                ' exists. Otherwise the existing value, or its absence, stays.
                If String.IsNullOrEmpty(Maestra.XML) AndAlso Not String.IsNullOrEmpty(FullFileName) AndAlso IO.File.Exists(FullFileName) Then
                    Maestra.XML = IO.File.ReadAllText(FullFileName)
                End If
                ' Keys ignore case, so the NUM_DOC set next replaces any value for that field,
                ' whatever its casing.
                Dim m = Values(Maestra).ToDictionary(Function(v) v.FieldName, Function(v) v.Value, StringComparer.OrdinalIgnoreCase)
                m("NUM_DOC") = IdMaestra
                ' The gMaestra row goes to the entry named by m_BookName, taking the current
                ' IdMaestra as its batch number.
                AddRow(Book(m_BookName), m)

                ' Without a Comprobante no header or concept lines are written, and IdComprobante
                ' keeps its value for the next voucher.
                If Comprobante IsNot Nothing Then
                    Dim c = Props(Comprobante)
                    c("NUM_DOC") = IdComprobante
                    c("IdgMaestra") = IdMaestra
                    ' A header with no UUID of its own takes the one from gMaestra.
                    If String.IsNullOrEmpty(Comprobante.UUID) Then c("UUID") = Maestra.uuid
                    ' Both names are tried because AddDTToProcessG enters this book as
                    ' gComprobanteENC.
                    AddRow(Book(CLS_gComprobanteDAL.BookName, CLS_gComprobanteDAL.BookName & "ENC"), c)
                    Dim line As Integer = 0
                    ' A voucher with Detalle of Nothing simply adds no concept lines.
                    For Each d In If(Comprobante.Detalle, New List(Of CLS_gComprobanteDetalleInfo))
                        line += 1
                        Dim r = Props(d)
                        ' Concept lines share their header's batch number and are told apart by
                        ' NUM_REN. Three concepts give NUM_DOC = IdComprobante with NUM_REN 1, 2
                        ' and 3. InsertBooksG later shifts this NUM_DOC by the header book's
                        ' offset.
                        r("NUM_DOC") = IdComprobante
                        r("NUM_REN") = line
                        AddRow(Book(CLS_gComprobanteDAL.BookDetailName), r)
                    Next
                End If

                For Each t In If(Traslados, New List(Of CLS_gTrasladosInfo))
                    Dim r = Props(t)
                    ' Both links carry the gMaestra batch number, not IdComprobante. This is why
                    ' InsertBooksG shifts these columns by the gMaestra offset.
                    r("NUM_DOC") = IdImpuestoTras : r("IdComprobante") = IdMaestra : r("OperacionId") = IdMaestra
                    ' Set by hand because the property name TipoFactor does not match the column
                    ' name with a space.
                    r("Tipo Factor") = t.TipoFactor
                    AddRow(Book(CLS_gImpuestosDAL.TrasladosBook), r)
                    IdImpuestoTras += 1
                Next
                For Each t In If(Retenciones, New List(Of CLS_gRetencionesInfo))
                    Dim r = Props(t)
                    r("NUM_DOC") = IdImpuestoRet : r("IdComprobante") = IdMaestra : r("OperacionId") = IdMaestra
                    AddRow(Book(CLS_gImpuestosDAL.RetencionesBook), r)
                    IdImpuestoRet += 1
                Next

                ' Payments form a tree in which each child's OperacionId is its parent's batch
                ' number. For a first voucher with two payments, payment 0 owning documents 0 and
                ' 1 and payment 1 owning document 2, the documents get OperacionId 0, 0 and 1.
                For Each p In If(Pagos, New List(Of CLS_Pago))
                    Dim r = Props(p)
                    r("NUM_DOC") = IdPago : r("OperacionId") = IdMaestra
                    AddRow(Book("ComplementosPagosPago"), r)
                    ' Documentos, Impuestos, Retenciones and Traslados are iterated with no
                    ' Nothing check, so each must be at least an empty list. Otherwise the Catch
                    ' returns the exception's message.
                    For Each d In p.Documentos
                        Dim rd = Props(d)
                        rd("NUM_DOC") = IdPagoDocto : rd("OperacionId") = IdPago
                        AddRow(Book("ComplementosPagosDoctoRelacionado"), rd)
                        IdPagoDocto += 1
                    Next
                    For Each i In p.Impuestos
                        Dim ri = Props(i)
                        ri("NUM_DOC") = IdPagoImpuesto : ri("OperacionId") = IdPago
                        AddRow(Book("ComplementosPagosImpuestos"), ri)
                        For Each ret In i.Retenciones
                            Dim rr = Props(ret)
                            rr("NUM_DOC") = IdPagoRet : rr("OperacionId") = IdPagoImpuesto
                            AddRow(Book("ComplementosPagosRetencion"), rr)
                            IdPagoRet += 1
                        Next
                        For Each tr In i.Traslados
                            Dim rt = Props(tr)
                            rt("NUM_DOC") = IdPagoTras : rt("OperacionId") = IdPagoImpuesto
                            AddRow(Book("ComplementosPagosTraslado"), rt)
                            IdPagoTras += 1
                        Next
                        ' Advanced only after its retentions and transfers are added, so their
                        ' OperacionId equals this tax row's number.
                        IdPagoImpuesto += 1
                    Next
                    IdPago += 1
                Next

                ' Foreign-trade rows link to gMaestra by OperacionId, and their goods and specific
                ' descriptions link one level up, in the same way as the payments.
                For Each ce In If(ComercioExterior, New List(Of CLS_ComercioExteriorInfo))
                    Dim r = Props(ce)
                    r("NUM_DOC") = IdComercioExterior : r("OperacionId") = IdMaestra : r("UUID") = Maestra.uuid
                    AddRow(Book("gComercioExterior"), r)
                    For Each mer In ce.Mercancias
                        Dim rm = Props(mer)
                        rm("NUM_DOC") = IdComercioExteriorMercancia : rm("OperacionId") = IdComercioExterior
                        AddRow(Book("gComercioExteriorMercancia"), rm)
                        For Each de In mer.DescripcionesEspecificas
                            Dim rde = Props(de)
                            rde("NUM_DOC") = IdMercanciaDescripcionEspecifica : rde("OperacionId") = IdComercioExteriorMercancia
                            AddRow(Book("gMercanciaDescripcionEspecifica"), rde)
                            IdMercanciaDescripcionEspecifica += 1
                        Next
                        IdComercioExteriorMercancia += 1
                    Next
                    IdComercioExterior += 1
                Next

                ' All three conditions are needed: the flag, an object, and a non-empty order
                ' number. Otherwise no row is added and the counter stays.
                If IsMisatix AndAlso AddendaNumOrden IsNot Nothing AndAlso Not String.IsNullOrEmpty(AddendaNumOrden.numOrden) Then
                    AddRow(Book("AddendaNumOrden"), New Dictionary(Of String, Object) From {{"NUM_DOC", IdAddendanumOrden}, {"UUID", Maestra.uuid}, {"numOrden", AddendaNumOrden.numOrden}})
                    IdAddendanumOrden += 1
                End If

                ' A food-voucher header is added only with at least one line. Detalle itself must
                ' not be Nothing here.
                If ValesDeDespensa IsNot Nothing AndAlso ValesDeDespensa.Detalle.Count > 0 Then
                    Dim r = Props(ValesDeDespensa)
                    r("NUM_DOC") = IdValesDeDespensa : r("UUID") = Maestra.uuid
                    AddRow(Book("ValesDeDespensa"), r)
                    Dim line As Integer = 0
                    For Each d In ValesDeDespensa.Detalle
                        line += 1
                        Dim rd = Props(d)
                        rd("NUM_DOC") = IdValesDeDespensa : rd("NUM_REN") = line
                        AddRow(Book("ValesDeDespensaDET"), rd)
                        IdValesDeDespensaDET += 1
                    Next
                    IdValesDeDespensa += 1
                End If

                ' Reached only when nothing threw. After an exception, rows already added stay in
                ' the tables and the nested counters keep their increments, but IdMaestra and
                ' IdComprobante do not advance.
                IdMaestra += 1
                If Comprobante IsNot Nothing Then IdComprobante += 1
                Return String.Empty
            Catch ex As Exception
                ' No exception leaves this method. The caller gets the message text and decides
                ' whether to go on.
                Return ex.Message
            End Try
        End Function

        ''' <summary>The physical table of a batch entry: the detail table for a name ending in DET, else the header table.</summary>
        Private Function TableOf(ByVal Maestra As CLS_MAESTRA, ByVal Name As String, ByRef BookName As String, ByRef IsDetail As Boolean) As String
            IsDetail = False
            BookName = Name
            ' "gComprobanteDET" is looked up as the detail table of gComprobante. If that book has
            ' no detail table, the full name falls through to the header lookup below.
            If Name.EndsWith("DET", StringComparison.OrdinalIgnoreCase) Then
                Dim det = Maestra.GetDetailTableName(Name.Substring(0, Name.Length - 3))
                If Not String.IsNullOrEmpty(det) Then
                    IsDetail = True
                    BookName = Name.Substring(0, Name.Length - 3)
                    Return det
                End If
            End If
            Dim enc = Maestra.GetHeaderTableName(Name)
            ' An entry such as "gComprobanteENC" has no header table under its own name, so the
            ' suffix is dropped and the header table of gComprobante is used.
            If String.IsNullOrEmpty(enc) AndAlso Name.EndsWith("ENC", StringComparison.OrdinalIgnoreCase) Then
                BookName = Name.Substring(0, Name.Length - 3)
                enc = Maestra.GetHeaderTableName(BookName)
            End If
            Return enc
        End Function

        ''' <summary>
        ''' Adds Offset to every non-null value of the column. A missing table or column is a no-op,
        ''' so links can be shifted without checking that a book has them.
        ''' </summary>
        Private Shared Sub Shift(ByVal Table As DataTable, ByVal Column As String, ByVal Offset As Integer)
            If Table Is Nothing OrElse Not Table.Columns.Contains(Column) Then Return
            For Each r As DataRow In Table.Rows
                If Not IsDBNull(r(Column)) Then r(Column) = CInt(r(Column)) + Offset
            Next
        End Sub

        ''' <summary>
        ''' Writes the rows of every book of the batch in one transaction: each header book takes as many document numbers as
        ''' it has rows (its folio advances), its batch numbers become those numbers, and so do the links that point at it
        ''' (IdgMaestra, IdComprobante, OperacionId, ComprobanteId, the NUM_DOC of detail rows); a header row's identity CVE_ENC
        ''' takes its NUM_DOC (under IDENTITY_INSERT). Returns "" or the error (then nothing is written).
        ''' </summary>
        Public Function InsertBooksG() As String
            Dim maestra As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Using cn As New SqlConnection(ConnectionString)
                cn.Open()
                ' Reserving numbers and inserting share this transaction, so a failure anywhere
                ' leaves neither folios taken nor rows written.
                Dim tx As SqlTransaction = cn.BeginTransaction()
                Try
                    Dim offsets As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
                    Dim tables As New Dictionary(Of ZalrevikBooks, String)
                    ' Entries with no columns or no rows are skipped entirely, so they neither
                    ' take numbers nor reach the database.
                    For Each b In BooksList.Where(Function(x) x.DataContent IsNot Nothing AndAlso x.DataContent.Columns.Count > 0 AndAlso x.DataContent.Rows.Count > 0)
                        Dim bookName As String = Nothing, isDetail As Boolean
                        Dim table = TableOf(maestra, b.BookName, bookName, isDetail)
                        ' One unknown book aborts the whole batch before anything is inserted.
                        If String.IsNullOrEmpty(table) Then Throw New Exception(String.Format("No existe el book {0}", b.BookName))
                        tables(b) = table
                        ' Each header book reserves one number per row through GetFolio. The value
                        ' returned is added to batch numbers that start at 0, so if it returns
                        ' 100, rows 0, 1 and 2 become 100, 101 and 102. The offset is keyed by the
                        ' entry name, while GetFolio gets the book name with ENC removed.
                        If Not isDetail Then offsets(b.BookName) = GetFolio(bookName, b.DataContent.Rows.Count, cn, tx)
                    Next
                    ' A book absent from the batch gives an offset of 0, leaving its links
                    ' unchanged.
                    Dim off = Function(n1 As String) If(offsets.ContainsKey(n1), offsets(n1), 0)
                    ' The header may be entered under either name. The offset of the one not
                    ' entered is 0, so the sum gives the offset of the one that is.
                    Dim offMaestra = off(m_BookName), offComprobante = off(CLS_gComprobanteDAL.BookName) + off(CLS_gComprobanteDAL.BookName & "ENC")
                    Dim offPago = off("ComplementosPagosPago"), offPagoImp = off("ComplementosPagosImpuestos")
                    Dim offComercio = off("gComercioExterior"), offMercancia = off("gComercioExteriorMercancia")
                    ' These columns hold gMaestra batch numbers, since BuildDataBooksG fills the
                    ' taxes' IdComprobante with IdMaestra, so all of them are shifted by the
                    ' gMaestra offset.
                    Dim links As New Dictionary(Of String, String()) From {
                        {CLS_gComprobanteDAL.BookName, {"IdgMaestra"}}, {CLS_gComprobanteDAL.BookName & "ENC", {"IdgMaestra"}},
                        {CLS_gImpuestosDAL.TrasladosBook, {"IdComprobante", "OperacionId"}}, {CLS_gImpuestosDAL.RetencionesBook, {"IdComprobante", "OperacionId"}},
                        {"ComplementosPagosPago", {"OperacionId"}}, {"gBitacora", {"IdgMaestra"}}, {"gComercioExterior", {"OperacionId"}}}
                    For Each b In tables.Keys
                        Dim t = b.DataContent
                        ' Only header books shift their own NUM_DOC here. Detail rows do not,
                        ' because their NUM_DOC points at their header and is shifted by the
                        ' header's offset below.
                        If offsets.ContainsKey(b.BookName) Then Shift(t, "NUM_DOC", offsets(b.BookName))
                        If links.ContainsKey(b.BookName) Then
                            For Each c In links(b.BookName)
                                Shift(t, c, offMaestra)
                            Next
                        End If
                        ' Child links move by the offset of the parent book they point at. For
                        ' example, a payment document with OperacionId 1 becomes 1 plus the offset
                        ' of ComplementosPagosPago.
                        Select Case b.BookName.ToUpper
                            Case CLS_gComprobanteDAL.BookDetailName.ToUpper : Shift(t, "NUM_DOC", offComprobante)
                            Case "VALESDEDESPENSADET" : Shift(t, "NUM_DOC", off("ValesDeDespensa"))
                            Case "COMPLEMENTOSPAGOSDOCTORELACIONADO", "COMPLEMENTOSPAGOSIMPUESTOS" : Shift(t, "OperacionId", offPago)
                            Case "COMPLEMENTOSPAGOSRETENCION", "COMPLEMENTOSPAGOSTRASLADO" : Shift(t, "OperacionId", offPagoImp)
                            Case "GCOMERCIOEXTERIORMERCANCIA" : Shift(t, "OperacionId", offComercio)
                            Case "GMERCANCIADESCRIPCIONESPECIFICA" : Shift(t, "OperacionId", offMercancia)
                            ' ComprobanteId points at the voucher header, so it moves by that
                            ' header's offset.
                            Case "GRECIBOS" : Shift(t, "ComprobanteId", offComprobante)
                        End Select
                    Next
                    For Each kv In tables
                        Dim t = kv.Key.DataContent
                        ' idDet is never sent, whatever value the DataTable holds for it.
                        Dim cols = t.Columns.Cast(Of DataColumn).Where(Function(c) Not c.ColumnName.Equals("idDet", StringComparison.OrdinalIgnoreCase)).ToList()
                        ' Every column becomes its own parameter, @p0, @p1 and so on, in column
                        ' order. Brackets let spaced names such as Tipo Factor stand in the column
                        ' list.
                        Dim sql = String.Format("INSERT INTO {0} ({1}) VALUES ({2})", kv.Value, String.Join(",", cols.Select(Function(c) "[" & c.ColumnName & "]")),
                                                String.Join(",", cols.Select(Function(c, i) "@p" & i)))
                        Dim numbered = t.Columns.Contains("CVE_ENC")
                        ' Tables with CVE_ENC take an explicit value for it, so IDENTITY_INSERT is
                        ' switched on and off within each command.
                        If numbered Then sql = String.Format("SET IDENTITY_INSERT {0} ON; {1}; SET IDENTITY_INSERT {0} OFF", kv.Value, sql)
                        For Each r As DataRow In t.Rows
                            ' CVE_ENC is copied from NUM_DOC after the shift above, so a header's
                            ' key equals its document number.
                            If numbered Then r("CVE_ENC") = r("NUM_DOC")
                            Using cmd As New SqlCommand(sql, cn, tx)
                                For i As Integer = 0 To cols.Count - 1
                                    ' The parameter type is inferred from each value, and DBNull
                                    ' is sent as NULL.
                                    cmd.Parameters.AddWithValue("@p" & i, r(cols(i)))
                                Next
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    Next
                    ' The shifts above stay in the DataTables whether the batch commits or rolls
                    ' back, so calling again on the same BooksList adds the offsets a second time.
                    tx.Commit()
                    Return String.Empty
                Catch ex As Exception
                    ' The rollback also releases the numbers GetFolio took inside the transaction,
                    ' so the message returned means nothing was written.
                    tx.Rollback()
                    Return ex.Message
                End Try
            End Using
        End Function

        ''' <summary>The UUIDs of the list ("'u1','u2'", as written in SQL) that gMaestra holds already (column UUID).</summary>
        Public Function GetListaUUIDG(ByVal UUIDs As String) As DataTable
            ' The quoted SQL list is split back into plain values. "'a', 'b','a',''" gives a and
            ' b: quotes and spaces are trimmed, a doubled quote becomes a single one, blanks are
            ' dropped and repeats are removed.
            Dim list = If(UUIDs, "").Split(","c).Select(Function(u) u.Trim.Trim("'"c).Replace("''", "'")).Where(Function(u) u <> "").Distinct().ToList()
            ' An empty list returns an empty table with the UUID column and skips the query,
            ' because IN () would not be valid SQL.
            If list.Count = 0 Then
                Dim empty As New DataTable
                empty.Columns.Add("UUID")
                Return empty
            End If
            Dim names = list.Select(Function(u, i) "@u" & i).ToArray()
            ' Each UUID is sent upper-cased as its own parameter, @u0, @u1 and so on, and only
            ' rows with NUM_DOC above 0 are matched.
            Return ExecuteDatatable(String.Format("SELECT uuid AS UUID FROM {0} WHERE NUM_DOC > 0 AND uuid IN ({1})", HeaderTableName(), String.Join(",", names)),
                                    names, list.Select(Function(u) CObj(u.ToUpper)).ToArray())
        End Function

        ''' <summary>The taxes a CFDI 3.3 transfers (voucher level).</summary>
        Public Function GetImpuestosTrasladados33G(ByVal Comprobante As cfdv3_3.Comprobante) As List(Of CLS_gTrasladosInfo)
            ' A voucher with no Impuestos node gives an empty list instead of Nothing.
            If Comprobante Is Nothing OrElse Comprobante.Impuestos Is Nothing Then Return New List(Of CLS_gTrasladosInfo)
            ' In 3.3 the tax key comes from the XML, and the name is derived from it through
            ' NombreImpuesto.
            Return Comprobante.Impuestos.Traslados.Select(Function(t) New CLS_gTrasladosInfo With {.Clave_Impuesto = t.Impuesto, .impuesto = CLS_IoXMLBAL.NombreImpuesto(t.Impuesto),
                                                              .TipoFactor = t.TipoFactor, .tasa = CDbl(t.TasaOCuota), .importe = CDbl(t.Importe)}).ToList()
        End Function

        ''' <summary>The taxes a CFDI 3.2 transfers (voucher level).</summary>
        Public Function GetImpuestosTrasladados32G(ByVal Comprobante As cfdv3_2.Comprobante) As List(Of CLS_gTrasladosInfo)
            If Comprobante Is Nothing OrElse Comprobante.Impuestos Is Nothing Then Return New List(Of CLS_gTrasladosInfo)
            ' In 3.2 the XML carries the tax name, so the key is derived from it. The factor is
            ' set to "Tasa" for every row.
            Return Comprobante.Impuestos.Traslados.Select(Function(t) New CLS_gTrasladosInfo With {.Clave_Impuesto = CLS_IoXMLBAL.ClaveImpuesto(If(t.impuesto, "")),
                                                              .impuesto = t.impuesto, .TipoFactor = "Tasa", .tasa = CDbl(t.tasa), .importe = CDbl(t.importe)}).ToList()
        End Function

        ''' <summary>The taxes a CFDI 3.3 withholds (voucher level).</summary>
        Public Function GetImpuestosRetenidos33G(ByVal Comprobante As cfdv3_3.Comprobante) As List(Of CLS_gRetencionesInfo)
            If Comprobante Is Nothing OrElse Comprobante.Impuestos Is Nothing Then Return New List(Of CLS_gRetencionesInfo)
            ' Withholdings carry only key, name and amount, matching the columns that
            ' SaveRetencion writes.
            Return Comprobante.Impuestos.Retenciones.Select(Function(t) New CLS_gRetencionesInfo With {.Clave_Impuesto = t.Impuesto, .impuesto = CLS_IoXMLBAL.NombreImpuesto(t.Impuesto),
                                                                .importe = CDbl(t.Importe)}).ToList()
        End Function

        ''' <summary>The taxes a CFDI 3.2 withholds (voucher level).</summary>
        Public Function GetImpuestosRetenidos32G(ByVal Comprobante As cfdv3_2.Comprobante) As List(Of CLS_gRetencionesInfo)
            If Comprobante Is Nothing OrElse Comprobante.Impuestos Is Nothing Then Return New List(Of CLS_gRetencionesInfo)
            ' A missing 3.2 tax name is passed to ClaveImpuesto as an empty string rather than
            ' Nothing.
            Return Comprobante.Impuestos.Retenciones.Select(Function(t) New CLS_gRetencionesInfo With {.Clave_Impuesto = CLS_IoXMLBAL.ClaveImpuesto(If(t.impuesto, "")),
                                                                .impuesto = t.impuesto, .importe = CDbl(t.importe)}).ToList()
        End Function

        ''' <summary>The payments of the file's payments complement (an empty list when it has none).</summary>
        Public Function GetPagosG(ByVal FullFileName As String) As List(Of CLS_Pago)
            ' A Nothing result becomes an empty list, so callers can iterate it without a check.
            Return If(New CLS_ComplementosPagosBAL().GetListPagosFromXML(FullFileName, True), New List(Of CLS_Pago))
        End Function

    End Class

End Namespace
