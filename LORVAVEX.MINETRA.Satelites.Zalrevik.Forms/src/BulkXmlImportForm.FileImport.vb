' Imports one electronic invoice XML file into the Zalrevik books as a single batch. Empty schema
' tables are fetched and registered by book name on a fresh CLS_gMaestraDAL, whose per-book Id
' counters start at 0 and number the rows as they are built. ImportDocument returns a status row
' that carries metadata and messages. After the duplicate and validity checks, the file is parsed
' as version 3.3 or 3.2 and BuildDataBooksG fills the tables; payroll receipts add rows of their
' own. A Finally block logs each parsed attempt, and InsertBooksG writes all books once, only when
' a UUID was recorded.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms

Partial Public Class BulkXmlImportForm
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Imports a single XML file. It checks for duplicates, builds all rows in memory, logs the
    ''' attempt and inserts everything in one call at the end. Every exception ends in the
    ''' outer handler, which saves a log entry with its message. Results are reported through
    ''' ResultMessage on the import row and through the log.
    ''' </summary>
    Private Sub ImportarXMLBULKNormal(FilePath As String, MoveXML As Boolean)
        Try
            ' oFullXMLPath is set to FilePath inside the inner Try. oUUID keeps the document UUID
            ' as read at parse time, before any payment or payroll suffix is applied.
            Dim oFullXMLPath As String = String.Empty
            Dim oUUID As String = String.Empty
            ' The same log object is passed to ImportDocument, then filled and saved in the
            ' Finally block. If the final insert fails, it is saved again with that error text.
            Dim oBitacoraInfo As New CLS_BitacoraInfo
            Dim oBitacoraBAL As New CLS_BitacoraBAL
            Dim oMaestraInfo As New CLS_gMaestraInfo
            Dim oMaestraBAL As New CLS_gMaestraBAL
            Dim oMaestraBaseDAL As New CLS_gMaestraDAL
            Dim oComprobanteDT As New CLS_gComprobanteDAL

            'Old Objects
            Dim oCompaniaBAL As New CLS_CompaniaBAL
            Dim oFacturakInfo As New CLS_CompaniaInfo
            Dim ogAddendaNumOrden As New CLS_AddendaNumOrden_Info
            Dim ogValesDeDespensa As New CLS_ValesDeDespensa_Info
            ' The company info loaded here goes only to the CLS_IoXMLBAL that runs the validity
            ' check and, on the 3.2 path, the ISH tax step.
            oFacturakInfo = oCompaniaBAL.GetCompaniaInfo

            ' Receives the UUID only after parsing and building have succeeded. Its count gates
            ' InsertBooksG, so any exception before that point leaves it empty and nothing is
            ' written to the books.
            Dim oListaUUID As New List(Of String)
            ' GetTableSchemaG returns the empty table shape for a book. The second argument picks
            ' a table within the book: for the comprobante book, "1" is registered below as the
            ' header and "2" as the detail.
            Dim oMaestraDT As DataTable = oMaestraBAL.GetTableSchemaG(oMaestraBaseDAL.BookName, "1")
            Dim oComprobanteENCDT As DataTable = oMaestraBAL.GetTableSchemaG(oComprobanteDT.BookName, "1")
            Dim oComprobanteDETDT As DataTable = oMaestraBAL.GetTableSchemaG(oComprobanteDT.BookName, "2")
            Dim oTrasladosDT As DataTable = oMaestraBAL.GetTableSchemaG("gTraslados", "1")
            Dim oRetencionesDT As DataTable = oMaestraBAL.GetTableSchemaG("gRetenciones", "1")

            Dim ocgComplementoPagosPagoDT As DataTable = oMaestraBAL.GetTableSchemaG("ComplementosPagosPago", "1")
            Dim ocgComplementoPagosRelDT As DataTable = oMaestraBAL.GetTableSchemaG("ComplementosPagosDoctoRelacionado", "1")
            Dim ocgComplementoPagosImpDT As DataTable = oMaestraBAL.GetTableSchemaG("ComplementosPagosImpuestos", "1")
            Dim ocgComplementoPagosTrasDT As DataTable = oMaestraBAL.GetTableSchemaG("ComplementosPagosTraslado", "1")
            Dim ocgComplementoPagosRetDT As DataTable = oMaestraBAL.GetTableSchemaG("ComplementosPagosRetencion", "1")

            ' The log table is fetched like the others so that the Finally block can create a row
            ' with its columns.
            Dim ogBitacoraDT As DataTable = oMaestraBAL.GetTableSchemaG("gBitacora", "1")
            Dim ogReciboDT As DataTable = oMaestraBAL.GetTableSchemaG("gRecibos", "1")

            Dim ogComercioExteriorDT As DataTable = oMaestraBAL.GetTableSchemaG("gComercioExterior", "1")
            Dim ogComercioExteriorMercanciaDT As DataTable = oMaestraBAL.GetTableSchemaG("gComercioExteriorMercancia", "1")
            Dim ogMercanciaDescripcionEspecificaDT As DataTable = oMaestraBAL.GetTableSchemaG("gMercanciaDescripcionEspecifica", "1")
            Dim ogAddendaNumOrdenDT As DataTable = Nothing
            ' The purchase-order table exists only when IsMisatix is set and stays Nothing
            ' otherwise. Its registration and counter below sit behind the same flag and must
            ' stay in step.
            If (IsMisatix) Then
                ogAddendaNumOrdenDT = oMaestraBAL.GetTableSchemaG("AddendaNumOrden", "1")
            End If
            ' The vales book is split the same way, with "1" registered below as "ValesDeDespensa"
            ' and "2" as "ValesDeDespensaDET".
            Dim ogValesDeDespensaDT As DataTable = oMaestraBAL.GetTableSchemaG("ValesDeDespensa", "1")
            Dim ogValesDeDespensaDetDT As DataTable = oMaestraBAL.GetTableSchemaG("ValesDeDespensa", "2")

            Dim ocgErrorDT As New DataTable
            Dim ogValidationDT As New System.Data.DataTable
            ogValidationDT.Columns.Add("File")
            ogValidationDT.Columns.Add("UUID")
            ' When FilePath is empty, all work is skipped: no status row is built, nothing is
            ' logged and nothing is inserted. Only the schema reads above have run.
            If Not String.IsNullOrEmpty(FilePath) Then
                ' When MoveXML is off, both folders are empty strings. ErrorPath is passed on to
                ' ImportDocument.
                Dim ErrorPath As String = IIf(MoveXML, ImportErrorPathButtonEdit.Text, String.Empty)
                Dim ProcessedPath As String = IIf(MoveXML, ImportProcesedPathButtonEdit.Text, String.Empty)
                Dim oGeneralConfigInfo As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().GetGeneralConfig()
                Dim oTrasladosInfo As New CLS_gTrasladosInfo
                Dim oRetencionesInfo As New CLS_gRetencionesInfo
                Dim TrasladosList As List(Of CLS_gTrasladosInfo)
                Dim RetencionesList As List(Of CLS_gRetencionesInfo)
                Dim EstatusSATList As List(Of CLS_EstatusSATInfo)
                ' Only one file is handled here, so the wait form always reads "1 de 1".
                Dim IndexStart As Integer = 1
                Dim MessageError As String = String.Empty
                Dim MessageSaved As String = String.Empty
                '******************************************************************************************************************************
                Dim oMaestraDAL As New CLS_gMaestraDAL With {.IsMisatix = IsMisatix}
                ' A new book list for each call keeps rows from earlier imports out of this batch.
                ' Later code finds books by name, including the literals "gComprobanteENC",
                ' "gComprobanteDET" and "gBitacora". Those names must match the ones registered
                ' here; otherwise Find returns Nothing and the DataContent access that follows
                ' throws.
                oMaestraDAL.BooksList = New List(Of CLS_gMaestraDAL.ZalrevikBooks)
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(oMaestraDT, oMaestraBaseDAL.BookName))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(oComprobanteENCDT, oComprobanteDT.BookName))
                ' The comprobante detail table is registered under the DAL's detail name, apart
                ' from the header on the line above. The payroll code later copies detail rows
                ' from one comprobante id to the next within this table.
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(oComprobanteDETDT, oComprobanteDT.BookDetailName))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(oTrasladosDT, "gTraslados"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(oRetencionesDT, "gRetenciones"))

                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ocgComplementoPagosPagoDT, "ComplementosPagosPago"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ocgComplementoPagosRelDT, "ComplementosPagosDoctoRelacionado"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ocgComplementoPagosImpDT, "ComplementosPagosImpuestos"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ocgComplementoPagosTrasDT, "ComplementosPagosTraslado"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ocgComplementoPagosRetDT, "ComplementosPagosRetencion"))

                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogReciboDT, "gRecibos"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogBitacoraDT, "gBitacora"))

                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogComercioExteriorDT, "gComercioExterior"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogComercioExteriorMercanciaDT, "gComercioExteriorMercancia"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogMercanciaDescripcionEspecificaDT, "gMercanciaDescripcionEspecifica"))
                If (IsMisatix) Then
                    oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogAddendaNumOrdenDT, "AddendaNumOrden"))
                End If
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogValesDeDespensaDT, "ValesDeDespensa"))
                oMaestraDAL.BooksList.Add(oMaestraDAL.AddDTToProcessG(ogValesDeDespensaDetDT, "ValesDeDespensaDET"))

                'fieldx
                oMaestraDAL.IdMaestra = 0
                ' The code below uses each counter as the NUM_DOC of the next row in its book and
                ' raises it after adding a row. The counters start at 0 and rows are appended in
                ' order, so a row's id equals its position in its table. The payroll code relies
                ' on this when it indexes Rows(Id - 1).
                oMaestraDAL.IdComprobante = 0
                oMaestraDAL.IdImpuestoTras = 0
                oMaestraDAL.IdImpuestoRet = 0

                oMaestraDAL.IdPago = 0
                oMaestraDAL.IdPagoDocto = 0
                oMaestraDAL.IdPagoImpuesto = 0
                oMaestraDAL.IdPagoRet = 0
                oMaestraDAL.IdPagoTras = 0

                oMaestraDAL.IdRecibo = 0
                oMaestraDAL.IdBitacora = 0
                oMaestraDAL.IdComercioExterior = 0
                oMaestraDAL.IdComercioExteriorMercancia = 0
                oMaestraDAL.IdMercanciaDescripcionEspecifica = 0
                If (IsMisatix) Then
                    oMaestraDAL.IdAddendanumOrden = 0
                End If
                oMaestraDAL.IdValesDeDespensa = 0
                oMaestraDAL.IdValesDeDespensaDET = 0

                Dim oErrorString As String = String.Empty
                ' This instance is used only for IsValid and, on the 3.2 path, for SetImpuestoISH.
                ' Reading the file and mapping 3.3 use a separate instance created without company
                ' info.
                Dim odoXMLBAL As New CLS_IoXMLBAL() With {.FacturakInfo = oFacturakInfo}
                ' ImportDocument returns the status row for this file. The steps below read UUID,
                ' Serie, Folio, Version, Origen, FileName, FullFileName and XML from it. A
                ' non-empty ResultMessage means the file could not be taken in.
                Dim ocgDR As DataRow = ImportDocument(oGeneralConfigInfo, FilePath, ErrorPath, oBitacoraInfo)
                ' An error from ImportDocument is thrown before the inner Try, so its Finally
                ' does not run. The outer handler saves a log entry with the exception
                ' message.
                If Not String.IsNullOrEmpty(ocgDR("ResultMessage").ToString()) Then
                    Throw New Exception(ocgDR("ResultMessage").ToString())
                End If
                ' From here on, each failure is caught locally so that the Finally block can log
                ' it with the status row's details. The outer handler is used only for errors
                ' raised before this point.
                Try
                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", IndexStart, 1))
                    oFullXMLPath = FilePath
                    ' The duplicate test uses the trimmed UUID from the status row. On a match,
                    ' IsValid is set to 2 and the throw passes control to the Catch. The Catch
                    ' then writes the escaped thrown text into ResultMessage, so that text is the
                    ' message that remains.
                    If oMaestraBAL.ExistComprobante(ocgDR("UUID").ToString().Trim()) Then
                        ocgDR("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", ocgDR("Serie"), ocgDR("Folio"))
                        ocgDR("IsValid") = 2
                        Throw New Exception("El comprobante ya existe")
                    End If

                    ' A file that fails IsValid goes to the Else at the end of this block. That
                    ' branch throws, so the Catch records "El archivo no es un comprobante
                    ' válido".
                    If (odoXMLBAL.IsValid(oFullXMLPath)) Then
                        ocgDR("ResultMessage") = "Procesando.."
                        ' Both version models are created up front so the If expressions below can
                        ' refer to either one. The model for the other version stays a blank
                        ' instance and is never read, because each If operator evaluates only its
                        ' chosen branch.
                        Dim occ_3_3 As New cfdv3_3.Comprobante()
                        Dim ocomprobante_3_2 As New cfdv3_2.Comprobante()
                        Dim ocgXMLBAL As New CLS_IoXMLBAL
                        ' The XML text read here only feeds the seed call on the next line. Once
                        ' the version is known, oMaestraInfo is replaced by an object built from
                        ' the status row.
                        oMaestraInfo.XML = ocgXMLBAL.ReadTextFile(oFullXMLPath, Nothing)
                        Dim ocgComprobanteInfo As New CLS_gComprobanteInfo
                        ocgComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Nothing, oMaestraInfo, 0)
                        ' Any Version other than "3.3" takes the 3.2 path everywhere in this
                        ' method.
                        Dim oVersionCm As String = ocgDR("Version")
                        ocgDR("ResultMessage") = "Creando detalle.."
                        If (oVersionCm = "3.3") Then
                            occ_3_3 = cfdv3_3.Comprobante.LoadFromFile(oFullXMLPath)
                            oMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(ocgDR)
                            ocgComprobanteInfo = ocgXMLBAL.CreategComprobanteObject3_3(ocgComprobanteInfo, occ_3_3, oFullXMLPath)
                            oUUID = oMaestraInfo.uuid
                            ' When IsMisatix is off, ogAddendaNumOrden stays the empty instance
                            ' created at the top, and it is still passed to BuildDataBooksG.
                            If (IsMisatix) Then
                                ogAddendaNumOrden = GetAddendaNumOrden(oMaestraInfo, ogAddendaNumOrden)
                            End If

                            ogValesDeDespensa = GetComplementoValesDeDespensa(oMaestraInfo)
                        Else
                            ocomprobante_3_2 = cfdv3_2.Comprobante.LoadFromFile(oFullXMLPath)
                            oMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(ocgDR)
                            odoXMLBAL.SetImpuestoISH(oMaestraInfo, ocomprobante_3_2)
                            ocgComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(ocgComprobanteInfo, ocomprobante_3_2, oFullXMLPath)
                            oUUID = oMaestraInfo.uuid
                            If (IsMisatix) Then
                                ogAddendaNumOrden = GetAddendaNumOrden(oMaestraInfo, ogAddendaNumOrden)
                            End If

                            ogValesDeDespensa = GetComplementoValesDeDespensa(oMaestraInfo)
                        End If

                        ' The tax lists are read from whichever model matches the version, using
                        ' the base DAL instance. The resulting rows are built into oMaestraDAL.
                        TrasladosList = If(oVersionCm <> "3.3", oMaestraBaseDAL.GetImpuestosTrasladados32G(ocomprobante_3_2), oMaestraBaseDAL.GetImpuestosTrasladados33G(occ_3_3))
                        RetencionesList = If(oVersionCm <> "3.3", oMaestraBaseDAL.GetImpuestosRetenidos32G(ocomprobante_3_2), oMaestraBaseDAL.GetImpuestosRetenidos33G(occ_3_3))
                        ' Payments are read only for 3.3 files. For 3.2 the list is Nothing, which
                        ' is why the 3.2 build below never reads its Count.
                        Dim ogPagosList As List(Of CLS_Pago) = If(oVersionCm = "3.3", oMaestraBaseDAL.GetPagosG(oFullXMLPath), Nothing)

                        If (oVersionCm <> "3.3") Then
                            ' A 3.2 file is built once with every collection. BuildDataBooksG
                            ' reports failure as a non-empty string, which becomes an exception so
                            ' the Catch and Finally record it.
                            MessageError = oMaestraDAL.BuildDataBooksG(oMaestraInfo, ocgComprobanteInfo, TrasladosList, RetencionesList, ogPagosList, ComplementoComercioExterior, oFullXMLPath, ogAddendaNumOrden, ogValesDeDespensa)
                            If Not String.IsNullOrEmpty(MessageError) Then
                                Throw New Exception(MessageError)
                            End If
                        End If

                        If (oVersionCm = "3.3") Then
                            If (ogPagosList.Count = 0) Then
                                ' A 3.3 file without payments is built exactly like a 3.2 file,
                                ' with the path, purchase-order and vales data passed along.
                                MessageError = oMaestraDAL.BuildDataBooksG(oMaestraInfo, ocgComprobanteInfo, TrasladosList, RetencionesList, ogPagosList, ComplementoComercioExterior, oFullXMLPath, ogAddendaNumOrden, ogValesDeDespensa)
                                If Not String.IsNullOrEmpty(MessageError) Then
                                    Throw New Exception(MessageError)
                                End If
                            Else
                                ' With payments, each payment is built as its own master and
                                ' comprobante rows. The first keeps the original UUID and later
                                ' ones get an index suffix: for UUID "A1" and three payments, the
                                ' rows carry "A1", "A1-1" and "A1-2". The per-payment builds pass
                                ' an empty path and Nothing for the purchase-order and vales data.
                                ' After the loop, oMaestraInfo.uuid holds the last suffix, while
                                ' oUUID keeps the original.
                                Dim oUUIDPago As String = oMaestraInfo.uuid
                                For iPago As Integer = 0 To ogPagosList.Count - 1
                                    Dim oDPagos As New List(Of CLS_Pago)
                                    oDPagos.Add(ogPagosList(iPago))
                                    If (iPago > 0) Then
                                        oMaestraInfo.uuid = String.Format("{0}-{1}", oUUIDPago, iPago.ToString())
                                        ocgComprobanteInfo.UUID = String.Format("{0}-{1}", oUUIDPago, iPago.ToString())
                                    End If

                                    Dim oErrorPagos As String = oMaestraDAL.BuildDataBooksG(oMaestraInfo, ocgComprobanteInfo, TrasladosList, RetencionesList, oDPagos, ComplementoComercioExterior, "", Nothing, Nothing)

                                    If Not String.IsNullOrEmpty(oErrorPagos) Then
                                        Throw New Exception(oErrorPagos)
                                    End If

                                Next
                            End If
                        End If

