Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Xunit

Public Class BulkImportTests

    ''' <summary>The books of a batch as the bulk XML import registers them.</summary>
    Private Shared Function NewBatch() As CLS_gMaestraDAL
        ' The batch holds five books, each a table schema from GetTableSchemaG wrapped by
        ' AddDTToProcessG: the master, the voucher header (schema "1") and detail (schema "2"),
        ' and the transferred and withheld taxes.
        Dim bal As New CLS_gMaestraBAL
        Dim dal As New CLS_gMaestraDAL
        dal.BooksList = New List(Of CLS_gMaestraDAL.ZalrevikBooks) From {
            dal.AddDTToProcessG(bal.GetTableSchemaG(dal.BookName, "1"), dal.BookName),
            dal.AddDTToProcessG(bal.GetTableSchemaG(CLS_gComprobanteDAL.BookName, "1"), CLS_gComprobanteDAL.BookName),
            dal.AddDTToProcessG(bal.GetTableSchemaG(CLS_gComprobanteDAL.BookName, "2"), CLS_gComprobanteDAL.BookDetailName),
            dal.AddDTToProcessG(bal.GetTableSchemaG("gTraslados", "1"), "gTraslados"),
            dal.AddDTToProcessG(bal.GetTableSchemaG("gRetenciones", "1"), "gRetenciones")}
        ' Build fills these books in memory; the tests find nothing in the database until
        ' InsertBooksG runs.
        Return dal
    End Function

    ''' <summary>The voucher of a CFDI file as the bulk import builds it.</summary>
    Private Shared Function Build(ByVal Batch As CLS_gMaestraDAL, ByVal Path As String, ByVal Uuid As String) As String
        Dim io As New CLS_IoXMLBAL
        Dim t As New DataTable
        ' Every column is an untyped string column; GetXmlFileInfo is given this table and returns
        ' the row for the file.
        For Each c In {"uuid", "Version", "FechaFacturacion", "FechaTimbrado", "Anio", "Mes", "Origen", "TipoComprobante", "RFCEmisor", "RFCReceptor", "RazonSocialEmisor",
                       "RazonSocialReceptor", "Subtotal", "Iva", "Total", "XML", "Folio", "Serie", "Moneda", "TipoCambio", "FormaDePago", "MetodoDePago", "IsValid", "ResultMessage"}
            t.Columns.Add(c)
        Next
        Dim row = io.GetXmlFileInfo("Fecha de Timbrado", Path, "", t, Nothing)
        ' Origen is set to Proveedores here, and the test reads it back from gMaestra after the
        ' insert.
        row("Origen") = "Proveedores"
        Dim c33 = cfdv3_3.Comprobante.LoadFromFile(Path)
        Dim maestra = CLS_IoXMLBAL.CreategMaestraObject(row)
        Dim comprobante = io.CreategComprobanteObject3_3(Nothing, c33, Path)
        ' No payments are passed, and the tests expect an empty string back when the voucher is
        ' added to the batch.
        Return Batch.BuildDataBooksG(maestra, comprobante, Batch.GetImpuestosTrasladados33G(c33), Batch.GetImpuestosRetenidos33G(c33), New List(Of LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos.CLS_Pago),
                                     Nothing, Path, Nothing, Nothing)
    End Function

    <Fact>
    Public Sub Batch_IsWrittenWithTheBooksFolios_AndItsLinksFollowThem()
        UseStandIn()
        Dim u1 = Guid.NewGuid().ToString().ToUpper, u2 = Guid.NewGuid().ToString().ToUpper
        Dim batch = NewBatch()
        Assert.Equal("", Build(batch, WriteCfdi(u1), u1))
        Assert.Equal("", Build(batch, WriteCfdi(u2), u2))
        ' After two builds both counters read 2, and the UUID lookup still finds no rows because
        ' nothing has been written yet.
        Assert.Equal(2, batch.IdMaestra)
        Assert.Equal(2, batch.IdComprobante)
        Assert.Empty(batch.GetListaUUIDG(String.Format("'{0}','{1}'", u1, u2)).Rows)

        ' An empty string back means success; when a book fails, its name comes back in the
        ' message, as the next test shows.
        Assert.Equal("", batch.InsertBooksG())

        Dim bal As New CLS_gMaestraBAL
        Dim m1 = bal.GetEntityObjectsByUUID(u1), m2 = bal.GetEntityObjectsByUUID(u2)
        ' The second voucher's ID is the first's plus one, so the folios follow the build order.
        Assert.Equal(m1.ID + 1, m2.ID)
        Assert.Equal("Proveedores", m2.Origen)
        Assert.Equal(1160D, CDec(m2.Total))
        Dim h2 = New CLS_gComprobanteBAL().GetEntityObject(m2.ID)
        Assert.Equal(u2, h2.UUID)
        ' IVA transferred has Clave_Impuesto 002, and 160 is 16% of the voucher's 1000 subtotal,
        ' found by the gMaestra ID.
        Assert.Equal(160D, CDec(New CLS_gTrasladosBAL().GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='002'", m2.ID), Nothing).importe))
        Assert.Equal(2, batch.GetListaUUIDG(String.Format("'{0}','{1}'", u1, u2)).Rows.Count)

        ' The month's taxes of the vouchers grid: one column per tax, each voucher's amount by ID.
        Dim porVoucher = bal.GetFacturasAndImpuestosbyMesAño3_3(m2.Mes, m2.Año, "Proveedores")
        Assert.Equal(160D, CDec(porVoucher.Select(String.Format("ID={0}", m2.ID))(0)("IMPORTE")))
        Assert.True(bal.GetImpuestosbyMesAñoSum3_3(m2.Mes, m2.Año, "Proveedores").Columns.Contains("IVA Trasladado"))

        ' The month's summary by group and status (vouchers screen) counts both, in force, in the unclassified group.
        Dim resumen = bal.GetResumenMensual(m2.Año, 3, "Proveedores")
        Dim vigentes = resumen.Select(String.Format("Estatus='Vigente' AND Agrupacion='{0}' AND TipoComprobante='ingreso'", CLS_AgrupacionesInfo.SinClasificar))
        Assert.True(CInt(vigentes(0)("Comprobantes")) >= 2)
    End Sub

    <Fact>
    Public Sub Batch_WithAMissingBook_WritesNothing()
        UseStandIn()
        Dim u = Guid.NewGuid().ToString().ToUpper
        Dim batch = NewBatch()
        ' A book whose name has no table, holding a single NUM_DOC row of 0, is added after a
        ' valid voucher so that InsertBooksG fails.
        Dim missing As New DataTable
        missing.Columns.Add("NUM_DOC", GetType(Integer))
        missing.Rows.Add(0)
        Assert.Equal("", Build(batch, WriteCfdi(u), u))
        batch.BooksList.Add(New CLS_gMaestraDAL.ZalrevikBooks With {.BookName = "NoExisteEsteBook", .DataContent = missing})

        Assert.Contains("NoExisteEsteBook", batch.InsertBooksG())
        ' The valid voucher is missing afterwards too, so one failing book keeps the whole batch
        ' out.
        Assert.False(New CLS_gMaestraBAL().ExistComprobante(u))
    End Sub

    <Fact>
    Public Sub FilesFromAnOutsideTable_AreSortedIntoImportedAndFailed_AndTheCancelledOneIsMarked()
        UseStandIn()
        Dim u1 = Guid.NewGuid().ToString().ToUpper, u2 = Guid.NewGuid().ToString().ToUpper
        ' A file holding only <nada/> is not a CFDI and is expected in the error list.
        Dim bad = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(bad, "<nada/>")
        ' FacturakInfo carries the RFC BBB010101BBB; with GuardarBitacora False, the counts are
        ' still read from BitacoraInfo below.
        Dim bulk As New CLS_IoXMLBAL With {.FacturakInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "BBB010101BBB"},
                                         .GuardarBitacora = False, .BitacoraInfo = New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info}
        ' The dictionary value is each file's status: the file marked "1" comes back cancelled,
        ' and those marked "0" do not.
        Dim files As New Dictionary(Of IO.FileInfo, String) From {{New IO.FileInfo(WriteCfdi(u1)), "0"}, {New IO.FileInfo(WriteCfdi(u2)), "1"}, {New IO.FileInfo(bad), "0"}}
        bulk.ImportarXMLBULKAndStatus(Nothing, files, False, False)

        ' Both lists hold bare file names, not full paths.
        Assert.Equal({u1 & ".xml", u2 & ".xml"}, bulk.ListXMLImport.ToArray())
        Assert.Equal({IO.Path.GetFileName(bad)}, bulk.ListXMLError.ToArray())
        Assert.Equal(2, bulk.BitacoraInfo.NumImportados)
        Assert.Equal(1, bulk.BitacoraInfo.NumError)
        Dim bal As New CLS_gMaestraBAL
        Assert.False(bal.GetEntityObjectsByUUID(u1).Cancelado)
        Assert.True(bal.GetEntityObjectsByUUID(u2).Cancelado)
        Assert.Equal(u1, New CLS_gComprobanteBAL().GetEntityObject(bal.GetEntityObjectsByUUID(u1).ID).UUID)

        ' The same file again is already there: it counts as imported (its row is not asked for again), not as an error.
        bulk.ListXMLImport = New List(Of String) : bulk.ListXMLError = New List(Of String)
        ' WriteCfdi writes the u1 file again; it joins the import list while NumImportados stays
        ' at 2.
        bulk.ImportarXMLBULKAndStatus(Nothing, New Dictionary(Of IO.FileInfo, String) From {{New IO.FileInfo(WriteCfdi(u1)), "0"}}, False, False)
        Assert.Equal({u1 & ".xml"}, bulk.ListXMLImport.ToArray())
        Assert.Equal(2, bulk.BitacoraInfo.NumImportados)
    End Sub

End Class
