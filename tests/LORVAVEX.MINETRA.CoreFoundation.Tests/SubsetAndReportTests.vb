Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports Xunit

''' <summary>
''' Tests subsets and reports over a book that BookWithAmounts fills with three documents, A 50, B
''' 150 and C 300, so that filters on Importe give known rows. A subset is saved with
''' CLS_SubSet.Save, and the id it returns reads back its processes and its filtered data. A report
''' is saved and run by id with a Hashtable of named parameters, and a subset whose source is a
''' report filters the report's result. The last test uses the default books eClient and
''' eProductTrabajador, with keys made unique by a GUID.
''' </summary>
Public Class SubsetAndReportTests

    ''' <summary>
    ''' Needs UseStandIn to have run first. Each insert passes Nothing for the transaction and the
    ''' connection string.
    ''' </summary>
    Private Shared Function BookWithAmounts() As CLS_BookInfo
        Dim bookStructure As CLS_BookStructure = Nothing
        Dim book = NewBook(bookStructure)
        For Each pair In {Tuple.Create("A", "50"), Tuple.Create("B", "150"), Tuple.Create("C", "300")}
            Functions.InsertinBook(book.Name, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", pair.Item1, FieldType.cadena), New CLS_FieldValues("Importe", pair.Item2, FieldType.numero)}, Nothing, Nothing)
        Next
        Return book
    End Function

    <Fact>
    Public Sub Subset_ShowsOnlyTheRowsOfItsFilter_AndIsFoundByCode()
        UseStandIn()
        Dim book = BookWithAmounts()
        Dim subsets As New CLS_SubSet
        Dim code = "SUB_" & book.Name
        Dim info As New CLS_SubsetInfo With {.Code = code, .Title = "Importes altos", .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book,
                                             .SourceId = book.TemplateId, .Filter = "Importe > 100", .AllowEdit = True,
                                             .Processes = New List(Of CLS_SubsetProcessInfo) From {New CLS_SubsetProcessInfo With {.Name = "Contabilizar"}}}
        ' Save returns the new id. It is stored back in info so it can be compared with what
        ' GetSubSetConfiguration reads by code.
        info.Id = subsets.Save(info)

        Dim stored = subsets.GetSubSetConfiguration(code)
        Assert.Equal(info.Id, stored.Id)
        Assert.True(stored.AllowEdit)
        Assert.Equal({"Contabilizar"}, subsets.GetSubsetProcessList(stored.Id).Select(Function(p) p.Name).ToArray())
        ' The filter Importe > 100 drops A (50) and keeps B (150) and C (300), in that order.
        Assert.Equal({"B", "C"}, subsets.GetSubsetData(stored.Id).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Clave"))).ToArray())
        ' An unknown code gives Nothing, not an error.
        Assert.Null(subsets.GetSubSetConfiguration("NO_SUCH_SUBSET"))
    End Sub

    <Fact>
    Public Sub Report_RunsItsQueryWithTheParameters_AndKeepsItsIdWhenSavedAgain()
        UseStandIn()
        Dim book = BookWithAmounts()
        Dim reports As New CLS_ReportBAL
        Dim report As New CLS_ReportInfo With {.Name = "RPT_" & book.Name, .Description = "Importes desde un mínimo", .ReportType = CLS_ReportInfo.eReportType.ReportAlias,
                                               .SQLStatement = String.Format("SELECT Clave, Importe FROM {0} WHERE Importe >= @minimo ORDER BY Clave", book.TableName)}
        Dim id = reports.Save(report)
        Assert.True(id > 0)

        ' The key minimo fills @minimo. With 150, Importe >= 150 keeps B and C.
        Dim rows = reports.ExecuteReport(id, New Hashtable From {{"minimo", 150}})
        Assert.Equal({"B", "C"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Clave"))).ToArray())

        ' Saved again under the same name (a new object, as the callers do), the report keeps its id.
        Assert.Equal(id, reports.Save(New CLS_ReportInfo With {.Name = report.Name, .SQLStatement = report.SQLStatement & " DESC"}))
        ' GetId finds the same id by name, and GetReport returns the later SQL, which ends in
        ' DESC.
        Assert.Equal(id, reports.GetId(report.Name))
        Assert.EndsWith("DESC", reports.GetReport(report.Name).SQLStatement)

        ' A report subset filters the report's rows.
        Dim subsets As New CLS_SubSet
        Dim sid = subsets.Save(New CLS_SubsetInfo With {.Code = "SUBR_" & book.Name, .SourceType = CLS_SubsetInfo.eSubSetSourceType.Report, .SourceId = id, .Filter = "Clave <> 'C'"})
        ' With minimo 100 the report returns B and C. The subset filter Clave <> 'C' then leaves
        ' only B.
        Assert.Equal({"B"}, subsets.GetSubsetData(sid, New Hashtable From {{"minimo", 100}}).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Clave"))).ToArray())
    End Sub

    <Fact>
    Public Sub DefaultBooks_FindClientsAndProductsByTheirKeys()
        UseStandIn()
        ' "T" plus 11 upper-cased hex characters makes a 12-character key, new for each run.
        Dim rfc = "T" & Guid.NewGuid().ToString("N").Substring(0, 11).ToUpper()
        ' These CLS_FieldValues are built without a FieldType argument.
        Functions.InsertinBook("eClient", New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", rfc), New CLS_FieldValues("RazonSocial", "Cliente de prueba")}, Nothing, Nothing)
        Dim found = New Client().FindBy(New CLS_ClientInfo With {.RFC = rfc})
        Assert.Equal(1, found.Count)
        Assert.Equal("Cliente de prueba", found(0).RazonSocial)
        ' FindBy matches the RFC exactly: with an X appended, nothing is found.
        Assert.Empty(New Client().FindBy(New CLS_ClientInfo With {.RFC = rfc & "X"}))

        Dim code = "P-" & rfc
        Functions.InsertinBook("eProductTrabajador", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", code), New CLS_FieldValues("CodigoProducto", "D")}, Nothing, Nothing)
        Dim concepts As New CLS_ProductTrabajadorBAL
        ' The BarCode searched for is compared with the stored CodigoProducto: "D" matches and "P"
        ' does not.
        Assert.Single(concepts.FindBy(New CLS_ProductInfo With {.Code = code, .BarCode = "D"}))
        Assert.Empty(concepts.FindBy(New CLS_ProductInfo With {.Code = code, .BarCode = "P"}))
        ' FindByCodes matches the lower-cased code and returns the code as stored. "OTHER" matches
        ' no product, so it adds nothing.
        Assert.Equal({code}, concepts.FindByCodes(New List(Of String) From {code.ToLower(), "OTHER"}).Select(Function(p) p.Code).ToArray())
    End Sub

End Class