#Region "Nomina"
                        Dim ogReciboBAL As New CLS_ReciboBAL
                        Dim ocomprobante As New cfdv3_2.Comprobante()
                        Dim onomina12List As New List(Of CFDLib.Entities.Complementos.Nomina12.NominaEntity)
                        Dim onominaIC As New CFDLib.Entities.NominaEntity()
                        ' Payroll handling runs only when Origen equals "Recibos de Nómina". It
                        ' reads the same file again and adds receipt rows. For each payroll
                        ' complement after the first, it also adds master, comprobante and detail
                        ' rows.
                        If (oMaestraInfo.Origen = "Recibos de Nómina") Then
                            If oVersionCm = "3.3" Then
                                ' The payroll readers take a 3.2 model, so a 3.3 file is mapped
                                ' into one. The complement nodes, issuer, receiver, series, folio,
                                ' currency, payment fields, totals and concepts are copied. Every
                                ' part of the receiver address is set to an empty string, and the
                                ' 3.3 unit key goes into the 3.2 unit field.
                                ocomprobante.Complemento = New cfdv3_2.ComprobanteComplemento()
                                ocomprobante.Complemento.Any = occ_3_3.Complemento.Any
                                ocomprobante.Emisor = New cfdv3_2.ComprobanteEmisor()
                                ocomprobante.Emisor.rfc = occ_3_3.Emisor.Rfc
                                ocomprobante.Emisor.nombre = occ_3_3.Emisor.Nombre
                                ocomprobante.Receptor = New cfdv3_2.ComprobanteReceptor()
                                ocomprobante.Receptor.rfc = occ_3_3.Receptor.Rfc
                                ocomprobante.Receptor.nombre = occ_3_3.Receptor.Nombre
                                ocomprobante.Receptor.Domicilio = New cfdv3_2.t_Ubicacion()
                                ocomprobante.Receptor.Domicilio.calle = ""
                                ocomprobante.Receptor.Domicilio.noExterior = ""
                                ocomprobante.Receptor.Domicilio.noInterior = ""
                                ocomprobante.Receptor.Domicilio.referencia = ""
                                ocomprobante.Receptor.Domicilio.colonia = ""
                                ocomprobante.Receptor.Domicilio.localidad = ""
                                ocomprobante.Receptor.Domicilio.municipio = ""
                                ocomprobante.Receptor.Domicilio.estado = ""
                                ocomprobante.Receptor.Domicilio.pais = ""
                                ocomprobante.Receptor.Domicilio.codigoPostal = ""
                                ocomprobante.serie = occ_3_3.Serie
                                ocomprobante.folio = occ_3_3.Folio
                                ocomprobante.Moneda = occ_3_3.Moneda
                                ocomprobante.TipoCambio = occ_3_3.TipoCambio.ToString()
                                ocomprobante.metodoDePago = occ_3_3.MetodoPago
                                ocomprobante.condicionesDePago = occ_3_3.CondicionesDePago
                                ocomprobante.formaDePago = occ_3_3.FormaPago
                                ocomprobante.subTotal = occ_3_3.SubTotal
                                ocomprobante.total = occ_3_3.Total
                                ocomprobante.Conceptos = New List(Of cfdv3_2.ComprobanteConcepto)()
                                ' Conceptos(0) is read right after this loop and again in the
                                ' header update. A document with no concepts therefore throws here
                                ' and ends in the Catch.
                                For Each item As cfdv3_3.ComprobanteConcepto In occ_3_3.Conceptos
                                    Dim ocpto As New cfdv3_2.ComprobanteConcepto
                                    ocpto.cantidad = item.Cantidad
                                    ocpto.descripcion = item.Descripcion
                                    ocpto.importe = item.Importe
                                    ocpto.noIdentificacion = item.NoIdentificacion
                                    ocpto.unidad = item.ClaveUnidad
                                    ocpto.valorUnitario = item.ValorUnitario
                                    ocomprobante.Conceptos.Add(ocpto)
                                Next
                                ocomprobante.Conceptos(0).descripcion = occ_3_3.Conceptos(0).Descripcion
                            Else
                                ' A 3.2 file reuses the model already loaded above, including its
                                ' complement nodes.
                                ocomprobante = ocomprobante_3_2
                            End If

                            Dim ds_xml As DataSet = New DataSet()
                            ' The file is read into a DataSet with DTD processing prohibited and
                            ' no resolver, so external entities are not fetched. DataSet.ReadXml
                            ' turns elements into tables and attributes into columns, which is how
                            ' the "Nomina" table and its "Version" column appear.
                            Using oNominaReader As XmlReader = XmlReader.Create(oFullXMLPath, New XmlReaderSettings() With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})
                                ds_xml.ReadXml(oNominaReader)
                            End Using
                            Dim NominaList As List(Of CLS_BookDataset) = New List(Of CLS_BookDataset)
                            Dim NominaVersion = String.Empty
                            ' NominaList stays empty, and no receipt rows are made, when there is
                            ' no Nomina table, it has no rows, or it has no Version column.
                            ' Version "1.2" can yield several book datasets from one file. Any
                            ' other value is handled as 1.1 with a single dataset.
                            If (ds_xml IsNot Nothing And ds_xml.Tables.Contains("Nomina") And ds_xml.Tables("Nomina").Rows.Count > 0) Then
                                If (ds_xml.Tables("Nomina").Columns.Contains("Version")) Then
                                    If (ds_xml.Tables("Nomina").Rows(0)("Version").ToString() = "1.2") Then
                                        NominaVersion = "1.2"
                                        NominaList = ogReciboBAL.GetNomina12BookDataSet_List(oFullXMLPath, ocomprobante, oMaestraInfo.uuid)
                                    Else
                                        NominaVersion = "1.1"
                                        Dim Nomina As CLS_BookDataset = ogReciboBAL.GetNominaBookDataSet(oFullXMLPath, ocomprobante, oMaestraInfo.uuid)
                                        NominaList.Add(Nomina)
                                    End If
                                End If
                            End If

                            '12/01/2021 soporte para varias nominas en un solo recibo.
                            If (NominaList.Count > 0) Then
                                ' contBuc counts the payroll complements. At 0 it marks the
                                ' complement that reuses the rows BuildDataBooksG already made.
                                ' Each later complement gets new master, comprobante and detail
                                ' rows and a suffixed UUID.
                                Dim contBuc As Integer = 0
                                For Each bookDS As CLS_BookDataset In NominaList
                                    ' The key, payment date and period come from the first header
                                    ' row of each dataset. For later complements, the hyphen-free
                                    ' UUID inside the key gets the counter appended: with uuid
                                    ' "AB-12" and contBuc 1, "AB12" in the key becomes "AB121". A
                                    ' key that does not contain that text is left unchanged.
                                    Dim oClaveNomina As String = If(Not String.IsNullOrEmpty(bookDS.HeaderTable.Rows(0)("ClaveNomina").ToString()), bookDS.HeaderTable.Rows(0)("ClaveNomina").ToString(), String.Empty)
                                    If contBuc > 0 Then
                                        oClaveNomina = oClaveNomina.Replace(oMaestraInfo.uuid.Replace("-", ""), String.Format("{0}{1}", oMaestraInfo.uuid.Replace("-", ""), contBuc.ToString()))
                                    End If
                                    ' An empty FechaPago stays empty. Otherwise it is parsed and
                                    ' written back as "yyyy-MM-dd H:mm:ss", the same text format
                                    ' used for FHA_ALTA.
                                    Dim vFechaPago As String = If(String.IsNullOrEmpty(bookDS.HeaderTable.Rows(0)("FechaPago").ToString()), String.Empty, Convert.ToDateTime(bookDS.HeaderTable.Rows(0)("FechaPago")).ToString("yyyy-MM-dd H:mm:ss"))
                                    Dim vPeriodicidadPago As String = If(String.IsNullOrEmpty(bookDS.HeaderTable.Rows(0)("PeriodicidadPago").ToString()), String.Empty, bookDS.HeaderTable.Rows(0)("PeriodicidadPago").ToString())
                                    ' Each header row of the dataset becomes one receipt row.
                                    ' Columns missing from the source are written as DBNull, so
                                    ' receipt datasets that lack some fields still fit the single
                                    ' receipt table.
                                    For Each ogrv_row As DataRow In bookDS.HeaderTable.Rows
                                        Dim ogrNewRow As DataRow = ogReciboDT.NewRow()
                                        ' Receipt ids come from IdRecibo, which is raised after
                                        ' each added row. Receipts from several complements in one
                                        ' file therefore get consecutive NUM_DOC values.
                                        ogrNewRow("NUM_DOC") = oMaestraDAL.IdRecibo
                                        ogrNewRow("CVE_BLOQ") = 0
                                        ogrNewRow("FHA_ALTA") = Date.Now.ToString("yyyy-MM-dd H:mm:ss")
                                        ogrNewRow("USUARIO") = gUsuario.Iniciales
                                        ogrNewRow("NUMDOCPADRE") = 0
                                        ogrNewRow("BLQPADRE") = 0
                                        ogrNewRow("CONT_ENC") = 1
                                        ogrNewRow("ClaveNomina") = oClaveNomina
                                        ogrNewRow("ComprobanteBookId") = 0
                                        'El comprobante se inserta despues de este bloque de codigo, por eso se toma el Id -1.
                                        ogrNewRow("ComprobanteId") = oMaestraDAL.IdComprobante - If(contBuc = 0, 1, 0)
                                        'en caso de no existir asigna nulo.
                                        ogrNewRow("TipoNomina") = If(ogrv_row.Table.Columns.Contains("TipoNomina"), ogrv_row.Item("TipoNomina"), DBNull.Value)
                                        ogrNewRow("EmisorCurp") = If(ogrv_row.Table.Columns.Contains("EmisorCurp"), ogrv_row.Item("EmisorCurp"), DBNull.Value)
                                        ogrNewRow("Sindicalizado") = If(ogrv_row.Table.Columns.Contains("Sindicalizado"), ogrv_row.Item("Sindicalizado"), DBNull.Value)
                                        ogrNewRow("ClaveEntFed") = If(ogrv_row.Table.Columns.Contains("ClaveEntFed"), ogrv_row.Item("ClaveEntFed"), DBNull.Value)
                                        ogrNewRow("SubRFCLabora") = If(ogrv_row.Table.Columns.Contains("SubRFCLabora"), ogrv_row.Item("SubRFCLabora"), DBNull.Value)
                                        ogrNewRow("TipoOtroPago") = If(ogrv_row.Table.Columns.Contains("TipoOtroPago"), ogrv_row.Item("TipoOtroPago"), DBNull.Value)
                                        ogrNewRow("OtroPagoClave") = If(ogrv_row.Table.Columns.Contains("OtroPagoClave"), ogrv_row.Item("OtroPagoClave"), DBNull.Value)
                                        ogrNewRow("Version") = If(ogrv_row.Table.Columns.Contains("Version"), ogrv_row.Item("Version"), DBNull.Value)
                                        ogrNewRow("Series_Folios") = If(ogrv_row.Table.Columns.Contains("Series_Folios"), ogrv_row.Item("Series_Folios"), DBNull.Value)
                                        ogrNewRow("ConceptoPago") = If(ogrv_row.Table.Columns.Contains("ConceptoPago"), ogrv_row.Item("ConceptoPago"), DBNull.Value)
                                        ogrNewRow("FormaPago") = If(ogrv_row.Table.Columns.Contains("FormaPago"), ogrv_row.Item("FormaPago"), DBNull.Value)
                                        ogrNewRow("CondicionesDePago") = If(ogrv_row.Table.Columns.Contains("CondicionesDePago"), ogrv_row.Item("CondicionesDePago"), DBNull.Value)
                                        ogrNewRow("MetodoPago") = If(ogrv_row.Table.Columns.Contains("MetodoPago"), ogrv_row.Item("MetodoPago"), DBNull.Value)
                                        ogrNewRow("ErrorMessage") = If(ogrv_row.Table.Columns.Contains("ErrorMessage"), ogrv_row.Item("ErrorMessage"), DBNull.Value)
                                        ogrNewRow("NoInterior") = If(ogrv_row.Table.Columns.Contains("NoInterior"), ogrv_row.Item("NoInterior"), DBNull.Value)
                                        ogrNewRow("IdOperation") = If(ogrv_row.Table.Columns.Contains("IdOperation"), ogrv_row.Item("IdOperation"), DBNull.Value)
                                        ogrNewRow("Folio") = If(ogrv_row.Table.Columns.Contains("Folio"), ogrv_row.Item("Folio"), DBNull.Value)
                                        ogrNewRow("TipoRegimen") = If(ogrv_row.Table.Columns.Contains("TipoRegimen"), ogrv_row.Item("TipoRegimen"), DBNull.Value)
                                        ogrNewRow("TipoPercepcion_Deduccion") = If(ogrv_row.Table.Columns.Contains("TipoPercepcion_Deduccion"), ogrv_row.Item("TipoPercepcion_Deduccion"), DBNull.Value)
                                        ogrNewRow("TipoMovimiento") = If(ogrv_row.Table.Columns.Contains("TipoMovimiento"), ogrv_row.Item("TipoMovimiento"), DBNull.Value)
                                        ogrNewRow("TipoJornada") = If(ogrv_row.Table.Columns.Contains("TipoJornada"), ogrv_row.Item("TipoJornada"), DBNull.Value)
                                        ogrNewRow("TipoHorasExtra") = If(ogrv_row.Table.Columns.Contains("TipoHorasExtra"), ogrv_row.Item("TipoHorasExtra"), DBNull.Value)
                                        ogrNewRow("TipoContrato") = If(ogrv_row.Table.Columns.Contains("TipoContrato"), ogrv_row.Item("TipoContrato"), DBNull.Value)
                                        ogrNewRow("Sucursal") = If(ogrv_row.Table.Columns.Contains("Sucursal"), ogrv_row.Item("Sucursal"), DBNull.Value)
                                        ogrNewRow("Serie") = If(ogrv_row.Table.Columns.Contains("Serie"), ogrv_row.Item("Serie"), DBNull.Value)
                                        ogrNewRow("RiesgoPuesto") = If(ogrv_row.Table.Columns.Contains("RiesgoPuesto"), ogrv_row.Item("RiesgoPuesto"), DBNull.Value)
                                        ogrNewRow("RFC") = If(ogrv_row.Table.Columns.Contains("RFC"), ogrv_row.Item("RFC"), DBNull.Value)
                                        ogrNewRow("RegistroPatronal") = If(ogrv_row.Table.Columns.Contains("RegistroPatronal"), ogrv_row.Item("RegistroPatronal"), DBNull.Value)
                                        ogrNewRow("RfcPatronOrigen") = If(ogrv_row.Table.Columns.Contains("RfcPatronOrigen"), ogrv_row.Item("RfcPatronOrigen"), DBNull.Value)
                                        ogrNewRow("Referencia") = If(ogrv_row.Table.Columns.Contains("Referencia"), ogrv_row.Item("Referencia"), DBNull.Value)
                                        ogrNewRow("RazonSocial") = If(ogrv_row.Table.Columns.Contains("RazonSocial"), ogrv_row.Item("RazonSocial"), DBNull.Value)
                                        ogrNewRow("Puesto") = If(ogrv_row.Table.Columns.Contains("Puesto"), ogrv_row.Item("Puesto"), DBNull.Value)
                                        ogrNewRow("PeriodicidadPago") = If(ogrv_row.Table.Columns.Contains("PeriodicidadPago"), ogrv_row.Item("PeriodicidadPago"), DBNull.Value)
                                        ogrNewRow("Pais") = If(ogrv_row.Table.Columns.Contains("Pais"), ogrv_row.Item("Pais"), DBNull.Value)
                                        ogrNewRow("NumSeguridadSocial") = If(ogrv_row.Table.Columns.Contains("NumSeguridadSocial"), ogrv_row.Item("NumSeguridadSocial"), DBNull.Value)
                                        ogrNewRow("NumEmpleado") = If(ogrv_row.Table.Columns.Contains("NumEmpleado"), ogrv_row.Item("NumEmpleado"), DBNull.Value)
                                        ogrNewRow("NoExterior") = If(ogrv_row.Table.Columns.Contains("NoExterior"), ogrv_row.Item("NoExterior"), DBNull.Value)
                                        ogrNewRow("NoControl") = If(ogrv_row.Table.Columns.Contains("NoControl"), ogrv_row.Item("NoControl"), DBNull.Value)
                                        ogrNewRow("Municipio") = If(ogrv_row.Table.Columns.Contains("Municipio"), ogrv_row.Item("Municipio"), DBNull.Value)
                                        ogrNewRow("Moneda") = If(ogrv_row.Table.Columns.Contains("Moneda"), ogrv_row.Item("Moneda"), DBNull.Value)
                                        ogrNewRow("Localidad") = If(ogrv_row.Table.Columns.Contains("Localidad"), ogrv_row.Item("Localidad"), DBNull.Value)
                                        ogrNewRow("Estado") = If(ogrv_row.Table.Columns.Contains("Estado"), ogrv_row.Item("Estado"), DBNull.Value)
                                        ogrNewRow("Email") = If(ogrv_row.Table.Columns.Contains("Email"), ogrv_row.Item("Email"), DBNull.Value)
                                        ogrNewRow("Departamento") = If(ogrv_row.Table.Columns.Contains("Departamento"), ogrv_row.Item("Departamento"), DBNull.Value)
                                        ogrNewRow("CURP") = If(ogrv_row.Table.Columns.Contains("CURP"), ogrv_row.Item("CURP"), DBNull.Value)
                                        ogrNewRow("Concepto") = If(ogrv_row.Table.Columns.Contains("Concepto"), ogrv_row.Item("Concepto"), DBNull.Value)
                                        ogrNewRow("Colonia") = If(ogrv_row.Table.Columns.Contains("Colonia"), ogrv_row.Item("Colonia"), DBNull.Value)
                                        ogrNewRow("CodigoPostal") = If(ogrv_row.Table.Columns.Contains("CodigoPostal"), ogrv_row.Item("CodigoPostal"), DBNull.Value)
                                        ogrNewRow("Clave") = If(ogrv_row.Table.Columns.Contains("Clave"), ogrv_row.Item("Clave"), DBNull.Value)
                                        ogrNewRow("CLABE") = If(ogrv_row.Table.Columns.Contains("CLABE"), ogrv_row.Item("CLABE"), DBNull.Value)
                                        ogrNewRow("Calle") = If(ogrv_row.Table.Columns.Contains("Calle"), ogrv_row.Item("Calle"), DBNull.Value)
                                        ogrNewRow("Banco") = If(ogrv_row.Table.Columns.Contains("Banco"), ogrv_row.Item("Banco"), DBNull.Value)
                                        ogrNewRow("CuentaBancaria") = If(ogrv_row.Table.Columns.Contains("CuentaBancaria"), ogrv_row.Item("CuentaBancaria"), DBNull.Value)
                                        ogrNewRow("Antiguedad") = If(ogrv_row.Table.Columns.Contains("Antiguedad"), ogrv_row.Item("Antiguedad"), DBNull.Value)
                                        ogrNewRow("OrigenRecurso") = If(ogrv_row.Table.Columns.Contains("OrigenRecurso"), ogrv_row.Item("OrigenRecurso"), DBNull.Value)
                                        ogrNewRow("OtroPagoConcepto") = If(ogrv_row.Table.Columns.Contains("OtroPagoConcepto"), ogrv_row.Item("OtroPagoConcepto"), DBNull.Value)
                                        ogrNewRow("FechaPago") = If(ogrv_row.Table.Columns.Contains("FechaPago"), ogrv_row.Item("FechaPago"), DBNull.Value)
                                        ogrNewRow("FechaInicioRelLaboral") = If(ogrv_row.Table.Columns.Contains("FechaInicioRelLaboral"), ogrv_row.Item("FechaInicioRelLaboral"), DBNull.Value)
                                        ' Only FechaInicioRelLaboral is normalised to "yyyy-MM-dd
                                        ' H:mm:ss"; the other date columns are copied as they
                                        ' came. The value is read from the source row, which has
                                        ' the column whenever the copied value is non-empty.
                                        If Not String.IsNullOrEmpty(ogrNewRow("FechaInicioRelLaboral").ToString()) Then
                                            ogrNewRow("FechaInicioRelLaboral") = Convert.ToDateTime(ogrv_row("FechaInicioRelLaboral")).ToString("yyyy-MM-dd H:mm:ss")
                                        End If
                                        ogrNewRow("FechaInicialPago") = If(ogrv_row.Table.Columns.Contains("FechaInicialPago"), ogrv_row.Item("FechaInicialPago"), DBNull.Value)
                                        ogrNewRow("FechaFinalPago") = If(ogrv_row.Table.Columns.Contains("FechaFinalPago"), ogrv_row.Item("FechaFinalPago"), DBNull.Value)
                                        ogrNewRow("IsInZalrevik") = If(ogrv_row.Table.Columns.Contains("IsInZalrevik"), ogrv_row.Item("IsInZalrevik"), DBNull.Value)
                                        ogrNewRow("IsCanceled") = If(ogrv_row.Table.Columns.Contains("IsCanceled"), ogrv_row.Item("IsCanceled"), DBNull.Value)
                                        ogrNewRow("IdBitacora") = If(ogrv_row.Table.Columns.Contains("IdBitacora"), ogrv_row.Item("IdBitacora"), DBNull.Value)
                                        ogrNewRow("Procesado") = If(ogrv_row.Table.Columns.Contains("Procesado"), ogrv_row.Item("Procesado"), DBNull.Value)
                                        ogrNewRow("Total") = If(ogrv_row.Table.Columns.Contains("Total"), ogrv_row.Item("Total"), DBNull.Value)
                                        ogrNewRow("TipoIncapacidad") = If(ogrv_row.Table.Columns.Contains("TipoIncapacidad"), ogrv_row.Item("TipoIncapacidad"), DBNull.Value)
                                        ogrNewRow("TipodeCambio") = If(ogrv_row.Table.Columns.Contains("TipodeCambio"), ogrv_row.Item("TipodeCambio"), DBNull.Value)
                                        ogrNewRow("Subtotal") = If(ogrv_row.Table.Columns.Contains("Subtotal"), ogrv_row.Item("Subtotal"), DBNull.Value)
                                        ogrNewRow("SalarioDiarioIntegrado") = If(ogrv_row.Table.Columns.Contains("SalarioDiarioIntegrado"), ogrv_row.Item("SalarioDiarioIntegrado"), DBNull.Value)
                                        ogrNewRow("SalarioBaseCotApor") = If(ogrv_row.Table.Columns.Contains("SalarioBaseCotApor"), ogrv_row.Item("SalarioBaseCotApor"), DBNull.Value)
                                        ogrNewRow("NumDiasPagados") = If(ogrv_row.Table.Columns.Contains("NumDiasPagados"), ogrv_row.Item("NumDiasPagados"), DBNull.Value)
                                        ogrNewRow("IVAImporte") = If(ogrv_row.Table.Columns.Contains("IVAImporte"), ogrv_row.Item("IVAImporte"), DBNull.Value)
                                        ogrNewRow("ImportePagadoHorasExtra") = If(ogrv_row.Table.Columns.Contains("ImportePagadoHorasExtra"), ogrv_row.Item("ImportePagadoHorasExtra"), DBNull.Value)
                                        ogrNewRow("ImporteGravado") = If(ogrv_row.Table.Columns.Contains("ImporteGravado"), ogrv_row.Item("ImporteGravado"), DBNull.Value)
                                        ogrNewRow("ImporteExento") = If(ogrv_row.Table.Columns.Contains("ImporteExento"), ogrv_row.Item("ImporteExento"), DBNull.Value)
                                        ogrNewRow("HorasExtra") = If(ogrv_row.Table.Columns.Contains("HorasExtra"), ogrv_row.Item("HorasExtra"), DBNull.Value)
                                        ogrNewRow("DiasIncapacidad") = If(ogrv_row.Table.Columns.Contains("DiasIncapacidad"), ogrv_row.Item("DiasIncapacidad"), DBNull.Value)
                                        ogrNewRow("DiasHorasExtra") = If(ogrv_row.Table.Columns.Contains("DiasHorasExtra"), ogrv_row.Item("DiasHorasExtra"), DBNull.Value)
                                        ogrNewRow("DescuentoIncapacidad") = If(ogrv_row.Table.Columns.Contains("DescuentoIncapacidad"), ogrv_row.Item("DescuentoIncapacidad"), DBNull.Value)
                                        ogrNewRow("MontoRecursoPropio") = If(ogrv_row.Table.Columns.Contains("MontoRecursoPropio"), ogrv_row.Item("MontoRecursoPropio"), DBNull.Value)
                                        ogrNewRow("SubPorcentajeTiempo") = If(ogrv_row.Table.Columns.Contains("SubPorcentajeTiempo"), ogrv_row.Item("SubPorcentajeTiempo"), DBNull.Value)
                                        ogrNewRow("AccionValorMercado") = If(ogrv_row.Table.Columns.Contains("AccionValorMercado"), ogrv_row.Item("AccionValorMercado"), DBNull.Value)
                                        ogrNewRow("AccionPrecioAlOtorgarse") = If(ogrv_row.Table.Columns.Contains("AccionPrecioAlOtorgarse"), ogrv_row.Item("AccionPrecioAlOtorgarse"), DBNull.Value)
                                        ogrNewRow("JubTotalPagado") = If(ogrv_row.Table.Columns.Contains("JubTotalPagado"), ogrv_row.Item("JubTotalPagado"), DBNull.Value)
                                        ogrNewRow("JubTotalParcialidad") = If(ogrv_row.Table.Columns.Contains("JubTotalParcialidad"), ogrv_row.Item("JubTotalParcialidad"), DBNull.Value)
                                        ogrNewRow("JubMontoDiario") = If(ogrv_row.Table.Columns.Contains("JubMontoDiario"), ogrv_row.Item("JubMontoDiario"), DBNull.Value)
                                        ogrNewRow("JubIngresoAcumulable") = If(ogrv_row.Table.Columns.Contains("JubIngresoAcumulable"), ogrv_row.Item("JubIngresoAcumulable"), DBNull.Value)
                                        ogrNewRow("JubIngresoNoAcumulable") = If(ogrv_row.Table.Columns.Contains("JubIngresoNoAcumulable"), ogrv_row.Item("JubIngresoNoAcumulable"), DBNull.Value)
                                        ogrNewRow("SepTotalPagado") = If(ogrv_row.Table.Columns.Contains("SepTotalPagado"), ogrv_row.Item("SepTotalPagado"), DBNull.Value)
                                        ogrNewRow("SepNumAniosServicio") = If(ogrv_row.Table.Columns.Contains("SepNumAniosServicio"), ogrv_row.Item("SepNumAniosServicio"), DBNull.Value)
                                        ogrNewRow("SepUltimoSueldoMensOrd") = If(ogrv_row.Table.Columns.Contains("SepUltimoSueldoMensOrd"), ogrv_row.Item("SepUltimoSueldoMensOrd"), DBNull.Value)
                                        ogrNewRow("SepIngresoAcumulable") = If(ogrv_row.Table.Columns.Contains("SepIngresoAcumulable"), ogrv_row.Item("SepIngresoAcumulable"), DBNull.Value)
                                        ogrNewRow("SepIngresoNoAcumulable") = If(ogrv_row.Table.Columns.Contains("SepIngresoNoAcumulable"), ogrv_row.Item("SepIngresoNoAcumulable"), DBNull.Value)
                                        ogrNewRow("OtroPagoImporte") = If(ogrv_row.Table.Columns.Contains("OtroPagoImporte"), ogrv_row.Item("OtroPagoImporte"), DBNull.Value)
                                        ogrNewRow("OtroPagoSubsidioCausado") = If(ogrv_row.Table.Columns.Contains("OtroPagoSubsidioCausado"), ogrv_row.Item("OtroPagoSubsidioCausado"), DBNull.Value)
                                        ogrNewRow("CompensacionSaldoAFavor") = If(ogrv_row.Table.Columns.Contains("CompensacionSaldoAFavor"), ogrv_row.Item("CompensacionSaldoAFavor"), DBNull.Value)
                                        ogrNewRow("CompensacionAnio") = If(ogrv_row.Table.Columns.Contains("CompensacionAnio"), ogrv_row.Item("CompensacionAnio"), DBNull.Value)
                                        ogrNewRow("CompensacionRemanenteSalFav") = If(ogrv_row.Table.Columns.Contains("CompensacionRemanenteSalFav"), ogrv_row.Item("CompensacionRemanenteSalFav"), DBNull.Value)
                                        ogrNewRow("DeduccionImporte") = If(ogrv_row.Table.Columns.Contains("DeduccionImporte"), ogrv_row.Item("DeduccionImporte"), DBNull.Value)
                                        ogrNewRow("ImporteMonetario") = If(ogrv_row.Table.Columns.Contains("ImporteMonetario"), ogrv_row.Item("ImporteMonetario"), DBNull.Value)
                                        ogReciboDT.Rows.Add(ogrNewRow)
                                        oMaestraDAL.IdRecibo += 1
                                    Next

                                    'Insert reference to NominaComprobanteEncId
                                    If contBuc > 0 Then
                                        ' A later complement needs its own master row.
                                        ' AddGenericRowG receives the master table and IdMaestra -
                                        ' 1, the id of the latest master row. The code below
                                        ' expects the new row at position IdMaestra from before
                                        ' the increment, which is the position Rows(IdMaestra - 1)
                                        ' reaches after the counter is raised.
                                        oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows.Add(oMaestraDAL.AddGenericRowG(oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent, oMaestraDAL.IdMaestra - 1))
                                        oMaestraDAL.IdMaestra += 1
                                        ' Worked example with one comprobante already built
                                        ' (IdComprobante 1, its row at position 0) and contBuc 1.
                                        ' The receipt rows got ComprobanteId 1. A new header row
                                        ' is added with id 0 passed in. Each detail row with
                                        ' NUM_DOC 0 is copied field by field and gets NUM_DOC 1.
                                        ' The counter then moves to 2, and Rows(1) gets the new
                                        ' master id and UUID "uuid-1".
                                        oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows.Add(oMaestraDAL.AddGenericRowG(oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent, oMaestraDAL.IdComprobante - 1))
                                        ' Select returns an array of the previous comprobante's
                                        ' detail rows, taken before any copies are added. The
                                        ' copies made in this loop are therefore not picked up and
                                        ' copied again.
                                        Dim existingRows() As DataRow = oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Select(String.Format("NUM_DOC={0}", oMaestraDAL.IdComprobante - 1))
                                        For iRow As Integer = 0 To existingRows.Length - 1
                                            Dim newRowDET As DataRow = oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.NewRow()
                                            For Each oColDET As DataColumn In oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Columns
                                                newRowDET(oColDET.ColumnName) = existingRows(iRow)(oColDET.ColumnName)
                                            Next
                                            oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Add(newRowDET)
                                            ' The copy is the last row of the table, the one just
                                            ' added. It is edited there to point to the new
                                            ' comprobante id.
                                            oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows(oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Count - 1).BeginEdit()
                                            oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows(oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Count - 1)("NUM_DOC") = oMaestraDAL.IdComprobante
                                            oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows(oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Count - 1).EndEdit()
                                        Next

                                        oMaestraDAL.IdComprobante += 1

                                        ' Rows(IdComprobante - 1) is the header row added above
                                        ' only as long as a row's position equals its id. This
                                        ' step links the new comprobante to the new master row and
                                        ' gives it the suffixed UUID.
                                        oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(oMaestraDAL.IdComprobante - 1).BeginEdit()
                                        oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(oMaestraDAL.IdComprobante - 1)("IdgMaestra") = oMaestraDAL.IdMaestra - 1
                                        'UUID
                                        oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(oMaestraDAL.IdComprobante - 1)("UUID") = String.Format("{0}-{1}", oMaestraInfo.uuid, contBuc.ToString())
                                        oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(oMaestraDAL.IdComprobante - 1).EndEdit()
                                    End If

                                    'update header
                                    oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows(oMaestraDAL.IdMaestra - 1).BeginEdit()
                                    'ClaveNomina
                                    oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows(oMaestraDAL.IdMaestra - 1)("ClaveNomina") = oClaveNomina
                                    'TipoNomina
                                    oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows(oMaestraDAL.IdMaestra - 1)("TipoNomina") = ocomprobante.Conceptos(0).descripcion
                                    'FechaPago
                                    oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows(oMaestraDAL.IdMaestra - 1)("FechaPago") = vFechaPago
                                    'PeriodicidadPago
                                    oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows(oMaestraDAL.IdMaestra - 1)("PeriodicidadPago") = vPeriodicidadPago
                                    'UUID
                                    If contBuc > 0 Then
                                        ' The master row at IdMaestra - 1 has just received the
                                        ' key, the first concept's description as TipoNomina, and
                                        ' the payment date and period. For contBuc 0 that is the
                                        ' row BuildDataBooksG made, and it keeps its UUID. Only
                                        ' later complements get the same suffix as their
                                        ' comprobante.
                                        oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows(oMaestraDAL.IdMaestra - 1)("UUID") = String.Format("{0}-{1}", oMaestraInfo.uuid, contBuc.ToString())
                                    End If

                                    oMaestraDAL.BooksList.Find(Function(x) x.BookName = oMaestraDAL.BookName).DataContent.Rows(oMaestraDAL.IdMaestra - 1).EndEdit()
                                    ' Raised once per dataset, after the receipt rows and the
                                    ' header update. This gives the next dataset the suffix and
                                    ' ComprobanteId offset it needs.
                                    contBuc += 1
                                Next

                            End If
