Namespace BusinessLayer.Multiempresa

    ''' <summary>
    ''' The log of the multi-company imports (book gBitacoraMultiempresa: one record a run, one detail line a file).
    ''' </summary>
    Public Class CLS_BitacoraMultiempresa_BAL
        ''' <summary>
        ''' The name under which VerifyBook creates the book and Save inserts into it.
        ''' </summary>
        Public Const BookName As String = "gBitacoraMultiempresa"
        Private Const SubsetCode As String = "SubSet-BitacoraMultiempresa"
        ''' <summary>
        ''' Supplies the header field names Save uses; the detail fields there are named by literal
        ''' strings instead.
        ''' </summary>
        Private ReadOnly F As New EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.FieldName

        ''' <summary>Creates the book when it is missing; returns it.</summary>
        Private Function VerifyBook() As CoreFoundation.eBook.EntityObjects.CLS_BookInfo
            Dim template As New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Version = "1"}
            ' y starts at 5 and grows by 20 before each field is placed, so the first field sits
            ' at 25, the second at 45 and the fifteenth at 305; the same value is the tab index.
            Dim y As Integer = 5
            ' Each spec is name:type:section. The E fields are the run-level values Save writes as
            ' the header, and the D fields are the per-file values it writes as detail rows.
            For Each spec As String In {"FechaEjecucion:FECHA:E", "FechaTerminacion:FECHA:E", "FechaInicio:FECHA:E", "FechaFin:FECHA:E", "RFC:TEXTO:E",
                                        "NumBuscados:NUMERO:E", "NumError:NUMERO:E", "NumImportados:NUMERO:E", "UUID:TEXTO:D", "FechaCreacion:FECHA:D",
                                        "RealizadoPor:TEXTO:D", "Archivo:TEXTO:D", "RFCEmpresa:TEXTO:D", "Status:TEXTO:D", "Mensaje:TEXTO:D"}
                Dim v() As String = spec.Split(":"c)
                y += 20
                ' Mensaje is 2000 long and every other field 500; the name doubles as the
                ' description.
                template.Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = v(0), .Description = v(0), .FieldType = v(1),
                    .Length = If(v(0) = "Mensaje", 2000, 500), .SectionType = v(2), .Coord_X = 5, .Coord_Y = y, .TabIndex = y, .Width = 200, .DefaultValue = ""})
            Next
            Dim book As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = "Zalrevik"}
            Dim s As New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure("Zalrevik", book, "Bitácora de importación multiempresa", template)
            s.Execute()
            ' Reads the book back by name so callers get what is stored, not the template just
            ' built.
            Return New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook(BookName)
        End Function

        ''' <summary>Writes the run and its detail lines; returns the run's number.</summary>
        Public Function Save(ByVal Info As EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info) As Integer
            ' Runs before every insert so the book exists; the book it returns is not needed here.
            VerifyBook()
            ' Dates are written as String fields in the sortable "s" form (yyyy-MM-ddTHH:mm:ss);
            ' the three counts are written as Numeric.
            Dim d = CoreFoundation.Common.DataLayer.FieldType.String, n = CoreFoundation.Common.DataLayer.FieldType.Numeric
            Dim values As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.FechaEjecucion, Info.FechaEjecucion.ToString("s"), d),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.FechaTerminacion, Info.FechaTerminacion.ToString("s"), d),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.FechaInicio, Info.FechaInicio.ToString("s"), d),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.FechaFin, Info.FechaFin.ToString("s"), d),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.RFC, Info.RFC, d),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.NumBuscados, Info.NumBuscados, n),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.NumError, Info.NumError, n),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues(F.NumImportados, Info.NumImportados, n)}
            ' A Nothing details list counts as empty, so a run with no files still gets its
            ' header; each detail becomes one row of seven values.
            Dim detail = If(Info.details, New List(Of EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.detailsInfo)).Select(
                Function(x) New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("UUID", x.UUID, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("FechaCreacion", x.FechaCreacion.ToString("s"), d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("RealizadoPor", x.RealizadoPor, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Archivo", x.Archivo, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("RFCEmpresa", x.RFCEmpresa, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Status", x.Status, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Mensaje", x.Mensaje, d)}).ToList()
            ' Passing Nothing as the connection leaves the choice to InsertinBook; the new number
            ' is stored on Info as well as returned.
            Info.Id = CoreFoundation.Common.DataLayer.Functions.InsertinBook(BookName, values, detail, Nothing)
            Return Info.Id
        End Function

        ''' <summary>The subset that lists the log (created with the book when missing).</summary>
        Public Function GetOrCreateSubsetGenericBitacoraMultiempresa() As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
            ' VerifyBook runs first, so asking for the subset also creates the book when needed.
            Return GetOrCreateBookSubset(SubsetCode, "Bitácora Multiempresa", VerifyBook())
        End Function
    End Class

End Namespace
