' What the CFDI import (004 CLS_ImportarCFDIv2 and 006's import screens) calls on Core.
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The taxes of each product line of a voucher (book ImpuestoProducto, created when missing): one record a
    ''' transferred or withheld tax of a concept, keyed to the voucher's gComprobante record.
    ''' </summary>
    Partial Public Class CLS_ImpuestoProducto_BAL
        Public Const BookName As String = "ImpuestoProducto"
        Public Property ConnectionString As String

        ''' <summary>The taxes of every concept of the voucher's XML, numbered by concept line (Renglon 1, 2 …).</summary>
        Public Function GetImpuestos(ByVal IdComprobante As Integer, ByVal Comprobante As CLS_gComprobanteInfo) As List(Of CLS_ImpuestoProducto_Info)
            Dim list As New List(Of CLS_ImpuestoProducto_Info)
            If Comprobante Is Nothing OrElse String.IsNullOrEmpty(Comprobante.XML) Then Return list
            Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
            doc.LoadXml(Comprobante.XML)
            Dim renglon As Integer = 0
            For Each concepto As Xml.XmlElement In doc.GetElementsByTagName("*").Cast(Of Xml.XmlElement).Where(Function(e) e.LocalName = "Concepto").ToList()
                renglon += 1
                For Each imp As Xml.XmlElement In concepto.GetElementsByTagName("*").Cast(Of Xml.XmlElement).Where(Function(e) e.LocalName = "Traslado" OrElse e.LocalName = "Retencion")
                    list.Add(New CLS_ImpuestoProducto_Info With {.IdComprobante = IdComprobante, .UUIDMaestra = Comprobante.UUID, .Renglon = renglon,
                        .ClaveProdServ = concepto.GetAttribute("ClaveProdServ"), .Tipo = imp.LocalName, .Impuesto = imp.GetAttribute("Impuesto"),
                        .TipoFactor = imp.GetAttribute("TipoFactor"), .TasaOCuota = Val(imp.GetAttribute("TasaOCuota")), .Base = Val(imp.GetAttribute("Base")),
                        .Importe = Val(imp.GetAttribute("Importe"))})
                Next
            Next
            Return list
        End Function

        ''' <summary>Writes the taxes, one record each; returns how many.</summary>
        Public Function SaveList(ByVal List As List(Of CLS_ImpuestoProducto_Info)) As Integer
            If List Is Nothing OrElse List.Count = 0 Then Return 0
            VerifyBook()
            Dim t = CoreFoundation.Common.DataLayer.FieldType.String, n = CoreFoundation.Common.DataLayer.FieldType.Numeric
            For Each i As CLS_ImpuestoProducto_Info In List
                i.Id = CoreFoundation.Common.DataLayer.Functions.InsertinBook(BookName, New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("IdComprobante", i.IdComprobante, n), New CoreFoundation.Common.DataLayer.CLS_FieldValues("UUIDMaestra", i.UUIDMaestra, t),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Renglon", i.Renglon, n), New CoreFoundation.Common.DataLayer.CLS_FieldValues("ClaveProdServ", i.ClaveProdServ, t),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Tipo", i.Tipo, t), New CoreFoundation.Common.DataLayer.CLS_FieldValues("Impuesto", i.Impuesto, t),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("TipoFactor", i.TipoFactor, t), New CoreFoundation.Common.DataLayer.CLS_FieldValues("TasaOCuota", i.TasaOCuota, n),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Base", i.Base, n), New CoreFoundation.Common.DataLayer.CLS_FieldValues("Importe", i.Importe, n)}, Nothing, ConnectionString)
            Next
            Return List.Count
        End Function

        Private Sub VerifyBook()
            Dim template As New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Version = "1"}
            Dim y As Integer = 5
            For Each spec As String In {"IdComprobante:NUMERO", "UUIDMaestra:TEXTO", "Renglon:NUMERO", "ClaveProdServ:TEXTO", "Tipo:TEXTO", "Impuesto:TEXTO",
                                        "TipoFactor:TEXTO", "TasaOCuota:NUMERO", "Base:NUMERO", "Importe:NUMERO"}
                Dim v() As String = spec.Split(":"c)
                y += 20
                template.Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = v(0), .Description = v(0), .FieldType = v(1),
                    .Length = 100, .SectionType = "E", .Coord_X = 5, .Coord_Y = y, .TabIndex = y, .Width = 112, .DefaultValue = ""})
            Next
            Dim book As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = "Zalrevik"}
            Call New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure("Zalrevik", book, "Impuestos por producto", template) With {.ConnectionString = ConnectionString}.Execute()
        End Sub
    End Class

    Partial Public Class CLS_IoXMLBAL
        ''' <summary>The text of the file, read as UTF-8.</summary>
        Public Function ReadTextFile(ByVal FileName As String) As String
            Return ReadTextFile(FileName, Nothing)
        End Function
    End Class

    Partial Public Class CLS_AgrupacionesBAL
        ''' <summary>The unclassified group of every origin and voucher type (where the import files a voucher).</summary>
        Public Function GetAgreupacionesDefault() As List(Of CLS_AgrupacionesInfo)
            Return Dal().GetList("Nombre = @n", {"@n"}, {CLS_AgrupacionesInfo.SinClasificar})
        End Function
    End Class

    Partial Public Class CLS_gMaestraBAL
        ''' <summary>#UUIDExistentes: the UUIDs an overwriting import replaces (local to the transaction's connection).</summary>
        Public Sub CreateTableUUIDS_TMP(ByVal Transaction As SqlTransaction)
            Run("CREATE TABLE #UUIDExistentes (UUID nvarchar(50))", Transaction)
        End Sub

        ''' <summary>
        ''' Deletes the vouchers whose UUID is in #UUIDExistentes with their rows in the books the import writes: the
        ''' gComprobante header and lines, the taxes, the payments and their documents (keyed to the gMaestra record),
        ''' the product taxes (keyed to the UUID), and last the gMaestra record. A book not created yet is skipped.
        ''' </summary>
        Public Sub ExecDeleteUUIDs(ByVal Transaction As SqlTransaction)
            Dim m As New CoreFoundation.eBook.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim maestra = Dal().HeaderTableName(), comprobante = m.GetHeaderTableName(DataLayer.CLS_gComprobanteDAL.BookName), pagos = m.GetHeaderTableName("ComplementosPagosPago")
            Dim uuids = "(SELECT UUID FROM #UUIDExistentes)", ids = String.Format("(SELECT NUM_DOC FROM {0} WHERE uuid IN (SELECT UUID FROM #UUIDExistentes))", maestra)
            Dim deletes = {
                {m.GetDetailTableName(DataLayer.CLS_gComprobanteDAL.BookName), String.Format("NUM_DOC IN (SELECT NUM_DOC FROM {0} WHERE UUID IN {1})", comprobante, uuids)},
                {comprobante, "UUID IN " & uuids},
                {m.GetHeaderTableName(DataLayer.CLS_gImpuestosDAL.TrasladosBook), "OperacionId IN " & ids},
                {m.GetHeaderTableName(DataLayer.CLS_gImpuestosDAL.RetencionesBook), "OperacionId IN " & ids},
                {m.GetHeaderTableName("ComplementosPagosDoctoRelacionado"), String.Format("OperacionId IN (SELECT NUM_DOC FROM {0} WHERE OperacionId IN {1})", pagos, ids)},
                {pagos, "OperacionId IN " & ids},
                {m.GetHeaderTableName(CLS_ImpuestoProducto_BAL.BookName), "UUIDMaestra IN " & uuids},
                {maestra, "uuid IN " & uuids}}
            For i As Integer = 0 To deletes.GetLength(0) - 1
                If Not String.IsNullOrEmpty(deletes(i, 0)) Then Run(String.Format("DELETE FROM {0} WHERE {1}", deletes(i, 0), deletes(i, 1)), Transaction)
            Next
        End Sub

        Public Sub DROPTableUUIDS_TMP(ByVal Transaction As SqlTransaction)
            Run("DROP TABLE #UUIDExistentes", Transaction)
        End Sub

        Private Shared Sub Run(ByVal Sql As String, ByVal Transaction As SqlTransaction)
            Using cmd As New SqlCommand(Sql, Transaction.Connection, Transaction)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace

