Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports Xunit

''' <summary>
''' Exercises eBook books end to end against the ZalrevikSys database that UseStandIn sets in
''' GLOBAL.CONFIG. Each test builds a fresh book through NewBook, which also returns its
''' CLS_BookStructure by reference, and then checks the table names, template fields, document
''' insertion and numbering derived from it. Every book gets a new random name, so tests never see
''' each other's rows. GLOBAL.CONFIG is shared, so each test calls UseStandIn first.
''' </summary>
Public Class BookTests

    <Fact>
    Public Sub BookStructure_IsCreated_AndReadBack()
        UseStandIn()
        Dim bookStructure As CLS_BookStructure = Nothing
        Dim book = NewBook(bookStructure)

        Assert.NotNull(book)
        ' The header table is dbENC plus the book's Id. The detail table, found by name through
        ' CLS_MAESTRA, is dbDET with the same Id, so an Id of 12 gives dbENC12 and dbDET12.
        Assert.Equal("dbENC" & book.Id, book.TableName)
        Assert.Equal("dbDET" & book.Id, New CLS_MAESTRA().GetDetailTableName(book.Name))
        ' The lower-cased name is expected to find the book too, so the existence check does not
        ' depend on case.
        Assert.True(New CLS_Book().ChkifBookExists(book.Name.ToLower()))

        Dim template As New CLS_Template(book.TemplateId)
        Assert.Equal(book.Id, template.BookId)
        ' Fields come back in the order NewBook added them. The section filter "E" keeps the
        ' header fields and drops the detail field Linea.
        Assert.Equal({"Clave", "Importe", "Linea"}, template.Fields.Select(Function(f) f.FieldName).ToArray())
        Assert.Equal({"Clave", "Importe"}, CLS_Template_Field_Collection.getTemplateFields(book.TemplateId, "E").Select(Function(f) f.FieldName).ToArray())

        ' The header table has the header fields: a document written by name comes back through the dataset.
        Dim first = Functions.InsertinBook(book.Name, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "A1", FieldType.cadena), New CLS_FieldValues("Importe", "150.5", FieldType.numero)}, Nothing, Nothing)
        ' The first document of a new book is numbered 1. Passing Nothing for both the transaction
        ' and the connection string runs the insert outside any transaction.
        Assert.Equal(1, first)
        Dim data As New CLS_BookDataset(book.Name, "NUM_DOC > 0")
        Assert.Equal(1, data.HeaderTable.Rows.Count)
        Assert.Equal("A1", data.HeaderTable.Rows(0)("Clave"))
        ' The numeric field, written from the string "150.5", reads back as 150.5 once converted
        ' to Decimal.
        Assert.Equal(150.5D, Convert.ToDecimal(data.HeaderTable.Rows(0)("Importe")))
    End Sub

    <Fact>
    Public Sub BookStructure_OnAnExistingBook_AddsOnlyTheMissingField()
        UseStandIn()
        Dim bookStructure As CLS_BookStructure = Nothing
        Dim book = NewBook(bookStructure)

        ' Execute runs again on the same structure with one more field. On an existing book it
        ' returns 0, not the 1 of the first creation.
        bookStructure.Template.Fields.Add(Field("Moneda", "TEXTO", 3))
        Assert.Equal(0, bookStructure.Execute())

        Dim fields = New CLS_Template(book.TemplateId).Fields
        ' Clave must still appear once, so re-running must not duplicate existing fields.
        Assert.Equal(1, fields.Where(Function(f) f.FieldName = "Clave").Count())
        Assert.Contains(fields, Function(f) f.FieldName = "Moneda")
        ' The filter "1 > 2" matches no row, so only the header table's schema is loaded, which is
        ' enough to see the new column.
        Assert.True(New CLS_BookDataset(book.Name, "1 > 2").HeaderTable.Columns.Contains("Moneda"))
    End Sub

    <Fact>
    Public Sub BookDataset_Update_NumbersNewDocumentsFromTheFolio()
        UseStandIn()
        Dim bookStructure As CLS_BookStructure = Nothing
        Dim book = NewBook(bookStructure)

        Dim data As New CLS_BookDataset(book.Name, "1 > 2")
        For Each clave In {"X", "Y"}
            Dim r = data.HeaderTable.NewRow()
            r("Clave") = clave
            data.HeaderTable.Rows.Add(r)
        Next
        ' Update returns the number of rows written. The rows carry no NUM_DOC, so their numbers
        ' come from the book's folio.
        Assert.Equal(2, data.Update())

        Dim again As New CLS_BookDataset(book.Name, "NUM_DOC > 0 ORDER BY NUM_DOC")
        ' The documents are numbered 1 and 2 in insertion order, and the folio's last assigned
        ' number ends at 2.
        Assert.Equal({1, 2}, again.HeaderTable.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToInt32(r("NUM_DOC"))).ToArray())
        Assert.Equal(2, New CLS_Book().GetLastAssignedDocumentNumber(book.Name))
    End Sub

    <Fact>
    Public Sub MissingBook_HasNoTables_AndItsDatasetFails()
        UseStandIn()
        ' An unknown book gives an empty table name and a Nothing book rather than an error.
        ' Building its dataset throws an Exception that names the book.
        Assert.Equal(String.Empty, New CLS_MAESTRA().GetHeaderTableName("NO_SUCH_BOOK"))
        Assert.Null(New CLS_Book().GetBook("NO_SUCH_BOOK"))
        Dim ex = Assert.Throws(Of Exception)(Function() New CLS_BookDataset("NO_SUCH_BOOK", ""))
        Assert.Contains("NO_SUCH_BOOK", ex.Message)
    End Sub

    <Fact>
    Public Sub InsertinBook_InATransactionRolledBack_LeavesNeitherTheDocumentNorTheFolio()
        ' cs is the ZalrevikSys connection string also stored in GLOBAL.CONFIG. Passing it
        ' together with tran runs the insert inside that transaction.
        Dim cs = UseStandIn()
        Dim bookStructure As CLS_BookStructure = Nothing
        Dim book = NewBook(bookStructure)

        Using tran As New LORVAVEX.PROCNASA.DataAccess.CLS_SqlCommandWithTransaction(cs)
            Dim numDoc = Functions.InsertinBook(book.Name, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "T1", FieldType.cadena)}, tran, cs)
            Assert.Equal(1, numDoc)
            ' Read through the same transaction, the uncommitted document is visible.
            Assert.Single(New CLS_BookDataset(book.Name, "NUM_DOC > 0", tran).HeaderTable.Rows)
            tran.RollBackTransaction()
        End Using

        ' After the rollback both the document and the folio increment are gone, so the last
        ' assigned number is back to 0.
        Assert.Empty(New CLS_BookDataset(book.Name, "NUM_DOC > 0").HeaderTable.Rows)
        Assert.Equal(0, New CLS_Book().GetLastAssignedDocumentNumber(book.Name))
    End Sub

End Class