#End Region

                        End If

                        ' oUUID was captured before any payment or payroll suffix, so the list
                        ' holds the document's original UUID. Reaching this line is what allows
                        ' InsertBooksG to run after the Finally block.
                        oListaUUID.Add(oUUID)


                        Dim oAddComponentsBAL As New CLS_AdditionalComponentsBAL
                        Try
                            ' These extra books are filled from the form's datasets after the UUID
                            ' has been listed. An error here is discarded, so it does not turn an
                            ' otherwise built document into a failure.
                            oAddComponentsBAL.FillAdditionalBooks(oMaestraInfo.Origen, oFullXMLPath, ClientsDataset, SuppliersDataset, TrabajadorDataset, ProductDataset, SupplierProductDataset, TrabajadorProductDataset)
                        Catch ex As Exception
                            'If this fails, do not tire.
                        End Try
                    Else
                        Throw New Exception("El archivo no es un comprobante válido")
                    End If

                Catch ex As Exception
                    ' The Catch keeps at most 100 characters of the message, with "..." added by
                    ' StringLimit, and passes the result through sqlEscape. A non-empty
                    ' oErrorString is what tells the Finally block that this attempt failed.
                    oErrorString = sqlEscape(ex.Message.StringLimit(100, "..."))
                    ocgDR("ResultMessage") = oErrorString 'Descripción del error

                Finally
                    ' The Finally block runs on success and on each failure inside the inner Try,
                    ' so each attempt that got past ImportDocument is logged. The new row takes
                    ' its NUM_DOC from IdBitacora.
                    Dim oBitacoraDR As DataRow = oMaestraDAL.BooksList.Find(Function(x) x.BookName = "gBitacora").DataContent.NewRow()
                    oBitacoraDR("NUM_DOC") = oMaestraDAL.IdBitacora
                    ' Success is marked before the books are written. If InsertBooksG fails later,
                    ' its message replaces "Importado ok" in the status row and is saved again
                    ' through the same log object.
                    If String.IsNullOrEmpty(oErrorString) Then oBitacoraDR("IdgMaestra") = oMaestraDAL.IdMaestra - 1 'La tabla NO está vacía y se agrega + 1
                    ''************************************************************************************
                    If String.IsNullOrEmpty(oErrorString) Then ocgDR("ResultMessage") = "Importado ok" '* 'Se importó el archivoen BD
                    ''************************************************************************************
                    If (oBitacoraInfo Is Nothing) Then oBitacoraInfo = New CLS_BitacoraInfo()
                    ' Each field falls back to fixed placeholder text when the status row holds
                    ' DBNull. Both dates keep only the day, without the time.
                    oBitacoraInfo.FileName = If(Not IsDBNull(ocgDR("FileName")), ocgDR("FileName"), "Archivo Invalido")
                    oBitacoraInfo.FechaImportacion = Now.Date
                    oBitacoraInfo.XML = If(Not IsDBNull(ocgDR("XML")), ocgDR("XML"), "No se reconoce como archivo válido.")
                    oBitacoraInfo.FullFileName = If(Not IsDBNull(ocgDR("FullFileName")), ocgDR("FullFileName"), "Archivo Invalido")
                    oBitacoraInfo.Origen = If(Not IsDBNull(ocgDR("Origen")), ocgDR("Origen"), "Desconocido")
                    oBitacoraInfo.FechaDeEvento = Now.Date
                    ' The logged message is whatever ResultMessage holds at this moment:
                    ' "Importado ok" or the trimmed, escaped error.
                    oBitacoraInfo.Message = ocgDR("ResultMessage")
                    oBitacoraInfo.Usuario = gUsuario.Login
                    oBitacoraInfo.Evento = "Importación"
                    ' The log is saved here, before InsertBooksG runs, so a logged "Importado ok"
                    ' can come before a failed insert. The later save below records that failure.
                    oBitacoraBAL.Save(oBitacoraInfo)

                    ' Runs for failed attempts too, whenever the status row has a non-empty
                    ' Origen. The flags are passed as a list by position, so their order must stay
                    ' in step with what FillAdditionalBooks reads. A failure here puts the full
                    ' exception text in ResultMessage after the log above was already saved.
                    If Not IsDBNull(ocgDR("Origen")) AndAlso Not String.IsNullOrEmpty(ocgDR("Origen")) Then
                        Try
                            Dim CheckedBooks As New List(Of Boolean)
                            CheckedBooks.Add(ClienteCheckEdit.Checked)
                            CheckedBooks.Add(ProveedorCheckEdit.Checked)
                            CheckedBooks.Add(TrabajadorCheckEdit.Checked)
                            CheckedBooks.Add(ProductoCheckEdit.Checked)
                            CheckedBooks.Add(ProdProveedorCheckEdit.Checked)
                            CheckedBooks.Add(ProdTrabajadorCheckEdit.Checked)
                            Dim oAddComponentsBAL As New CLS_AdditionalComponentsBAL
                            oAddComponentsBAL.FillAdditionalBooks(ocgDR("Origen"), ocgDR("FullFileName"), CheckedBooks)
                        Catch ex As Exception
                            'If this fails, do not tire.
                            ocgDR("ResultMessage") = ex.ToString()
                        End Try
                    End If

                End Try

                ' All registered books are written in one InsertBooksG call, and only when the
                ' inner block reached the UUID list. An empty result means success. Any other
                ' string is the error text, which is copied to the status row and saved to the
                ' log.
                Dim ocgmXML As String = If(oListaUUID.Count > 0, oMaestraDAL.InsertBooksG(), String.Empty)
                If Not String.IsNullOrEmpty(ocgmXML) Then
                    ocgDR("ResultMessage") = ocgmXML
                    oBitacoraInfo.Message = ocgmXML
                    oBitacoraBAL.Save(oBitacoraInfo)
                End If
                ' SAT status validation runs only after a successful insert and only when its
                ' check box is ticked. It receives the master schema table fetched at the start.
                If String.IsNullOrEmpty(ocgmXML) AndAlso ChkEValidaEstatusSAT.Checked Then
                    'Se inserta valida esstatus SAT
                    ValidarDocumentosBULK(oMaestraDT)
                End If

            End If

        Catch ex As Exception
            ' The fallback log entry uses only FilePath, with fixed text for the XML and origin,
            ' because the status row may not exist when the error was thrown. Its message is cut
            ' and escaped as in the inner Catch. Any failure while saving it is swallowed, so the
            ' method returns normally.
            Try
                Dim oErrorBitacoraInfo As New CLS_BitacoraInfo
                oErrorBitacoraInfo.FileName = If(String.IsNullOrEmpty(FilePath), "Archivo Invalido", Path.GetFileName(FilePath))
                oErrorBitacoraInfo.FechaImportacion = Now.Date
                oErrorBitacoraInfo.XML = "No se reconoce como archivo válido."
                oErrorBitacoraInfo.FullFileName = If(String.IsNullOrEmpty(FilePath), "Archivo Invalido", FilePath)
                oErrorBitacoraInfo.Origen = "Desconocido"
                oErrorBitacoraInfo.FechaDeEvento = Now.Date
                oErrorBitacoraInfo.Message = sqlEscape(ex.Message.StringLimit(100, "..."))
                oErrorBitacoraInfo.Usuario = gUsuario.Login
                oErrorBitacoraInfo.Evento = "Importación"
                Dim oErrorBitacoraBAL As New CLS_BitacoraBAL
                oErrorBitacoraBAL.Save(oErrorBitacoraInfo)
            Catch
            End Try
        End Try

    End Sub

End Class
