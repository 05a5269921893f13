Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The taxes of each product line of a voucher (book ImpuestoProducto, created when missing): one record a
    ''' transferred or withheld tax of a concept, keyed to the voucher's gComprobante record.
    ''' </summary>
    Partial Public Class CLS_ImpuestoProducto_BAL
        ''' <summary>
        ''' The same name is used for the book that VerifyBook creates and the book that SaveList
        ''' writes to, so changing it moves both together.
        ''' </summary>
        Public Const BookName As String = "ImpuestoProducto"
        Public Property ConnectionString As String

        ''' <summary>The taxes of every concept of the voucher's XML, numbered by concept line (Renglon 1, 2 …).</summary>
        Public Function GetImpuestos(ByVal IdComprobante As Integer, ByVal Comprobante As CLS_gComprobanteInfo) As List(Of CLS_ImpuestoProducto_Info)
            Dim list As New List(Of CLS_ImpuestoProducto_Info)
            ' With no voucher or no XML, the empty list comes back, and SaveList then returns 0
            ' without touching the book.
            If Comprobante Is Nothing OrElse String.IsNullOrEmpty(Comprobante.XML) Then Return list
            ' With a Nothing resolver, LoadXml fetches no outside DTDs or entities named in the
            ' voucher XML.
            Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
            doc.LoadXml(Comprobante.XML)
            Dim renglon As Integer = 0
            ' Elements are matched by LocalName, so any namespace prefix (cfdi:Concepto) is
            ' ignored. The counter numbers the concepts in document order, so every tax of the
            ' second concept gets Renglon 2.
            For Each concepto As Xml.XmlElement In doc.GetElementsByTagName("*").Cast(Of Xml.XmlElement).Where(Function(e) e.LocalName = "Concepto").ToList()
                renglon += 1
                ' Searching all descendants of the concept finds taxes nested under its
                ' Impuestos/Traslados or Retenciones nodes. Tipo keeps the element name, Traslado
                ' or Retencion.
                For Each imp As Xml.XmlElement In concepto.GetElementsByTagName("*").Cast(Of Xml.XmlElement).Where(Function(e) e.LocalName = "Traslado" OrElse e.LocalName = "Retencion")
                    ' GetAttribute gives "" for a missing attribute, and Val then yields 0; Val
                    ' reads with a '.' decimal point, so TasaOCuota="0.160000" becomes 0.16.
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
            ' An empty or missing list returns before VerifyBook, so nothing is checked or
            ' written.
            If List Is Nothing OrElse List.Count = 0 Then Return 0
            ' The book structure is checked on every non-empty save, before the first insert.
            VerifyBook()
            Dim t = CoreFoundation.Common.DataLayer.FieldType.String, n = CoreFoundation.Common.DataLayer.FieldType.Numeric
            For Each i As CLS_ImpuestoProducto_Info In List
                ' The Id returned by each insert is written back onto that item. If an insert
                ' throws, the loop stops, and the items after it keep their old Id.
                i.Id = CoreFoundation.Common.DataLayer.Functions.InsertinBook(BookName, New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("IdComprobante", i.IdComprobante, n), New CoreFoundation.Common.DataLayer.CLS_FieldValues("UUIDMaestra", i.UUIDMaestra, t),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Renglon", i.Renglon, n), New CoreFoundation.Common.DataLayer.CLS_FieldValues("ClaveProdServ", i.ClaveProdServ, t),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Tipo", i.Tipo, t), New CoreFoundation.Common.DataLayer.CLS_FieldValues("Impuesto", i.Impuesto, t),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("TipoFactor", i.TipoFactor, t), New CoreFoundation.Common.DataLayer.CLS_FieldValues("TasaOCuota", i.TasaOCuota, n),
                    New CoreFoundation.Common.DataLayer.CLS_FieldValues("Base", i.Base, n), New CoreFoundation.Common.DataLayer.CLS_FieldValues("Importe", i.Importe, n)}, Nothing, ConnectionString)
            Next
            ' This is the number of items handed in, counted after every insert in the loop has
            ' returned.
            Return List.Count
        End Function

        ''' <summary>
        ''' Builds a ten-field template, one field per column that SaveList writes, and runs the
        ''' Zalrevik book structure with it and this class's connection.
        ''' </summary>
        Private Sub VerifyBook()
            Dim template As New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Version = "1"}
            ' Y starts at 5 and grows by 20 before each field, so the fields sit at Y 25, 45, …,
            ' 205, and TabIndex follows the same values.
            Dim y As Integer = 5
            For Each spec As String In {"IdComprobante:NUMERO", "UUIDMaestra:TEXTO", "Renglon:NUMERO", "ClaveProdServ:TEXTO", "Tipo:TEXTO", "Impuesto:TEXTO",
                                        "TipoFactor:TEXTO", "TasaOCuota:NUMERO", "Base:NUMERO", "Importe:NUMERO"}
                ' Each spec is "name:type"; v(0) becomes the field name and description, and v(1)
                ' becomes the field type, either NUMERO or TEXTO.
                Dim v() As String = spec.Split(":"c)
                y += 20
                template.Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = v(0), .Description = v(0), .FieldType = v(1),
                    .Length = 100, .SectionType = "E", .Coord_X = 5, .Coord_Y = y, .TabIndex = y, .Width = 112, .DefaultValue = ""})
            Next
            Dim book As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = "Zalrevik"}
            ' Execute is given the module, the book, a display title and the template; the
            ' connection set here decides which database gets the book.
            Call New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure("Zalrevik", book, "Impuestos por producto", template) With {.ConnectionString = ConnectionString}.Execute()
        End Sub
    End Class

End Namespace