Namespace EntityObjects

    ''' <summary>One tax of one concept line of a voucher (book ImpuestoProducto).</summary>
    Public Class CLS_ImpuestoProducto_Info
        Public Property Id As Integer
        Public Property IdComprobante As Integer
        Public Property UUIDMaestra As String = ""
        Public Property Renglon As Integer
        Public Property ClaveProdServ As String = ""
        ''' <summary>Traslado or Retencion.</summary>
        Public Property Tipo As String = ""
        Public Property Impuesto As String = ""
        Public Property TipoFactor As String = ""
        Public Property TasaOCuota As Double
        Public Property Base As Double
        Public Property Importe As Double
    End Class

End Namespace

Namespace DataLayer

    Partial Public Class CLS_gMaestraDAL
        Private Shared Function Scalar(ByVal Sql As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction, ParamArray NamesAndValues As Object()) As Object
            Using cmd As New SqlCommand(Sql, Connection, Transaction)
                For i As Integer = 0 To NamesAndValues.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(NamesAndValues(i)), NamesAndValues(i + 1))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>The book's next document number (its folio), without taking it.</summary>
        Public Function GetFolioOnly(ByVal BookName As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction) As Integer
            Dim o = Scalar("SELECT FOL_ACT FROM dbCONF_BLOQ WHERE DES_BLOQ = @name AND ESTATUS = 'A'", Connection, Transaction, "@name", UCase(BookName))
            If o Is Nothing OrElse IsDBNull(o) Then Throw New Exception(String.Format("No existe el book {0}", BookName))
            Return Math.Max(1, CInt(o))
        End Function

        ''' <summary>Takes Count document numbers of the book (advances its folio); returns the first of them.</summary>
        Public Function GetFolio(ByVal BookName As String, ByVal Count As Integer, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction) As Integer
            Dim first As Integer = GetFolioOnly(BookName, Connection, Transaction)
            Scalar("UPDATE dbCONF_BLOQ SET FOL_ACT = @next WHERE DES_BLOQ = @name AND ESTATUS = 'A'", Connection, Transaction, "@next", first + Count, "@name", UCase(BookName))
            Return first
        End Function

        ''' <summary>One more than the highest NUM_DOC of the table (1 when it is empty).</summary>
        Public Function GetNextId(ByVal TableName As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction) As Integer
            Dim o = Scalar(String.Format("SELECT MAX(NUM_DOC) FROM {0}", TableName), Connection, Transaction)
            Return If(o Is Nothing OrElse IsDBNull(o), 0, CInt(o)) + 1
        End Function
    End Class

