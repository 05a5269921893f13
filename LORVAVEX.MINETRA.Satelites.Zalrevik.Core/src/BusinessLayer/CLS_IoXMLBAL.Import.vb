Imports System.Xml
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Multiempresa

Namespace BusinessLayer

    ''' <summary>Reading and validating voucher files for the imports (GAB, GBD, GIM) and importing them in bulk.</summary>
    Partial Public Class CLS_IoXMLBAL

        Private Shared ReadOnly MesesIo As String() = {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}

        Public Property ConnectionString As String
        ''' <summary>The company the import is for (its RFC decides the origin of each voucher).</summary>
        Public Property FacturakInfo As CLS_CompaniaInfo
        ''' <summary>The foreign-trade complement of the last file GetXmlFileInfo read.</summary>
        Public Property ComplementoComercioExteriorInfoFile As New List(Of CLS_ComercioExteriorInfo)
        ' The run of a bulk import from an outside table (xGDC450011): its log and the files imported / failed.
        Public Property BitacoraInfo As CLS_BitacoraMultiempresa_Info
        Public Property BitacoraDetails As New List(Of CLS_BitacoraMultiempresa_Info.detailsInfo)
        Public Property GuardarBitacora As Boolean = True
        Public Property ListXMLImport As New List(Of String)
        Public Property ListXMLError As New List(Of String)
        Public Property XMLImportados As String = ""
        Public Property XLMErrorImport As String = ""

        Private Shared Function LoadXml(ByVal FileName As String) As XmlDocument
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.Load(FileName)
            Return doc
        End Function

        Private Shared Function Timbre(ByVal Doc As XmlDocument) As XmlElement
            Return Doc.GetElementsByTagName("*").OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "TimbreFiscalDigital")
        End Function

        ''' <summary>The fiscal folio (UUID, in capitals) of the file's stamp; "" when the file is no stamped voucher.</summary>
        Public Function GetUUID(ByVal FileName As String) As String
            Try
                Return Attr(Timbre(LoadXml(FileName)), "UUID").Trim.ToUpper
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>True when the file is a stamped CFDI (Comprobante with a TimbreFiscalDigital).</summary>
        Public Function IsValid(ByVal FileName As String) As Boolean
            Try
                Dim doc = LoadXml(FileName)
                Return doc.DocumentElement.LocalName = "Comprobante" AndAlso Timbre(doc) IsNot Nothing
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Takes the complements other than the payroll one (Nomina) out of the voucher's XML, and a Complemento
        ''' element left empty; True when there was one. The callers read the payroll receipt from what remains.</summary>
        Public Function RemoveComplementosNode(ByVal Comprobante As CLS_ComprobanteInfo) As Boolean
            If String.IsNullOrEmpty(Comprobante.CFDXML) Then Return False
            Dim doc As New XmlDocument With {.PreserveWhitespace = True, .XmlResolver = Nothing}
            doc.LoadXml(Comprobante.CFDXML)
            Dim nodes = doc.DocumentElement.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName = "Complemento").ToList()
            If nodes.Count = 0 Then Return False
            For Each n In nodes
                n.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName <> "Nomina").ToList().ForEach(Sub(e) n.RemoveChild(e))
                If Not n.ChildNodes.OfType(Of XmlElement).Any() Then doc.DocumentElement.RemoveChild(n)
            Next
            Comprobante.CFDXML = doc.OuterXml
            Return True
        End Function

        ''' <summary>The local-tax elements (implocal) of a complement list of one kind: TrasladosLocales or RetencionesLocales.</summary>
        Private Shared Function Locales(ByVal Complemento As List(Of XmlElement), ByVal Kind As String) As List(Of XmlElement)
            If Complemento Is Nothing Then Return New List(Of XmlElement)
            Return Complemento.Where(Function(c) c.LocalName = "ImpuestosLocales").SelectMany(Function(c) c.ChildNodes.OfType(Of XmlElement)).Where(Function(e) e.LocalName = Kind).ToList()
        End Function

        Private Shared Function TrasladosLocales(ByVal IdgMaestra As Integer, ByVal Complemento As List(Of XmlElement)) As List(Of CLS_gTrasladosInfo)
            Return Locales(Complemento, "TrasladosLocales").Select(Function(e) New CLS_gTrasladosInfo With {.IdComprobante = IdgMaestra, .OperacionId = IdgMaestra,
                .impuesto = Attr(e, "ImpLocTrasladado"), .Clave_Impuesto = Attr(e, "ImpLocTrasladado"), .TipoFactor = "Tasa",
                .tasa = Amount(Attr(e, "TasadeTraslado")), .importe = Amount(Attr(e, "Importe"))}).ToList()
        End Function

        ''' <summary>The local taxes (implocal TrasladosLocales) a CFDI 3.3 transfers, for the gMaestra record IdgMaestra.</summary>
        Public Function GetTrasladosLocales33(ByVal IdgMaestra As Integer, ByVal Comprobante As cfdv3_3.Comprobante) As List(Of CLS_gTrasladosInfo)
            Return TrasladosLocales(IdgMaestra, Comprobante.Complemento?.Any)
        End Function

        Public Function GetTrasladosLocales32(ByVal IdgMaestra As Integer, ByVal Comprobante As cfdv3_2.Comprobante) As List(Of CLS_gTrasladosInfo)
            Return TrasladosLocales(IdgMaestra, Comprobante.Complemento?.Any)
        End Function

        ''' <summary>The local taxes (implocal RetencionesLocales) a CFDI 3.3 withholds, for the gMaestra record IdgMaestra.</summary>
        Public Function GetRetencionesLocales33(ByVal IdgMaestra As Integer, ByVal Comprobante As cfdv3_3.Comprobante) As List(Of CLS_gRetencionesInfo)
            Return Locales(Comprobante.Complemento?.Any, "RetencionesLocales").Select(Function(e) New CLS_gRetencionesInfo With {.IdComprobante = IdgMaestra, .OperacionId = IdgMaestra,
                .impuesto = Attr(e, "ImpLocRetenido"), .Clave_Impuesto = Attr(e, "ImpLocRetenido"), .importe = Amount(Attr(e, "Importe"))}).ToList()
        End Function

        Private Shared Sub SetISH(ByVal Info As CLS_gMaestraInfo, ByVal Complemento As List(Of XmlElement))
            Dim ish = TrasladosLocales(0, Complemento).Where(Function(t) t.impuesto.ToUpper = "ISH").ToList()
            Info.ISHImporte = ish.Sum(Function(t) t.importe)
            Info.ISHPorcentaje = If(ish.Count > 0, ish(0).tasa, 0)
        End Sub

        ''' <summary>Sets the lodging tax (ISH, a local transferred tax) of the voucher: its amount and rate.</summary>
        Public Sub SetImpuestoISH(ByVal Info As CLS_gMaestraInfo, ByVal Comprobante As cfdv3_2.Comprobante)
            SetISH(Info, Comprobante.Complemento?.Any)
        End Sub

        Public Sub SetImpuestoISH(ByVal Info As CLS_gMaestraInfo, ByVal Comprobante As cfdv3_3.Comprobante)
            SetISH(Info, Comprobante.Complemento?.Any)
        End Sub

        ''' <summary>The concept lines of a CFDI 3.3 as the voucher's detail.</summary>
        Public Function CreategComprobanteObject3_3(ByVal Info As CLS_gComprobanteInfo, ByVal Comprobante As cfdv3_3.Comprobante, ByVal FullFileName As String) As CLS_gComprobanteInfo
            If Info Is Nothing Then Info = New CLS_gComprobanteInfo
            Info.Detalle = Comprobante.Conceptos.Select(Function(c) New CLS_gComprobanteDetalleInfo With {.ClaveProdServ = c.ClaveProdServ, .NoIdentificacion = c.NoIdentificacion,
                .Cantidad = CDbl(c.Cantidad), .ClaveUnidad = c.ClaveUnidad, .Unidad = c.Unidad, .Descripcion = c.Descripcion, .ValorUnitario = CDbl(c.ValorUnitario),
                .Importe = CDbl(c.Importe), .Descuento = CDbl(c.Descuento)}).ToList()
            Return FillFromFile(Info, FullFileName)
        End Function

        ''' <summary>The concept lines of a CFDI 3.2 as the voucher's detail.</summary>
        Public Shared Function CreategComprobanteObject(ByVal Info As CLS_gComprobanteInfo, ByVal Comprobante As cfdv3_2.Comprobante, ByVal FullFileName As String) As CLS_gComprobanteInfo
            If Info Is Nothing Then Info = New CLS_gComprobanteInfo
            Info.Detalle = Comprobante.Conceptos.Select(Function(c) New CLS_gComprobanteDetalleInfo With {.NoIdentificacion = c.noIdentificacion, .Cantidad = CDbl(c.cantidad),
                .Unidad = c.unidad, .Descripcion = c.descripcion, .ValorUnitario = CDbl(c.valorUnitario), .Importe = CDbl(c.importe)}).ToList()
            Return FillFromFile(Info, FullFileName)
        End Function

        ''' <summary>The header fields of the voucher (issuer, receiver, seals, stamp), its text and its origin for the company read from its file, keeping its detail; its VAT from the file's transferred taxes.</summary>
        Private Shared Function FillFromFile(ByVal Info As CLS_gComprobanteInfo, ByVal FullFileName As String) As CLS_gComprobanteInfo
            If String.IsNullOrEmpty(FullFileName) OrElse Not IO.File.Exists(FullFileName) Then Return Info
            Dim t As New DataTable
            t.Columns.Add("XML") : t.Columns.Add("uuid") : t.Columns.Add("Iva")
            Dim doc = LoadXml(FullFileName)
            Dim imp = doc.DocumentElement.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Impuestos")
            Dim iva As Double = If(imp Is Nothing, 0, imp.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Traslado" AndAlso {"IVA", "002"}.Contains(Attr(e, "impuesto").ToUpper)).Sum(Function(e) Amount(Attr(e, "importe"))))
            t.Rows.Add(IO.File.ReadAllText(FullFileName), Attr(Timbre(doc), "UUID"), iva)
            Dim full = CreategComprobanteObject(t.Rows(0), Info.IdgMaestra, Attr(doc.DocumentElement, "version"))
            full.Id = Info.Id
            full.Detalle = Info.Detalle
            full.Origen = OrigenPorRfc(doc.DocumentElement, CompaniaRfcOrigen())
            Return full
        End Function

        ''' <summary>The gComprobante record of a gMaestra voucher (its amounts and parties); Id the gComprobante record to keep.</summary>
        Public Shared Function CreategComprobanteObject(ByVal Info As CLS_gComprobanteInfo, ByVal Maestra As CLS_gMaestraInfo, ByVal Id As Integer) As CLS_gComprobanteInfo
            If Info Is Nothing Then Info = New CLS_gComprobanteInfo
            Info.Id = Id
            If Maestra Is Nothing Then Return Info
            With Info
                .IdgMaestra = Maestra.ID : .UUID = Maestra.uuid : .Serie = Maestra.Serie : .Folio = Maestra.Folio
                .InvoiceDate = Maestra.FechaFacturacion : .FechaFacturacion = Maestra.FechaFacturacion : .FechaTimbrado = Maestra.FechaTimbrado
                .Subtotal = Maestra.Subtotal : .Descuento = Maestra.Descuento : .Iva = Maestra.Iva : .Total = Maestra.Total
                .FormaDePago = Maestra.FormaDePago : .EmisorRFC = Maestra.RFCEmisor : .EmisorRazonSocial = Maestra.RazonSocialEmisor
                .ReceptorRFC = Maestra.RFCReceptor : .ReceptorRazonSocial = Maestra.RazonSocialReceptor : .Origen = Maestra.Origen : .XML = Maestra.XML
                .IsValid = Maestra.IsValid : .Informacion = Maestra.Informacion : .Cancelado = Maestra.Cancelado
            End With
            Return Info
        End Function

        ''' <summary>
        ''' Moves the file into the folder, in a subfolder named by the suffix (e.g. _202401, as the month folders are named) when one is given; an existing file of
        ''' that name is replaced. Returns "" or the error.
        ''' </summary>
        Public Shared Function Movexml(ByVal FullFileName As String, ByVal Folder As String, ByVal Suffix As String) As String
            Try
                If String.IsNullOrEmpty(Folder) OrElse Not IO.File.Exists(FullFileName) Then Return ""
                Dim target As String = If(String.IsNullOrEmpty(Suffix), Folder, IO.Path.Combine(Folder, Suffix))
                IO.Directory.CreateDirectory(target)
                Dim dest = IO.Path.Combine(target, IO.Path.GetFileName(FullFileName))
                If IO.File.Exists(dest) Then IO.File.Delete(dest)
                IO.File.Move(FullFileName, dest)
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>
        ''' Reads and validates a voucher file into a new row of the import grid's table (not added): the columns it has
        ''' (uuid, Version, dates, parties, amounts, Origen, TipoComprobante letter, Anio and Mes of the date TipoFecha names,
        ''' XML …), IsValid 1 and ResultMessage "" when it can be imported, IsValid 0 and the reason otherwise (then the file is
        ''' moved to ErrorPath when MoverError). The log entry gets the file's data; ComplementoComercioExteriorInfoFile its
        ''' foreign-trade complement. The screens import CFD/CFDI 2.2, 3.2 and 3.3; with Importa40 (an import that reads
        ''' CFDI 4.0) a 4.0 file can be imported too.
        ''' </summary>
        Public Function GetXmlFileInfo(ByVal TipoFecha As String, ByVal FilePath As String, ByVal ErrorPath As String, ByVal Table As DataTable,
                                       ByRef Bitacora As CLS_BitacoraInfo, Optional ByVal MoverError As Boolean = False, Optional ByVal Importa40 As Boolean = False) As DataRow
            Dim row As DataRow = Table.NewRow
            Dim setv = Sub(c As String, v As Object)
                           If Table.Columns.Contains(c) Then row(c) = If(v, DBNull.Value)
                       End Sub
            If Bitacora Is Nothing Then Bitacora = New CLS_BitacoraInfo
            Bitacora.FileName = IO.Path.GetFileName(FilePath) : Bitacora.FullFileName = FilePath
            setv("FileName", Bitacora.FileName) : setv("FullFileName", FilePath)
            ComplementoComercioExteriorInfoFile = New List(Of CLS_ComercioExteriorInfo)
            Try
                Dim doc = LoadXml(FilePath)
                Dim c As XmlElement = doc.DocumentElement
                If c.LocalName <> "Comprobante" Then Throw New Exception("El archivo no es un comprobante fiscal.")
                Dim tfd = Timbre(doc)
                If tfd Is Nothing Then Throw New Exception("El comprobante no está timbrado.")
                Dim version = Attr(c, "version")
                If Not ({"2.2", "3.2", "3.3"}.Contains(version) OrElse (Importa40 AndAlso version = "4.0")) Then Throw New Exception(String.Format("Versión de CFDI no soportada: {0}.", version))
                Dim v33 As Boolean = version = "3.3" OrElse version = "4.0"
                Dim emisor = Child(c, "Emisor"), receptor = Child(c, "Receptor")
                Dim tipo = Attr(c, "TipoDeComprobante")
                If Not v33 Then
                    Select Case tipo.ToLower
                        Case "ingreso" : tipo = "I"
                        Case "egreso" : tipo = "E"
                        Case "traslado" : tipo = "T"
                        Case Else : tipo = If(tipo = "", "", tipo.Substring(0, 1).ToUpper)
                    End Select
                End If
                Dim origen = OrigenPorRfc(c, If(FacturakInfo IsNot Nothing, If(FacturakInfo.Rfc, "").Trim.ToUpper, CompaniaRfcOrigen()))
                Dim fecha As Date = Date.Parse(Attr(c, "fecha"), Globalization.CultureInfo.InvariantCulture)
                Dim fechaTimbrado As Date = Date.Parse(Attr(tfd, "FechaTimbrado"), Globalization.CultureInfo.InvariantCulture)
                Dim periodo = If(TipoFecha = "Fecha de Timbrado", fechaTimbrado, fecha)
                Dim imp = c.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Impuestos")
                Dim iva As Double = 0
                If imp IsNot Nothing Then
                    iva = imp.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Traslado" AndAlso {"IVA", "002"}.Contains(Attr(e, "impuesto").ToUpper)).Sum(Function(e) Amount(Attr(e, "importe")))
                End If
                Dim xml = ReadTextFile(FilePath, Nothing)
                setv("uuid", Attr(tfd, "UUID").ToUpper) : setv("Version", version) : setv("Serie", Attr(c, "serie")) : setv("Folio", Attr(c, "folio"))
                setv("FechaFacturacion", fecha) : setv("FechaTimbrado", fechaTimbrado) : setv("Anio", periodo.Year) : setv("Mes", MesesIo(periodo.Month - 1))
                setv("RFCEmisor", Attr(emisor, "rfc").ToUpper) : setv("RazonSocialEmisor", Attr(emisor, "nombre"))
                setv("RFCReceptor", Attr(receptor, "rfc").ToUpper) : setv("RazonSocialReceptor", Attr(receptor, "nombre"))
                setv("Subtotal", Amount(Attr(c, "subTotal"))) : setv("Descuento", Amount(Attr(c, "descuento"))) : setv("Iva", iva) : setv("Total", Amount(Attr(c, "total")))
                setv("Moneda", Attr(c, "Moneda")) : setv("TipoCambio", If(Attr(c, "TipoCambio") = "", "1", Attr(c, "TipoCambio")))
                setv("FormaDePago", If(v33, Attr(c, "FormaPago"), Attr(c, "formaDePago"))) : setv("MetodoDePago", If(v33, Attr(c, "MetodoPago"), Attr(c, "metodoDePago")))
                setv("TipoComprobante", tipo) : setv("Origen", origen) : setv("XML", xml) : setv("LugarExpedicion", Attr(c, "LugarExpedicion"))
                Bitacora.XML = xml : Bitacora.Origen = origen
                ComplementoComercioExteriorInfoFile = CLS_gComercioExteriorBAL.FromXml(xml)
                If String.IsNullOrEmpty(origen) Then Throw New Exception("El comprobante no es de la empresa (ni emitido ni recibido por ella).")
                setv("IsValid", 1) : setv("ResultMessage", "")
                Bitacora.Message = ""
            Catch ex As Exception
                setv("IsValid", 0) : setv("ResultMessage", ex.Message)
                Bitacora.Message = ex.Message
                If MoverError AndAlso Not String.IsNullOrEmpty(ErrorPath) Then Movexml(FilePath, ErrorPath, "")
            End Try
            Return row
        End Function

    End Class

End Namespace
