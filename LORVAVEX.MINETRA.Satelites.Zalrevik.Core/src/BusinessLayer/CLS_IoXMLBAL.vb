Imports System.Text
Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>Reading voucher files: their text, the addenda they carry, and the gMaestra record built from a validated row.</summary>
    Public Class CLS_IoXMLBAL

        ''' <summary>The text of the file ("" when the name is empty or the file is missing); UTF-8 unless another encoding is given.</summary>
        Public Function ReadTextFile(ByVal FileName As String, ByVal FileEncoding As Encoding) As String
            ' An empty name or a missing file gives "" instead of an exception, so callers can
            ' treat "" as no content.
            If String.IsNullOrEmpty(FileName) OrElse Not IO.File.Exists(FileName) Then Return ""
            ' With no encoding given, UTF-8 is used. StreamReader still honours a byte-order mark
            ' at the start of the file, and that mark wins over the encoding passed.
            Using reader As New IO.StreamReader(FileName, If(FileEncoding, Encoding.UTF8))
                ' The Using block closes the file even though the value is returned from inside
                ' it.
                Return reader.ReadToEnd()
            End Using
        End Function

        ''' <summary>Takes the Addenda element out of the voucher's XML; True when there was one.</summary>
        Public Function RemoveAddendaNode(ByVal Comprobante As CLS_ComprobanteInfo) As Boolean
            ' An empty or missing XML counts as having no addenda, so the text is left as it is
            ' and False comes back.
            If String.IsNullOrEmpty(Comprobante.CFDXML) Then Return False
            ' Whitespace is kept so the rewritten text keeps its original layout apart from the
            ' removed elements. With no resolver, external DTDs or entities named in the text are
            ' not fetched.
            Dim doc As New XmlDocument With {.PreserveWhitespace = True, .XmlResolver = Nothing}
            doc.LoadXml(Comprobante.CFDXML)
            ' Only direct children of the root are looked at, whatever their namespace prefix.
            ' They are copied into a list first because removing nodes while enumerating
            ' ChildNodes would disturb the enumeration.
            Dim nodes = doc.DocumentElement.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName = "Addenda").ToList()
            If nodes.Count = 0 Then Return False
            ' Every Addenda child is removed, so a voucher with two of them loses both.
            For Each n As XmlElement In nodes
                doc.DocumentElement.RemoveChild(n)
            Next
            ' The voucher's XML is rewritten only on this path; when nothing was found the stored
            ' text keeps its exact original form.
            Comprobante.CFDXML = doc.OuterXml
            Return True
        End Function

        ''' <summary>An attribute of the element whatever the case of its name (3.2 writes rfc, 3.3 Rfc); "" when absent.</summary>
        Friend Shared Function Attr(ByVal Element As XmlElement, ByVal Name As String) As String
            ' A missing element gives "", so callers can chain Attr(Child(...), ...) without first
            ' checking that the child exists.
            If Element Is Nothing Then Return ""
            ' Matching ignores case and namespace prefix and takes the first match. For example,
            ' Attr(c, "subTotal") reads SubTotal in a 3.3 voucher and subTotal in a 3.2 one.
            Dim a = Element.Attributes.OfType(Of XmlAttribute).FirstOrDefault(Function(x) String.Equals(x.LocalName, Name, StringComparison.OrdinalIgnoreCase))
            Return If(a Is Nothing, "", a.Value)
        End Function

        ''' <summary>
        ''' Returns the first descendant element, at any depth and in document order, whose local
        ''' name matches exactly and with case. It returns Nothing when the element is Nothing or
        ''' nothing matches.
        ''' </summary>
        Friend Shared Function Child(ByVal Element As XmlElement, ByVal LocalName As String) As XmlElement
            If Element Is Nothing Then Return Nothing
            ' The search covers all descendants rather than direct children only. So Child(c,
            ' "TimbreFiscalDigital") finds the stamp inside Complemento, and Child(emisor,
            ' "Domicilio") returns the first Domicilio anywhere under Emisor.
            Return Element.GetElementsByTagName("*").OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = LocalName)
        End Function

        ''' <summary>
        ''' Parses a number with the invariant culture and gives 0 for empty or unparsable text.
        ''' </summary>
        Friend Shared Function Amount(ByVal Text As String) As Double
            Dim d As Double
            ' NumberStyles.Any accepts signs, thousands separators and exponents. For example,
            ' "1,234.50" gives 1234.5 and "1.5E2" gives 150, while "" or "abc" gives 0.
            Return If(Double.TryParse(Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d), d, 0)
        End Function

        ''' <summary>
        ''' The gComprobante header of a validated voucher row (its XML, of the CFD/CFDI version given: 2.2, 3.2, 3.3),
        ''' for the gMaestra record IdgMaestra: issuer and receiver (with the 3.2 / 2.2 addresses), amounts, seals and
        ''' the stamp, and its concept lines as the detail. Nothing for no row.
        ''' </summary>
        Public Shared Function CreategComprobanteObject(ByVal Row As DataRow, ByVal IdgMaestra As Integer, ByVal Version As String, Optional ByVal ConnectionString As String = Nothing) As CLS_gComprobanteInfo
            ' No row means no header. Otherwise the row must have an XML column holding the
            ' voucher text.
            If Row Is Nothing Then Return Nothing
            ' With no resolver, references to external DTDs or entities in the voucher are not
            ' resolved while loading.
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.LoadXml(Row("XML").ToString)
            Dim c As XmlElement = doc.DocumentElement
            ' Each of these is Nothing when the voucher lacks the element, and Attr then yields ""
            ' for every field read from it.
            Dim emisor = Child(c, "Emisor"), receptor = Child(c, "Receptor"), timbre = Child(c, "TimbreFiscalDigital")
            ' DomicilioFiscal is preferred for the issuer, with Domicilio used when it is absent.
            ' A 3.3 voucher has neither, so all its issuer address fields come out "".
            Dim domEmisor = If(Child(emisor, "DomicilioFiscal"), Child(emisor, "Domicilio"))
            Dim domReceptor = Child(receptor, "Domicilio")
            ' UUID comes from the stamp when there is one, else from the row's uuid column, and is
            ' upper-cased either way. Iva is the only amount taken from the row; it is 0 when the
            ' column is absent or not numeric. The receiver's country falls back to
            ' ResidenciaFiscal when the address has no pais. Detail lines are only Concepto
            ' elements whose grandparent is the root, i.e. Comprobante/Conceptos/Concepto, so any
            ' Concepto nested deeper, such as inside a complement, is left out.
            Dim info As New CLS_gComprobanteInfo With {
                .IdgMaestra = IdgMaestra, .UUID = If(timbre IsNot Nothing, Attr(timbre, "UUID"), Row("uuid").ToString).ToUpper,
                .Serie = Attr(c, "serie"), .Folio = Attr(c, "folio"),
                .Subtotal = Amount(Attr(c, "subTotal")), .Descuento = Amount(Attr(c, "descuento")), .Total = Amount(Attr(c, "total")),
                .Iva = If(Row.Table.Columns.Contains("Iva") AndAlso IsNumeric(Row("Iva")), CDbl(Row("Iva")), 0),
                .FormaDePago = If(Version = "3.3", Attr(c, "FormaPago"), Attr(c, "formaDePago")), .CondicionesDePago = Attr(c, "condicionesDePago"),
                .SelloCFD = Attr(c, "sello"), .SelloSAT = Attr(timbre, "SelloSAT"), .NoCertificadoSAT = Attr(timbre, "NoCertificadoSAT"),
                .EmisorRFC = Attr(emisor, "rfc"), .EmisorRazonSocial = Attr(emisor, "nombre"),
                .EmisorCalle = Attr(domEmisor, "calle"), .EmisorNoExterior = Attr(domEmisor, "noExterior"), .EmisorColonia = Attr(domEmisor, "colonia"),
                .EmisorMunicipio = Attr(domEmisor, "municipio"), .EmisorEstado = Attr(domEmisor, "estado"), .EmisorPais = Attr(domEmisor, "pais"),
                .EmisorCodigoPostal = Attr(domEmisor, "codigoPostal"),
                .ReceptorRFC = Attr(receptor, "rfc"), .ReceptorRazonSocial = Attr(receptor, "nombre"),
                .ReceptorCalle = Attr(domReceptor, "calle"), .ReceptorNoExterior = Attr(domReceptor, "noExterior"), .ReceptorColonia = Attr(domReceptor, "colonia"),
                .ReceptorMunicipio = Attr(domReceptor, "municipio"), .ReceptorEstado = Attr(domReceptor, "estado"),
                .ReceptorPais = If(Attr(domReceptor, "pais") <> "", Attr(domReceptor, "pais"), Attr(receptor, "ResidenciaFiscal")),
                .ReceptorCodigoPostal = Attr(domReceptor, "codigoPostal"),
                .XML = Row("XML").ToString, .Informacion = "No se ha validado este documento.",
                .Detalle = c.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Concepto" AndAlso e.ParentNode.ParentNode Is c).Select(Function(e) New CLS_gComprobanteDetalleInfo With {
                    .ClaveProdServ = Attr(e, "ClaveProdServ"), .NoIdentificacion = Attr(e, "NoIdentificacion"), .Cantidad = Amount(Attr(e, "Cantidad")), .ClaveUnidad = Attr(e, "ClaveUnidad"),
                    .Unidad = Attr(e, "Unidad"), .Descripcion = Attr(e, "Descripcion"), .ValorUnitario = Amount(Attr(e, "ValorUnitario")), .Importe = Amount(Attr(e, "Importe")),
                    .Descuento = Amount(Attr(e, "Descuento"))}).ToList()}
            ' Both issue dates stay at their defaults when fecha is missing or unparsable. The
            ' invariant culture reads the ISO form vouchers carry, e.g. 2017-07-15T10:30:00.
            Dim fecha As Date
            If Date.TryParse(Attr(c, "fecha"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fecha) Then
                ' The issue date fills both InvoiceDate and FechaFacturacion.
                info.InvoiceDate = fecha
                info.FechaFacturacion = fecha
            End If
            ' The variable fecha is reused here. FechaTimbrado is assigned only when the stamp's
            ' date parses, so a voucher without a stamp keeps the default.
            If Date.TryParse(Attr(timbre, "FechaTimbrado"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fecha) Then info.FechaTimbrado = fecha
            ' Origen is set only when the row has that column, and CreategMaestraOrigen normalises
            ' it; a DBNull value becomes "".
            If Row.Table.Columns.Contains("Origen") Then info.Origen = CreategMaestraOrigen(Row("Origen").ToString)
            Return info
        End Function

        ''' <summary>The origin name gMaestra keeps for the origin a row gives.</summary>
        Private Shared Function CreategMaestraOrigen(ByVal Origen As String) As String
            ' Matching trims and lower-cases first, so " Cliente " and "CLIENTES" both give
            ' Clientes. Unrecognised values come back trimmed but with their original case, e.g.
            ' "Otros " gives "Otros".
            Select Case Origen.Trim.ToLower
                Case "cliente", "clientes" : Return "Clientes"
                Case "proveedor", "proveedores" : Return "Proveedores"
                Case "pago", "pagos" : Return "Pagos"
                ' Both the accented and the unaccented spellings map to the accented name that
                ' gMaestra keeps.
                Case "recibos de nomina", "recibonomina", "recibos de nómina" : Return "Recibos de Nómina"
                Case Else : Return Origen.Trim
            End Select
        End Function

        ''' <summary>The tax key of a tax name of a 3.2 / 2.2 voucher (a 3.3 voucher gives the key itself).</summary>
        Friend Shared Function ClaveImpuesto(ByVal Impuesto As String) As String
            ' Upper-casing lets "iva" give "002". A 3.3 voucher already carries "002", which falls
            ' to Case Else and passes through unchanged.
            Select Case Impuesto.ToUpper
                Case "ISR" : Return "001"
                Case "IVA" : Return "002"
                Case "IEPS" : Return "003"
                Case Else : Return Impuesto
            End Select
        End Function

        ''' <summary>
        ''' This is the reverse of ClaveImpuesto: the key of ISR, IVA or IEPS becomes its name, and
        ''' any other value comes back as it is.
        ''' </summary>
        Friend Shared Function NombreImpuesto(ByVal Clave As String) As String
            ' Together with ClaveImpuesto this normalises a name: "iva" becomes "002" and then
            ' "IVA". An unknown tax such as "ISH" stays "ISH" in both the key and the name.
            Select Case Clave
                Case "001" : Return "ISR"
                Case "002" : Return "IVA"
                Case "003" : Return "IEPS"
                Case Else : Return Clave
            End Select
        End Function

        ''' <summary>The voucher-level taxes of one kind (Traslado / Retencion) of the row's XML: the elements under Comprobante/Impuestos.</summary>
        Private Shared Function Impuestos(ByVal Row As DataRow, ByVal Kind As String) As List(Of XmlElement)
            ' The row's XML is parsed anew on each call, so ImpuestosTrasladosComprobante and
            ' ImpuestosRetencionesComprobante each parse it once.
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.LoadXml(Row("XML").ToString)
            ' Only the Impuestos element directly under the root counts, so the per-concept
            ' Impuestos inside Concepto elements are not included.
            Dim imp = doc.DocumentElement.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Impuestos")
            ' A voucher with no voucher-level taxes gives an empty list rather than Nothing, so
            ' callers can always Select over the result.
            If imp Is Nothing Then Return New List(Of XmlElement)
            ' The search covers all descendants, so it finds Traslado under Traslados and
            ' Retencion under Retenciones. The match is on the exact local name.
            Return imp.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = Kind).ToList()
        End Function

        ''' <summary>The taxes the voucher of the row transfers, for the gMaestra record OperacionId.</summary>
        Public Shared Function ImpuestosTrasladosComprobante(ByVal Row As DataRow, ByVal OperacionId As Integer, ByVal Version As String) As List(Of CLS_gTrasladosInfo)
            ' The same OperacionId fills both OperacionId and IdComprobante on every line.
            Return Impuestos(Row, "Traslado").Select(Function(e)
                                                         ' Attr ignores case, so this reads impuesto in 3.2
                                                         ' and Impuesto in 3.3. A 3.2 name is turned into its
                                                         ' key, while a 3.3 key passes through.
                                                         Dim clave = ClaveImpuesto(Attr(e, "impuesto"))
                                                         ' Before 3.3 there is no TipoFactor, so "Tasa" is
                                                         ' written. The rate comes from TasaOCuota in 3.3
                                                         ' ("0.160000" gives 0.16) and from tasa otherwise
                                                         ' ("16.00" gives 16), so the two versions store
                                                         ' rates on different scales.
                                                         Return New CLS_gTrasladosInfo With {.OperacionId = OperacionId, .IdComprobante = OperacionId, .Clave_Impuesto = clave,
                                                             .impuesto = NombreImpuesto(clave), .TipoFactor = If(Version = "3.3", Attr(e, "TipoFactor"), "Tasa"),
                                                             .tasa = Amount(If(Version = "3.3", Attr(e, "TasaOCuota"), Attr(e, "tasa"))), .importe = Amount(Attr(e, "importe"))}
                                                     End Function).ToList()
        End Function

        ''' <summary>The taxes the voucher of the row withholds, for the gMaestra record OperacionId.</summary>
        Public Shared Function ImpuestosRetencionesComprobante(ByVal Row As DataRow, ByVal OperacionId As Integer, ByVal Version As String) As List(Of CLS_gRetencionesInfo)
            ' Follows the same path as the transferred taxes but over Retencion elements. It sets
            ' no factor or rate, because withholdings carry only the tax and its amount.
            Return Impuestos(Row, "Retencion").Select(Function(e)
                                                          Dim clave = ClaveImpuesto(Attr(e, "impuesto"))
                                                          Return New CLS_gRetencionesInfo With {.OperacionId = OperacionId, .IdComprobante = OperacionId, .Clave_Impuesto = clave,
                                                              .impuesto = NombreImpuesto(clave), .importe = Amount(Attr(e, "importe"))}
                                                      End Function).ToList()
        End Function

        ''' <summary>The gMaestra record of a validated voucher row, classified in the system database.</summary>
        Public Shared Function CreategMaestraObject(ByVal Row As DataRow) As CLS_gMaestraInfo
            ' Builds the same record as the two-argument overload, with Nothing as the connection
            ' string for the group lookup.
            Return CreategMaestraObject(Row, Nothing)
        End Function

        ''' <summary>
        ''' The gMaestra record of a validated voucher row (the columns of the import grid). The origin becomes
        ''' Clientes / Proveedores / Pagos / Recibos de Nómina, the type letter its name, and the voucher goes to
        ''' the unclassified group of its origin and type (for payroll "N" the egreso one, else the ingreso one)
        ''' of the database ConnectionString names. Nothing for no row.
        ''' </summary>
        Public Shared Function CreategMaestraObject(ByVal Row As DataRow, ByVal ConnectionString As String) As CLS_gMaestraInfo
            If Row Is Nothing Then Return Nothing
            Dim info As New CLS_gMaestraInfo
            ' Optional columns go through this helper. A missing column or DBNull gives "",
            ' anything else gives trimmed text, so columns read this way never throw.
            Dim text = Function(c As String) If(Row.Table.Columns.Contains(c) AndAlso Not IsDBNull(Row(c)), Row(c).ToString.Trim, "")
            With info
                ' These columns, unlike those read through text, must exist and hold convertible
                ' values; CDate and CDbl throw on DBNull or on content they cannot convert.
                .FechaTimbrado = CDate(Row("FechaTimbrado"))
                .FechaFacturacion = CDate(Row("FechaFacturacion"))
                .Folio = text("Folio")
                .Serie = text("Serie")
                .Iva = CDbl(Row("Iva"))
                .Subtotal = CDbl(Row("Subtotal"))
                .Total = CDbl(Row("Total"))
                ' Descuento is set only when the column holds a number; otherwise it keeps the
                ' class default.
                If IsNumeric(text("Descuento")) Then .Descuento = CDbl(text("Descuento"))
                ' Origen is normalised here, before the group lookup below uses it.
                .Origen = CreategMaestraOrigen(text("Origen"))
                .RazonSocialEmisor = text("RazonSocialEmisor")
                .RazonSocialReceptor = text("RazonSocialReceptor")
                .RFCEmisor = text("RFCEmisor")
                .RFCReceptor = text("RFCReceptor")
                ' The uuid is upper-cased, matching the upper-cased UUID that
                ' CreategComprobanteObject stores.
                .uuid = text("uuid").ToUpper
                .XML = If(Row.Table.Columns.Contains("XML"), Row("XML").ToString, "")
                .VersionCFDI = text("Version")
                .ClaveNomina = text("ClaveNomina")
                .TipoNomina = text("TipoNomina")
                ' The type letter becomes its name, which the group lookup below uses. Any other
                ' value is stored lower-cased, e.g. "Ingreso" becomes "ingreso".
                Select Case text("TipoComprobante")
                    Case "I" : .TipoComprobante = "ingreso"
                    Case "E" : .TipoComprobante = "egreso"
                    Case "T" : .TipoComprobante = "traslado"
                    Case "N" : .TipoComprobante = "nomina"
                    Case "P" : .TipoComprobante = "pago"
                    Case Else : .TipoComprobante = text("TipoComprobante").ToLower
                End Select
                ' Anio is required and must convert to an integer.
                .Año = CInt(Row("Anio"))
                .Mes = text("Mes")
                .Moneda = text("Moneda")
                If IsNumeric(text("TipoCambio")) Then .TipoDeCambio = CDbl(text("TipoCambio"))
                .FormaDePago = text("FormaDePago")
                .MetodoDePago = text("MetodoDePago")
                .Informacion = "No se ha validado este documento."

                ' The connection string given here picks the database the groups are looked up in.
                Dim groups As New CLS_AgrupacionesBAL With {.ConnectionString = ConnectionString}
                ' The exact type is tried first. For example, a payroll row (origin "Recibos de
                ' Nómina", type "N" mapped to "nomina") with no nomina group falls back to the
                ' egreso group, then to ingreso.
                Dim group As CLS_AgrupacionesInfo = groups.GetAgrupacionSinClasificar(.Origen, .TipoComprobante)
                ' The egreso fallback applies only to payroll rows and is tested on the raw
                ' letter, not on the mapped name.
                If group Is Nothing AndAlso text("TipoComprobante") = "N" Then group = groups.GetAgrupacionSinClasificar(.Origen, "egreso")
                If group Is Nothing Then group = groups.GetAgrupacionSinClasificar(.Origen, "ingreso")
                ' If no group matches, AgrupacionId keeps its default and the record is left
                ' without a group.
                If group IsNot Nothing Then .AgrupacionId = group.Id
            End With
            Return info
        End Function

    End Class

End Namespace