End Namespace

Namespace BusinessLayer

    ''' <summary>The document types the SAP XML list service is asked for (book gTipoDocumentos).</summary>
    Public Class CLS_gTipoDocumentoBAL
        ''' <summary>The book the SAP import screens read (TypeDocument, Description; "ALL" stands for every type).</summary>
        Public Const BookName As String = "gTipoDocumentos"
    End Class

End Namespace

Namespace BusinessLayer.Multiempresa

    ''' <summary>
    ''' The log of the multi-company imports (book gBitacoraMultiempresa: one record a run, one detail line a file).
    ''' </summary>
    Public Class CLS_BitacoraMultiempresa_BAL
        Public Const BookName As String = "gBitacoraMultiempresa"
        Private Const SubsetCode As String = "SubSet-BitacoraMultiempresa"
        Private ReadOnly F As New EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.FieldName

        ''' <summary>Creates the book when it is missing; returns it.</summary>
        Private Function VerifyBook() As CoreFoundation.eBook.EntityObjects.CLS_BookInfo
            Dim template As New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Version = "1"}
            Dim y As Integer = 5
            For Each spec As String In {"FechaEjecucion:FECHA:E", "FechaTerminacion:FECHA:E", "FechaInicio:FECHA:E", "FechaFin:FECHA:E", "RFC:TEXTO:E",
                                        "NumBuscados:NUMERO:E", "NumError:NUMERO:E", "NumImportados:NUMERO:E", "UUID:TEXTO:D", "FechaCreacion:FECHA:D",
                                        "RealizadoPor:TEXTO:D", "Archivo:TEXTO:D", "RFCEmpresa:TEXTO:D", "Status:TEXTO:D", "Mensaje:TEXTO:D"}
                Dim v() As String = spec.Split(":"c)
                y += 20
                template.Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = v(0), .Description = v(0), .FieldType = v(1),
                    .Length = If(v(0) = "Mensaje", 2000, 500), .SectionType = v(2), .Coord_X = 5, .Coord_Y = y, .TabIndex = y, .Width = 200, .DefaultValue = ""})
            Next
            Dim book As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = "Zalrevik"}
            Dim s As New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure("Zalrevik", book, "Bitácora de importación multiempresa", template)
            s.Execute()
            Return New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook(BookName)
        End Function

        ''' <summary>Writes the run and its detail lines; returns the run's number.</summary>
        Public Function Save(ByVal Info As EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info) As Integer
            VerifyBook()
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
            Dim detail = If(Info.details, New List(Of EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.detailsInfo)).Select(
                Function(x) New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("UUID", x.UUID, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("FechaCreacion", x.FechaCreacion.ToString("s"), d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("RealizadoPor", x.RealizadoPor, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Archivo", x.Archivo, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("RFCEmpresa", x.RFCEmpresa, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Status", x.Status, d),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Mensaje", x.Mensaje, d)}).ToList()
            Info.Id = CoreFoundation.Common.DataLayer.Functions.InsertinBook(BookName, values, detail, Nothing)
            Return Info.Id
        End Function

        ''' <summary>The subset that lists the log (created with the book when missing).</summary>
        Public Function GetOrCreateSubsetGenericBitacoraMultiempresa() As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
            Return GetOrCreateBookSubset(SubsetCode, "Bitácora Multiempresa", VerifyBook())
        End Function
    End Class

End Namespace
