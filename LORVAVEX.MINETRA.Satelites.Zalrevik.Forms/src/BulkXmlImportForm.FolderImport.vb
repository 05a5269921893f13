' Imports XML comprobantes from a folder into the database in batches for the bulk import form.
' For each batch, the code first collects every file's UUID and runs one lookup that returns the
' UUIDs already stored. Each remaining file then goes through ImportDocument, a duplicate check
' and a validity check. Its rows are built into the books held by one CLS_gMaestraDAL, which
' InsertBooksG writes at the end of the batch. Version "3.3" and all other versions take separate
' loading and tax paths, and payment complements or payroll receipts can add extra rows with
' suffixed UUIDs.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms
Imports System.IO
Imports System.Xml
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.PROCNASA

Partial Public Class BulkXmlImportForm
    Inherits eBookGeneralRibbonForm

#Region "Importacion"
    ''' <summary>
    ''' Imports every *.xml file under Directorio, subfolders included, whose creation time
    ''' falls in the form's date range. Files are handled in batches of 100. For each batch the
    ''' method reads the UUIDs, looks them up in the database, builds rows for each file, writes
    ''' one log entry per file, inserts the batch, and can then run the status check. Any
    ''' exception that leaves the per-file Try ends the whole import in the outer Catch, which
    ''' saves a log entry for the folder with its message.
    ''' </summary>
    Private Sub ImportarXMLBULK(ByVal Directorio As String, ByVal MoveXML As Boolean)
        ' The schema tables and helper objects below are fetched once per call and used by every
        ' batch. Only the CLS_gMaestraDAL that holds the built rows is created anew for each
        ' batch.
        Try
            Dim newPath As String = String.Empty
            Dim NewUUID As String = String.Empty

            Dim Finished As Boolean = False
            Dim NewBitacora As New CLS_BitacoraInfo
            Dim BitacoraBAL As New CLS_BitacoraBAL
            Dim gMaestraInfo As New CLS_gMaestraInfo
            Dim gMaestraBAL As New CLS_gMaestraBAL
            Dim gMaestraDAL As New CLS_gMaestraDAL
            Dim gComprobanteDAL As New CLS_gComprobanteDAL

            Dim CompaniaBAL As New CLS_CompaniaBAL
            Dim CompaniaInfo As New CLS_CompaniaInfo
            ' The company info is read once here and handed as FacturakInfo to each per-file
            ' CLS_IoXMLBAL, so every file in the run gets the same company data.
            CompaniaInfo = CompaniaBAL.GetCompaniaInfo


            ' The second argument of GetTableSchemaG picks a table within a book. The comprobante
            ' and ValesDeDespensa books are read twice, with "1" and with "2", and the "2" tables
            ' are registered below as their detail books.
            Dim gMaestraDT As DataTable
            Dim gComprobanteENC As DataTable
            Dim gComprobanteDet As DataTable
            Dim gTraslados As DataTable
            Dim gRetenciones As DataTable
            Dim gComplemPagoPago As DataTable
            Dim gComplemPagoDoctoRel As DataTable
            Dim gComplemPagoImpuestos As DataTable
            Dim gComplemPagoTraslado As DataTable
            Dim gComplemPagoRetencion As DataTable
            Dim gBitacora As DataTable
            Dim gRecibos As DataTable
            Dim gComercioExterior As DataTable
            Dim gComercioExteriorMercancia As DataTable
            Dim GmercanciaDescripcionEspecifica As DataTable
            Dim AddendaNumOrden As DataTable
            Dim ValesDeDespensa As DataTable
            Dim ValesDeDespensaDET As DataTable

            ' Both complement objects live for the whole call. Each built file reassigns them
            ' through GetAddendaNumOrden and GetComplementoValesDeDespensa before they are passed
            ' to BuildDataBooksG.
            Dim ComplementoAddendaNumOrden As New CLS_AddendaNumOrden_Info
            Dim ComplementoValesDeDespensa As New CLS_ValesDeDespensa_Info

            ' CollectionUUID gains the UUID of each file whose rows were built, and it is never
            ' cleared. Once any file in any batch has been built, every later batch calls
            ' InsertBooksG.
            Dim CollectionUUID As New List(Of String)

            gMaestraDT = gMaestraBAL.GetTableSchemaG(gMaestraDAL.BookName, "1")
            gComprobanteENC = gMaestraBAL.GetTableSchemaG(gComprobanteDAL.BookName, "1")
            gComprobanteDet = gMaestraBAL.GetTableSchemaG(gComprobanteDAL.BookName, "2")
            gTraslados = gMaestraBAL.GetTableSchemaG("gTraslados", "1")
            gRetenciones = gMaestraBAL.GetTableSchemaG("gRetenciones", "1")
            gComplemPagoPago = gMaestraBAL.GetTableSchemaG("ComplementosPagosPago", "1")
            gComplemPagoDoctoRel = gMaestraBAL.GetTableSchemaG("ComplementosPagosDoctoRelacionado", "1")
            gComplemPagoImpuestos = gMaestraBAL.GetTableSchemaG("ComplementosPagosImpuestos", "1")
            gComplemPagoTraslado = gMaestraBAL.GetTableSchemaG("ComplementosPagosTraslado", "1")
            gComplemPagoRetencion = gMaestraBAL.GetTableSchemaG("ComplementosPagosRetencion", "1")
            gBitacora = gMaestraBAL.GetTableSchemaG("gBitacora", "1")
            gRecibos = gMaestraBAL.GetTableSchemaG("gRecibos", "1")
            gComercioExterior = gMaestraBAL.GetTableSchemaG("gComercioExterior", "1")
            gComercioExteriorMercancia = gMaestraBAL.GetTableSchemaG("gComercioExteriorMercancia", "1")
            GmercanciaDescripcionEspecifica = gMaestraBAL.GetTableSchemaG("gMercanciaDescripcionEspecifica", "1")
            ' AddendaNumOrden exists only when IsMisatix is set. The BooksList entry and
            ' IdAddendanumOrden are guarded by the same flag and must stay in step with this
            ' one.
            If IsMisatix Then
                AddendaNumOrden = gMaestraBAL.GetTableSchemaG("AddendaNumOrden", "1")
            End If

            ValesDeDespensa = gMaestraBAL.GetTableSchemaG("ValesDeDespensa", "1")
            ValesDeDespensaDET = gMaestraBAL.GetTableSchemaG("ValesDeDespensa", "2")

            ' dtProcessFiles is the batch worklist, with one row of full path and UUID for each
            ' file whose UUID could be read. It is cleared at the start of each batch.
            Dim ResultGetArchivos As New DataTable
            Dim dtProcessFiles As New DataTable
            dtProcessFiles.Columns.Add("File")
            dtProcessFiles.Columns.Add("UUID")

            ' An empty or Nothing folder path skips the whole import without writing any log
            ' entry.
            If Not String.IsNullOrEmpty(Directorio) Then


                ' IIf returns Object, so the text is converted back to String on assignment. With
                ' MoveXML off, both paths are empty. ErrorPath is handed to ImportDocument for
                ' every file.
                Dim ErrorPath As String = IIf(MoveXML, ImportErrorPathButtonEdit.Text, String.Empty)
                Dim ProcessedPath As String = IIf(MoveXML, ImportProcesedPathButtonEdit.Text, String.Empty)

                ' The general configuration is read once and passed to ImportDocument for every
                ' file.
                Dim GeneralConfigInfo As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().GetGeneralConfig

                Dim dtdFiles As New DirectoryInfo(Directorio)
                ' A file is kept when start <= CreationTime < end + 1 day, so the end date counts
                ' as a whole day. With a start of 1 March and an end of 5 March, a file created on
                ' 5 March at 23:59 is kept and one created on 6 March at 00:00 is not. Without a
                ' start date the lower bound is Date.MinValue. Without an end date the upper bound
                ' is the current time, read again for each file.
                Dim Archivos As FileInfo() = dtdFiles.GetFiles("*.xml", SearchOption.AllDirectories).Where(Function(x) x.CreationTime >= IIf(FiniTextEdit.EditValue IsNot Nothing, FiniTextEdit.DateTime, Date.MinValue) AndAlso x.CreationTime < IIf(FfinTextEdit.EditValue IsNot Nothing, FfinTextEdit.DateTime.AddDays(1), Date.Now)).ToArray
                Dim gComprobante33 As cfdv3_3.Comprobante
                Dim gComprobante32 As cfdv3_2.Comprobante

                Dim gf As New CLS_gTrasladosInfo
                Dim gr As New CLS_gRetencionesInfo

                ' xmlfile is set to the file path and is the path used for the validity check, the
                ' payroll dataset read and the first FillAdditionalBooks call.
                Dim xmlfile As String
                ' FileNumber starts at 1 so the progress text can show it as the position of the
                ' current file. It grows once for each file that gets past the per-file Try.
                Dim FileNumber As Integer = 1
                ' CollectionUUIDString holds a comma-separated list of quoted UUID literals for
                ' GetListaUUIDG. It is not reset between batches, so each batch's lookup also
                ' sends the UUIDs of all earlier batches.
                Dim CollectionUUIDString As String = String.Empty

                ' CountError counts only the files whose UUID could not be read. Those files never
                ' reach ImportDocument and get no log entry.
                Dim CountError As Integer = 0


                If Archivos.Count > 0 Then
                    ' Each pass of this loop runs the For over every batch. Finished is set only
                    ' when the file counts match after a batch.
                    Do While Not Finished

                        ' i1 is the index of the first file in a batch. With 250 files the batches
                        ' start at 0, 100 and 200, and the last one holds files 200 to 249.
                        For i1 As Integer = 0 To Archivos.Length - 1 Step 100

                            dtProcessFiles.Clear()
                            Dim file As FileInfo
                            Dim i2 As Integer = 0
                            ' i2 runs from 0 to 99 within the batch. The check below leaves early
                            ' once the folder's last file has been read, so the final batch can
                            ' hold fewer than 100 files.
                            Do While i2 <= 99
                                If (i1 + i2) = Archivos.Length Then Exit Do
                                Dim FileFunciones As New CLS_IoXMLBAL
                                file = Archivos(i1 + i2)
                                'Revision de Duplicidad
                                Dim uuid As String = FileFunciones.GetUUID(file.FullName)
                                ' A file with no UUID is counted as an error and left out of the
                                ' worklist, so it is neither built nor logged.
                                If String.IsNullOrEmpty(uuid) Then
                                    CountError += 1
                                Else
                                    Dim cRow As DataRow = dtProcessFiles.NewRow
                                    cRow("File") = file.FullName
                                    cRow("UUID") = uuid
                                    dtProcessFiles.Rows.Add(cRow)

                                    ' Each UUID is passed through sqlEscape and wrapped in single
                                    ' quotes. For UUIDs a and b the list becomes 'a','b', and that
                                    ' text is what GetListaUUIDG receives.
                                    Dim uuidLiteral As String = Funciones.sqlEscape(cRow("UUID").ToString)
                                    If String.IsNullOrEmpty(CollectionUUIDString) Then
                                        CollectionUUIDString = "'" & uuidLiteral & "'"
                                    Else
                                        CollectionUUIDString &= ",'" & uuidLiteral & "'"
                                    End If
                                End If
                                i2 += 1
                            Loop
                            ' ResultGetArchivos holds the UUIDs that the database already has.
                            ' It is filled once per batch, before any row of the batch is
                            ' built, and each file built in the batch adds its UUID.
                            ResultGetArchivos = gMaestraDAL.GetListaUUIDG(CollectionUUIDString)
                            Dim CollecetionUUIDDuplicados As String = String.Empty
                            Dim BatchImported As New List(Of DataRow)

                            ' A new CLS_gMaestraDAL per batch holds every row built for that
                            ' batch. Books are registered in the order below, and the
                            ' AddendaNumOrden book is added only when IsMisatix is set.
                            Dim DataAccess As New CLS_gMaestraDAL
                            DataAccess.BooksList = New List(Of CLS_gMaestraDAL.ZalrevikBooks)
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gMaestraDT, gMaestraDAL.BookName))

                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComprobanteENC, gComprobanteDAL.BookName))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComprobanteDet, gComprobanteDAL.BookDetailName))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gTraslados, "gTraslados"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gRetenciones, "gRetenciones"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComplemPagoPago, "ComplementosPagosPago"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComplemPagoDoctoRel, "ComplementosPagosDoctoRelacionado"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComplemPagoImpuestos, "ComplementosPagosImpuestos"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComplemPagoTraslado, "ComplementosPagosTraslado"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComplemPagoRetencion, "ComplementosPagosRetencion"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gRecibos, "gRecibos"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gBitacora, "gBitacora"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComercioExterior, "gComercioExterior"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(gComercioExteriorMercancia, "gComercioExteriorMercancia"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(GmercanciaDescripcionEspecifica, "gMercanciaDescripcionEspecifica"))
                            If IsMisatix Then
                                DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(AddendaNumOrden, "AddendaNumOrden"))
                            End If

                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(ValesDeDespensa, "ValesDeDespensa"))
                            DataAccess.BooksList.Add(DataAccess.AddDTToProcessG(ValesDeDespensaDET, "ValesDeDespensaDET"))
                            ' Every id counter restarts at 0 for each batch. The payroll code
                            ' reads rows by position with IdMaestra - 1 and IdComprobante - 1, so
                            ' those positions are taken to be the last master and comprobante
                            ' header rows added in this batch.
                            DataAccess.IdMaestra = 0
                            DataAccess.IdComprobante = 0
                            DataAccess.IdImpuestoTras = 0
                            DataAccess.IdImpuestoRet = 0
                            DataAccess.IdPago = 0
                            DataAccess.IdPagoDocto = 0
                            DataAccess.IdPagoImpuesto = 0
                            DataAccess.IdPagoRet = 0
                            DataAccess.IdPagoTras = 0
                            DataAccess.IdRecibo = 0
                            DataAccess.IdBitacora = 0
                            DataAccess.IdComercioExterior = 0
                            DataAccess.IdComercioExteriorMercancia = 0
                            DataAccess.IdMercanciaDescripcionEspecifica = 0
                            If IsMisatix Then
                                DataAccess.IdAddendanumOrden = 0
                            End If
                            DataAccess.IdValesDeDespensa = 0
                            DataAccess.IdValesDeDespensaDET = 0

                            ' Each worklist file is handled in turn. Its outcome is kept in
                            ' rZalrevikValidation, the row returned by ImportDocument. That row's
                            ' ResultMessage, UUID, Version, Origen and file fields drive the rest
                            ' of the loop and the log entry.
                            For Each rFile As DataRow In dtProcessFiles.Rows

                                Dim ErrorMessage As String = String.Empty
                                ' fileIO is used for IsValid and, for files that are not 3.3, for
                                ' SetImpuestoISH.
                                Dim fileIO As New CLS_IoXMLBAL With {.FacturakInfo = CompaniaInfo}

                                ' This call sits outside the per-file Try. An exception here goes
                                ' straight to the outer Catch. That ends the whole import, and the
                                ' rows already built for this batch are never inserted. A non-empty
                                ' ResultMessage fails only this file.
                                Dim rZalrevikValidation = ImportDocument(GeneralConfigInfo, CStr(rFile.Item("File")), ErrorPath, NewBitacora)


                                Try
                                    ' Throwing here sends the file to the Catch below, which turns
                                    ' the message into the file's logged result and marks it as
                                    ' failed.
                                    If Not String.IsNullOrEmpty(rZalrevikValidation.Item("ResultMessage").ToString) Then
                                        Throw New Exception(rZalrevikValidation.Item("ResultMessage").ToString)
                                    End If

                                    ' The progress text shows FileNumber against the total file count,
                                    ' including files that will be skipped.
                                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", FileNumber, Archivos.Count))

                                    newPath = CStr(rFile.Item("File"))

                                    ' A file that repeats the UUID of a file built earlier in
                                    ' the batch finds it here too.
                                    If ResultGetArchivos.Select(String.Format("UUID='{0}'", rZalrevikValidation.Item("UUID"))).Count > 0 Then
                                        rZalrevikValidation.Item("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", rZalrevikValidation.Item("Serie"), rZalrevikValidation.Item("Folio"))
                                        rZalrevikValidation.Item("IsValid") = 2
                                        Throw New Exception("El comprobante ya existe")
                                    End If

                                    xmlfile = newPath

                                    ' When IsValid returns False, no rows are built and the
                                    ' file fails with a message.
                                    If fileIO.IsValid(xmlfile) Then

                                        ' ResultMessage holds progress text while the rows are
                                        ' built. It is replaced at the end by "Importado ok" or by
                                        ' the error text.
                                        rZalrevikValidation.Item("ResultMessage") = "Procesando.."

                                        ' Both objects are renewed for each file, so whichever one
                                        ' this file's version does not load holds no data from an
                                        ' earlier file.
                                        gComprobante33 = New cfdv3_3.Comprobante
                                        gComprobante32 = New cfdv3_2.Comprobante

                                        Dim reading As New CLS_IoXMLBAL

                                        ' The file text is put into gMaestraInfo before the first
                                        ' CreategComprobanteObject call, which reads gMaestraInfo.
                                        ' In the version branch below, gMaestraInfo is then
                                        ' replaced by an object made from the validation row.
                                        gMaestraInfo.XML = reading.ReadTextFile(newPath, Nothing)
                                        Dim gComprobanteInfo As New CLS_gComprobanteInfo
                                        gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Nothing, gMaestraInfo, 0)

                                        ' Only "3.3" takes the 3.3 path, and any other value
                                        ' is loaded, taxed and built as 3.2.
                                        Dim Version As String = rZalrevikValidation.Item("Version")

                                        rZalrevikValidation.Item("ResultMessage") = "Creando detalle.."
                                        If Version = "3.3" Then
                                            ' On the 3.3 path, the file is loaded as a 3.3
                                            ' comprobante, the master object is rebuilt from the
                                            ' validation row, the comprobante object is completed
                                            ' from the loaded file, and the discount comes from
                                            ' GetDescuento33. NewUUID is taken before any payment
                                            ' suffix is applied below.
                                            gComprobante33 = cfdv3_3.Comprobante.LoadFromFile(newPath)
                                            gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(rZalrevikValidation)
                                            gComprobanteInfo = reading.CreategComprobanteObject3_3(gComprobanteInfo, gComprobante33, newPath)
                                            gMaestraInfo.Descuento = Convert.ToDouble(GetDescuento33(gComprobante33))
                                            NewUUID = gMaestraInfo.uuid

                                            If IsMisatix Then
                                                ComplementoAddendaNumOrden = GetAddendaNumOrden(gMaestraInfo, ComplementoAddendaNumOrden)
                                            End If
                                            ComplementoValesDeDespensa = GetComplementoValesDeDespensa(gMaestraInfo)

                                        Else
                                            ' Any other version follows the same steps on a 3.2
                                            ' comprobante. SetImpuestoISH is applied to the master
                                            ' object, and the discount comes from GetDescuento32.
                                            gComprobante32 = cfdv3_2.Comprobante.LoadFromFile(newPath)
                                            gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(rZalrevikValidation)
                                            fileIO.SetImpuestoISH(gMaestraInfo, gComprobante32)
                                            gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(gComprobanteInfo, gComprobante32, newPath)
                                            NewUUID = gMaestraInfo.uuid
                                            gMaestraInfo.Descuento = Convert.ToDouble(GetDescuento32(gComprobante32))
                                            If IsMisatix Then
                                                ComplementoAddendaNumOrden = GetAddendaNumOrden(gMaestraInfo, ComplementoAddendaNumOrden)
                                            End If
                                            ComplementoValesDeDespensa = GetComplementoValesDeDespensa(gMaestraInfo)
                                        End If
                                        ' Transferred and withheld taxes come from the helper that
                                        ' matches the version. Payments are read only for 3.3
                                        ' files. For other versions InfoPagos is Nothing, and it
                                        ' reaches only the non-3.3 build call.
                                        Dim ImpuestosTrasladados As List(Of CLS_gTrasladosInfo) = If(Version <> "3.3", gMaestraDAL.GetImpuestosTrasladados32G(gComprobante32), gMaestraDAL.GetImpuestosTrasladados33G(gComprobante33))
                                        Dim ImpuestosRetenidos As List(Of CLS_gRetencionesInfo) = If(Version <> "3.3", gMaestraDAL.GetImpuestosRetenidos32G(gComprobante32), gMaestraDAL.GetImpuestosRetenidos33G(gComprobante33))
                                        Dim InfoPagos As List(Of CLS_Pago) = If(Version = "3.3", gMaestraDAL.GetPagosG(newPath), Nothing)

                                        Dim resultado As String

                                        If Version <> "3.3" Then
                                            ' A non-empty result from BuildDataBooksG is thrown,
                                            ' so the Catch logs that text as the file's error.
                                            resultado = DataAccess.BuildDataBooksG(gMaestraInfo, gComprobanteInfo, ImpuestosTrasladados, ImpuestosRetenidos, InfoPagos, ComplementoComercioExterior, newPath, ComplementoAddendaNumOrden, ComplementoValesDeDespensa)

                                            If Not String.IsNullOrEmpty(resultado) Then
                                                Throw New Exception(resultado)
                                            End If

                                        End If
                                        If Version = "3.3" Then
                                            ' A 3.3 file without payments is built once, with its
                                            ' path and both complement objects.
                                            If InfoPagos.Count = 0 Then
                                                resultado = DataAccess.BuildDataBooksG(gMaestraInfo, gComprobanteInfo, ImpuestosTrasladados, ImpuestosRetenidos, InfoPagos, ComplementoComercioExterior, newPath, ComplementoAddendaNumOrden, ComplementoValesDeDespensa)

                                                If Not String.IsNullOrEmpty(resultado) Then
                                                    Throw New Exception(resultado)
                                                End If
                                            Else
                                                ' With payments, one set of rows is built per
                                                ' payment. The first payment keeps the base UUID and
                                                ' later ones get "-index", so a file with UUID X and
                                                ' three payments gives X, X-1 and X-2. These calls
                                                ' pass an empty path and Nothing for both
                                                ' complements. After the loop, gMaestraInfo.uuid
                                                ' still holds the last suffixed value.
                                                Dim UUIDBase As String = gMaestraInfo.uuid
                                                For iPagos As Integer = 0 To InfoPagos.Count - 1
                                                    Dim PagoSingleComplement As New List(Of CLS_Pago)
                                                    PagoSingleComplement.Add(InfoPagos.Item(iPagos))
                                                    If iPagos > 0 Then

                                                        ' The master and comprobante objects get the same
                                                        ' suffix, so each payment's rows carry one shared
                                                        ' UUID.
                                                        gMaestraInfo.uuid = String.Format("{0}-{1}", UUIDBase, iPagos.ToString)
                                                        gComprobanteInfo.UUID = String.Format("{0}-{1}", UUIDBase, iPagos.ToString)
                                                    End If
                                                    Dim resultado2 As String

                                                    resultado2 = DataAccess.BuildDataBooksG(gMaestraInfo, gComprobanteInfo, ImpuestosTrasladados, ImpuestosRetenidos, PagoSingleComplement, ComplementoComercioExterior, "", Nothing, Nothing)

                                                    If Not String.IsNullOrEmpty(resultado2) Then
                                                        Throw New Exception(resultado2)
                                                    End If
                                                Next
                                            End If
                                        End If

                                        Dim ReciboBAL As New CLS_ReciboBAL

                                        Dim oComprobante32 As New cfdv3_2.Comprobante
                                        Dim Nominas12 As New List(Of CFDLib.Entities.Complementos.Nomina12.NominaEntity)
                                        Dim Nomina11 As New CFDLib.Entities.NominaEntity

                                        ' Payroll receipts get extra rows only when Origen equals
                                        ' "Recibos de Nómina" exactly. The receipt builders take a
                                        ' 3.2 comprobante, so a 3.3 file is first copied into a
                                        ' new 3.2 object.
                                        If gMaestraInfo.Origen = "Recibos de Nómina" Then
                                            If Version = "3.3" Then

                                                ' Only the fields set here are copied: complement
                                                ' contents, issuer and receiver RFC and name,
                                                ' series, folio, currency, exchange rate as text,
                                                ' payment fields, totals and concepts. The receiver
                                                ' address is filled with empty strings.
                                                oComprobante32.Complemento = New cfdv3_2.ComprobanteComplemento
                                                oComprobante32.Complemento.Any = gComprobante33.Complemento.Any
                                                oComprobante32.Emisor = New cfdv3_2.ComprobanteEmisor
                                                oComprobante32.Emisor.rfc = gComprobante33.Emisor.Rfc
                                                oComprobante32.Emisor.nombre = gComprobante33.Emisor.Nombre
                                                oComprobante32.Receptor = New cfdv3_2.ComprobanteReceptor
                                                oComprobante32.Receptor.rfc = gComprobante33.Receptor.Rfc
                                                oComprobante32.Receptor.nombre = gComprobante33.Receptor.Nombre
                                                oComprobante32.Receptor.Domicilio = New cfdv3_2.t_Ubicacion
                                                oComprobante32.Receptor.Domicilio.calle = ""
                                                oComprobante32.Receptor.Domicilio.noExterior = ""
                                                oComprobante32.Receptor.Domicilio.noInterior = ""
                                                oComprobante32.Receptor.Domicilio.referencia = ""
                                                oComprobante32.Receptor.Domicilio.colonia = ""
                                                oComprobante32.Receptor.Domicilio.localidad = ""
                                                oComprobante32.Receptor.Domicilio.municipio = ""
                                                oComprobante32.Receptor.Domicilio.estado = ""
                                                oComprobante32.Receptor.Domicilio.pais = ""
                                                oComprobante32.Receptor.Domicilio.codigoPostal = ""
                                                oComprobante32.serie = gComprobante33.Serie
                                                oComprobante32.folio = gComprobante33.Folio
                                                oComprobante32.Moneda = gComprobante33.Moneda
                                                oComprobante32.TipoCambio = gComprobante33.TipoCambio.ToString
                                                oComprobante32.metodoDePago = gComprobante33.MetodoPago
                                                oComprobante32.condicionesDePago = gComprobante33.CondicionesDePago
                                                oComprobante32.formaDePago = gComprobante33.FormaPago
                                                oComprobante32.subTotal = gComprobante33.SubTotal
                                                oComprobante32.total = gComprobante33.Total
                                                oComprobante32.Conceptos = New List(Of cfdv3_2.ComprobanteConcepto)
                                                For Each o33Concepto As cfdv3_3.ComprobanteConcepto In gComprobante33.Conceptos
                                                    Dim o32Cocepto As New cfdv3_2.ComprobanteConcepto
                                                    o32Cocepto.cantidad = o33Concepto.Cantidad
                                                    o32Cocepto.descripcion = o33Concepto.Descripcion
                                                    o32Cocepto.importe = o33Concepto.Importe
                                                    o32Cocepto.noIdentificacion = o33Concepto.NoIdentificacion
                                                    ' The unit of each copied concept is taken from the
                                                    ' 3.3 ClaveUnidad.
                                                    o32Cocepto.unidad = o33Concepto.ClaveUnidad
                                                    o32Cocepto.valorUnitario = o33Concepto.ValorUnitario
                                                    oComprobante32.Conceptos.Add(o32Cocepto)
                                                Next
                                                ' The first concept's description is later written
                                                ' to the master row as TipoNomina. A comprobante
                                                ' with no concepts throws here, and the per-file
                                                ' Catch logs the failure.
                                                oComprobante32.Conceptos(0).descripcion = gComprobante33.Conceptos(0).Descripcion

                                            Else
                                                ' For files that are not 3.3, the loaded 3.2 object
                                                ' is used directly.
                                                oComprobante32 = gComprobante32
                                            End If
                                            Dim datasetNomina As New DataSet
                                            ' The whole XML file is read into a DataSet only to
                                            ' find the "Nomina" table and the Version in its first
                                            ' row.
                                            datasetNomina.ReadXml(xmlfile)

                                            Dim NominaBookSet As New List(Of CLS_BookDataset)
                                            Dim NominaVersion As String = String.Empty
                                            If Not datasetNomina Is Nothing And datasetNomina.Tables.Contains("Nomina") And datasetNomina.Tables("Nomina").Rows.Count > 0 AndAlso datasetNomina.Tables("Nomina").Columns.Contains("Version") Then
                                                ' Version "1.2" yields a list of book datasets. Any
                                                ' other Version value is handled as "1.1" and yields
                                                ' a single dataset.
                                                If datasetNomina.Tables("Nomina").Rows(0).Item("Version").ToString = "1.2" Then
                                                    NominaVersion = "1.2"
                                                    NominaBookSet = ReciboBAL.GetNomina12BookDataSet_List(xmlfile, oComprobante32, gMaestraInfo.uuid)

                                                Else
                                                    NominaVersion = "1.1"
                                                    Dim BookDataSet As CLS_BookDataset = ReciboBAL.GetNominaBookDataSet(xmlfile, oComprobante32, gMaestraInfo.uuid)
                                                    NominaBookSet.Add(BookDataSet)
                                                End If
                                            End If

                                            If NominaBookSet.Count > 0 Then
                                                Dim iNomina12 As Integer = 0
                                                ' Each book dataset is handled in turn. The first
                                                ' one (iNomina12 = 0) reuses the master and
                                                ' comprobante rows already built for the file. Each
                                                ' later one adds a new master row, a new comprobante
                                                ' header with copies of the detail rows, and a UUID
                                                ' suffixed with "-iNomina12".
                                                For Each BookSest In NominaBookSet
                                                    ' ClaveNomina, FechaPago and PeriodicidadPago come
                                                    ' from the first header row of the dataset. They are
                                                    ' shared by every receipt row of that dataset and by
                                                    ' the master row updated below.
                                                    Dim ClaveNomina As String = If(Not String.IsNullOrEmpty(BookSest.HeaderTable.Rows(0).Item("ClaveNomina").ToString), BookSest.HeaderTable.Rows(0).Item("ClaveNomina").ToString, String.Empty)
                                                    If iNomina12 > 0 Then
                                                        ' For later datasets, the UUID without dashes inside
                                                        ' ClaveNomina gets the index appended. For UUID
                                                        ' "ab-cd" and iNomina12 = 2, "abcd" becomes "abcd2".
                                                        ' If ClaveNomina does not contain that text, it
                                                        ' stays unchanged.
                                                        ClaveNomina = ClaveNomina.Replace(gMaestraInfo.uuid.Replace("-", ""), String.Format("{0}{1}", gMaestraInfo.uuid.Replace("-", ""), iNomina12.ToString))
                                                    End If
                                                    ' A non-empty FechaPago is reformatted as
                                                    ' "yyyy-MM-dd H:mm:ss", and an empty value stays
                                                    ' empty.
                                                    Dim FechaPago As String = If(String.IsNullOrEmpty(BookSest.HeaderTable.Rows(0).Item("FechaPago").ToString), String.Empty, Convert.ToDateTime(BookSest.HeaderTable.Rows(0).Item("FechaPago")).ToString("yyyy-MM-dd H:mm:ss"))
                                                    Dim PeriodicidadPago As String = If(Not String.IsNullOrEmpty(BookSest.HeaderTable.Rows(0).Item("PeriodicidadPago").ToString), BookSest.HeaderTable.Rows(0).Item("PeriodicidadPago").ToString, String.Empty)
                                                    ' Each header row gives one gRecibos row, with
                                                    ' NUM_DOC taken from IdRecibo, which grows by one
                                                    ' per row. Every other column is copied only when
                                                    ' the source table has it, and is set to DBNull
                                                    ' otherwise.
                                                    For Each rowNomina As DataRow In BookSest.HeaderTable.Rows
                                                        Dim rowRecibo As DataRow = gRecibos.NewRow
                                                        rowRecibo.Item("NUM_DOC") = DataAccess.IdRecibo
                                                        rowRecibo.Item("CVE_BLOQ") = 0
                                                        rowRecibo.Item("FHA_ALTA") = DateTime.Now.ToString("yyyy-MM-dd H:mm:ss")
                                                        rowRecibo.Item("USUARIO") = gUsuario.Iniciales
                                                        rowRecibo.Item("NUMDOCPADRE") = 0
                                                        rowRecibo.Item("BLQPADRE") = 0
                                                        rowRecibo.Item("CONT_ENC") = 1
                                                        rowRecibo.Item("ClaveNomina") = ClaveNomina
                                                        rowRecibo.Item("ComprobanteBookId") = 0
                                                        ' For the first dataset, the comprobante row already
                                                        ' exists and IdComprobante points past it, hence the
                                                        ' -1. For a later dataset, the new header is added
                                                        ' below at position IdComprobante, so that value is
                                                        ' used as is. If the file's comprobante was built as
                                                        ' 0, IdComprobante is 1, the first dataset's
                                                        ' receipts link to 0 and the second dataset's
                                                        ' receipts link to 1.
                                                        rowRecibo.Item("ComprobanteId") = DataAccess.IdComprobante - (If(iNomina12 = 0, 1, 0))
                                                        rowRecibo.Item("TipoNomina") = If(rowNomina.Table.Columns.Contains("TipoNomina"), rowNomina.Item("TipoNomina"), DBNull.Value)
                                                        rowRecibo.Item("EmisorCurp") = If(rowNomina.Table.Columns.Contains("EmisorCurp"), rowNomina.Item("EmisorCurp"), DBNull.Value)
                                                        rowRecibo.Item("Sindicalizado") = If(rowNomina.Table.Columns.Contains("Sindicalizado"), rowNomina.Item("Sindicalizado"), DBNull.Value)
                                                        rowRecibo.Item("ClaveEntFed") = If(rowNomina.Table.Columns.Contains("ClaveEntFed"), rowNomina.Item("ClaveEntFed"), DBNull.Value)
                                                        rowRecibo.Item("SubRFCLabora") = If(rowNomina.Table.Columns.Contains("SubRFCLabora"), rowNomina.Item("SubRFCLabora"), DBNull.Value)
                                                        rowRecibo.Item("TipoOtroPago") = If(rowNomina.Table.Columns.Contains("TipoOtroPago"), rowNomina.Item("TipoOtroPago"), DBNull.Value)
                                                        rowRecibo.Item("OtroPagoClave") = If(rowNomina.Table.Columns.Contains("OtroPagoClave"), rowNomina.Item("OtroPagoClave"), DBNull.Value)
                                                        rowRecibo.Item("Version") = If(rowNomina.Table.Columns.Contains("Version"), rowNomina.Item("Version"), DBNull.Value)
                                                        rowRecibo.Item("Series_Folios") = If(rowNomina.Table.Columns.Contains("Series_Folios"), rowNomina.Item("Series_Folios"), DBNull.Value)
                                                        rowRecibo.Item("ConceptoPago") = If(rowNomina.Table.Columns.Contains("ConceptoPago"), rowNomina.Item("ConceptoPago"), DBNull.Value)
                                                        rowRecibo.Item("FormaPago") = If(rowNomina.Table.Columns.Contains("FormaPago"), rowNomina.Item("FormaPago"), DBNull.Value)
                                                        rowRecibo.Item("CondicionesDePago") = If(rowNomina.Table.Columns.Contains("CondicionesDePago"), rowNomina.Item("CondicionesDePago"), DBNull.Value)
                                                        rowRecibo.Item("MetodoPago") = If(rowNomina.Table.Columns.Contains("MetodoPago"), rowNomina.Item("MetodoPago"), DBNull.Value)
                                                        rowRecibo.Item("ErrorMessage") = If(rowNomina.Table.Columns.Contains("ErrorMessage"), rowNomina.Item("ErrorMessage"), DBNull.Value)
                                                        rowRecibo.Item("NoInterior") = If(rowNomina.Table.Columns.Contains("NoInterior"), rowNomina.Item("NoInterior"), DBNull.Value)
                                                        rowRecibo.Item("IdOperation") = If(rowNomina.Table.Columns.Contains("IdOperation"), rowNomina.Item("IdOperation"), DBNull.Value)
                                                        rowRecibo.Item("Folio") = If(rowNomina.Table.Columns.Contains("Folio"), rowNomina.Item("Folio"), DBNull.Value)
                                                        rowRecibo.Item("TipoRegimen") = If(rowNomina.Table.Columns.Contains("TipoRegimen"), rowNomina.Item("TipoRegimen"), DBNull.Value)
                                                        rowRecibo.Item("TipoPercepcion_Deduccion") = If(rowNomina.Table.Columns.Contains("TipoPercepcion_Deduccion"), rowNomina.Item("TipoPercepcion_Deduccion"), DBNull.Value)
                                                        rowRecibo.Item("TipoMovimiento") = If(rowNomina.Table.Columns.Contains("TipoMovimiento"), rowNomina.Item("TipoMovimiento"), DBNull.Value)
                                                        rowRecibo.Item("TipoJornada") = If(rowNomina.Table.Columns.Contains("TipoJornada"), rowNomina.Item("TipoJornada"), DBNull.Value)
                                                        rowRecibo.Item("TipoHorasExtra") = If(rowNomina.Table.Columns.Contains("TipoHorasExtra"), rowNomina.Item("TipoHorasExtra"), DBNull.Value)
                                                        rowRecibo.Item("TipoContrato") = If(rowNomina.Table.Columns.Contains("TipoContrato"), rowNomina.Item("TipoContrato"), DBNull.Value)
                                                        rowRecibo.Item("Sucursal") = If(rowNomina.Table.Columns.Contains("Sucursal"), rowNomina.Item("Sucursal"), DBNull.Value)
                                                        rowRecibo.Item("Serie") = If(rowNomina.Table.Columns.Contains("Serie"), rowNomina.Item("Serie"), DBNull.Value)
                                                        rowRecibo.Item("RiesgoPuesto") = If(rowNomina.Table.Columns.Contains("RiesgoPuesto"), rowNomina.Item("RiesgoPuesto"), DBNull.Value)
                                                        rowRecibo.Item("RFC") = If(rowNomina.Table.Columns.Contains("RFC"), rowNomina.Item("RFC"), DBNull.Value)
                                                        rowRecibo.Item("RegistroPatronal") = If(rowNomina.Table.Columns.Contains("RegistroPatronal"), rowNomina.Item("RegistroPatronal"), DBNull.Value)
                                                        rowRecibo.Item("RfcPatronOrigen") = If(rowNomina.Table.Columns.Contains("RfcPatronOrigen"), rowNomina.Item("RfcPatronOrigen"), DBNull.Value)
                                                        rowRecibo.Item("Referencia") = If(rowNomina.Table.Columns.Contains("Referencia"), rowNomina.Item("Referencia"), DBNull.Value)
                                                        rowRecibo.Item("RazonSocial") = If(rowNomina.Table.Columns.Contains("RazonSocial"), rowNomina.Item("RazonSocial"), DBNull.Value)
                                                        rowRecibo.Item("Puesto") = If(rowNomina.Table.Columns.Contains("Puesto"), rowNomina.Item("Puesto"), DBNull.Value)
                                                        rowRecibo.Item("PeriodicidadPago") = If(rowNomina.Table.Columns.Contains("PeriodicidadPago"), rowNomina.Item("PeriodicidadPago"), DBNull.Value)
                                                        rowRecibo.Item("Pais") = If(rowNomina.Table.Columns.Contains("Pais"), rowNomina.Item("Pais"), DBNull.Value)
                                                        rowRecibo.Item("NumSeguridadSocial") = If(rowNomina.Table.Columns.Contains("NumSeguridadSocial"), rowNomina.Item("NumSeguridadSocial"), DBNull.Value)
                                                        rowRecibo.Item("NumEmpleado") = If(rowNomina.Table.Columns.Contains("NumEmpleado"), rowNomina.Item("NumEmpleado"), DBNull.Value)
                                                        rowRecibo.Item("NoExterior") = If(rowNomina.Table.Columns.Contains("NoExterior"), rowNomina.Item("NoExterior"), DBNull.Value)
                                                        rowRecibo.Item("NoControl") = If(rowNomina.Table.Columns.Contains("NoControl"), rowNomina.Item("NoControl"), DBNull.Value)
                                                        rowRecibo.Item("Municipio") = If(rowNomina.Table.Columns.Contains("Municipio"), rowNomina.Item("Municipio"), DBNull.Value)
                                                        rowRecibo.Item("Moneda") = If(rowNomina.Table.Columns.Contains("Moneda"), rowNomina.Item("Moneda"), DBNull.Value)
                                                        rowRecibo.Item("Localidad") = If(rowNomina.Table.Columns.Contains("Localidad"), rowNomina.Item("Localidad"), DBNull.Value)
                                                        rowRecibo.Item("Estado") = If(rowNomina.Table.Columns.Contains("Estado"), rowNomina.Item("Estado"), DBNull.Value)
                                                        rowRecibo.Item("Email") = If(rowNomina.Table.Columns.Contains("Email"), rowNomina.Item("Email"), DBNull.Value)
                                                        rowRecibo.Item("Departamento") = If(rowNomina.Table.Columns.Contains("Departamento"), rowNomina.Item("Departamento"), DBNull.Value)
                                                        rowRecibo.Item("CURP") = If(rowNomina.Table.Columns.Contains("CURP"), rowNomina.Item("CURP"), DBNull.Value)
                                                        rowRecibo.Item("Concepto") = If(rowNomina.Table.Columns.Contains("Concepto"), rowNomina.Item("Concepto"), DBNull.Value)
                                                        rowRecibo.Item("Colonia") = If(rowNomina.Table.Columns.Contains("Colonia"), rowNomina.Item("Colonia"), DBNull.Value)
                                                        rowRecibo.Item("CodigoPostal") = If(rowNomina.Table.Columns.Contains("CodigoPostal"), rowNomina.Item("CodigoPostal"), DBNull.Value)
                                                        rowRecibo.Item("Clave") = If(rowNomina.Table.Columns.Contains("Clave"), rowNomina.Item("Clave"), DBNull.Value)
                                                        rowRecibo.Item("CLABE") = If(rowNomina.Table.Columns.Contains("CLABE"), rowNomina.Item("CLABE"), DBNull.Value)
                                                        rowRecibo.Item("Calle") = If(rowNomina.Table.Columns.Contains("Calle"), rowNomina.Item("Calle"), DBNull.Value)
                                                        rowRecibo.Item("Banco") = If(rowNomina.Table.Columns.Contains("Banco"), rowNomina.Item("Banco"), DBNull.Value)
                                                        rowRecibo.Item("CuentaBancaria") = If(rowNomina.Table.Columns.Contains("CuentaBancaria"), rowNomina.Item("CuentaBancaria"), DBNull.Value)
                                                        rowRecibo.Item("Antiguedad") = If(rowNomina.Table.Columns.Contains("Antiguedad"), rowNomina.Item("Antiguedad"), DBNull.Value)
                                                        rowRecibo.Item("OrigenRecurso") = If(rowNomina.Table.Columns.Contains("OrigenRecurso"), rowNomina.Item("OrigenRecurso"), DBNull.Value)
                                                        rowRecibo.Item("OtroPagoConcepto") = If(rowNomina.Table.Columns.Contains("OtroPagoConcepto"), rowNomina.Item("OtroPagoConcepto"), DBNull.Value)
                                                        rowRecibo.Item("FechaPago") = If(rowNomina.Table.Columns.Contains("FechaPago"), rowNomina.Item("FechaPago"), DBNull.Value)
                                                        rowRecibo.Item("FechaInicioRelLaboral") = If(rowNomina.Table.Columns.Contains("FechaInicioRelLaboral"), rowNomina.Item("FechaInicioRelLaboral"), DBNull.Value)
                                                        ' A non-empty FechaInicioRelLaboral is rewritten in
                                                        ' the same "yyyy-MM-dd H:mm:ss" form as FechaPago.
                                                        If Not String.IsNullOrEmpty(rowRecibo.Item("FechaInicioRelLaboral").ToString) Then
                                                            rowRecibo.Item("FechaInicioRelLaboral") = Convert.ToDateTime(rowNomina.Item("FechaInicioRelLaboral")).ToString("yyyy-MM-dd H:mm:ss")
                                                        End If
                                                        rowRecibo.Item("FechaInicialPago") = If(rowNomina.Table.Columns.Contains("FechaInicialPago"), rowNomina.Item("FechaInicialPago"), DBNull.Value)
                                                        rowRecibo.Item("FechaFinalPago") = If(rowNomina.Table.Columns.Contains("FechaFinalPago"), rowNomina.Item("FechaFinalPago"), DBNull.Value)
                                                        rowRecibo.Item("IsInZalrevik") = If(rowNomina.Table.Columns.Contains("IsInZalrevik"), rowNomina.Item("IsInZalrevik"), DBNull.Value)
                                                        rowRecibo.Item("IsCanceled") = If(rowNomina.Table.Columns.Contains("IsCanceled"), rowNomina.Item("IsCanceled"), DBNull.Value)
                                                        rowRecibo.Item("IdBitacora") = If(rowNomina.Table.Columns.Contains("IdBitacora"), rowNomina.Item("IdBitacora"), DBNull.Value)
                                                        rowRecibo.Item("Procesado") = If(rowNomina.Table.Columns.Contains("Procesado"), rowNomina.Item("Procesado"), DBNull.Value)
                                                        rowRecibo.Item("Total") = If(rowNomina.Table.Columns.Contains("Total"), rowNomina.Item("Total"), DBNull.Value)
                                                        rowRecibo.Item("TipoIncapacidad") = If(rowNomina.Table.Columns.Contains("TipoIncapacidad"), rowNomina.Item("TipoIncapacidad"), DBNull.Value)
                                                        rowRecibo.Item("TipodeCambio") = If(rowNomina.Table.Columns.Contains("TipodeCambio"), rowNomina.Item("TipodeCambio"), DBNull.Value)
                                                        rowRecibo.Item("Subtotal") = If(rowNomina.Table.Columns.Contains("Subtotal"), rowNomina.Item("Subtotal"), DBNull.Value)
                                                        rowRecibo.Item("SalarioDiarioIntegrado") = If(rowNomina.Table.Columns.Contains("SalarioDiarioIntegrado"), rowNomina.Item("SalarioDiarioIntegrado"), DBNull.Value)
                                                        rowRecibo.Item("SalarioBaseCotApor") = If(rowNomina.Table.Columns.Contains("SalarioBaseCotApor"), rowNomina.Item("SalarioBaseCotApor"), DBNull.Value)
                                                        rowRecibo.Item("NumDiasPagados") = If(rowNomina.Table.Columns.Contains("NumDiasPagados"), rowNomina.Item("NumDiasPagados"), DBNull.Value)
                                                        rowRecibo.Item("IVAImporte") = If(rowNomina.Table.Columns.Contains("IVAImporte"), rowNomina.Item("IVAImporte"), DBNull.Value)
                                                        rowRecibo.Item("ImportePagadoHorasExtra") = If(rowNomina.Table.Columns.Contains("ImportePagadoHorasExtra"), rowNomina.Item("ImportePagadoHorasExtra"), DBNull.Value)
                                                        rowRecibo.Item("ImporteGravado") = If(rowNomina.Table.Columns.Contains("ImporteGravado"), rowNomina.Item("ImporteGravado"), DBNull.Value)
                                                        rowRecibo.Item("ImporteExento") = If(rowNomina.Table.Columns.Contains("ImporteExento"), rowNomina.Item("ImporteExento"), DBNull.Value)
                                                        rowRecibo.Item("HorasExtra") = If(rowNomina.Table.Columns.Contains("HorasExtra"), rowNomina.Item("HorasExtra"), DBNull.Value)
                                                        rowRecibo.Item("DiasIncapacidad") = If(rowNomina.Table.Columns.Contains("DiasIncapacidad"), rowNomina.Item("DiasIncapacidad"), DBNull.Value)
                                                        rowRecibo.Item("DiasHorasExtra") = If(rowNomina.Table.Columns.Contains("DiasHorasExtra"), rowNomina.Item("DiasHorasExtra"), DBNull.Value)
                                                        rowRecibo.Item("DescuentoIncapacidad") = If(rowNomina.Table.Columns.Contains("DescuentoIncapacidad"), rowNomina.Item("DescuentoIncapacidad"), DBNull.Value)
                                                        rowRecibo.Item("MontoRecursoPropio") = If(rowNomina.Table.Columns.Contains("MontoRecursoPropio"), rowNomina.Item("MontoRecursoPropio"), DBNull.Value)
                                                        rowRecibo.Item("SubPorcentajeTiempo") = If(rowNomina.Table.Columns.Contains("SubPorcentajeTiempo"), rowNomina.Item("SubPorcentajeTiempo"), DBNull.Value)
                                                        rowRecibo.Item("AccionValorMercado") = If(rowNomina.Table.Columns.Contains("AccionValorMercado"), rowNomina.Item("AccionValorMercado"), DBNull.Value)
                                                        rowRecibo.Item("AccionPrecioAlOtorgarse") = If(rowNomina.Table.Columns.Contains("AccionPrecioAlOtorgarse"), rowNomina.Item("AccionPrecioAlOtorgarse"), DBNull.Value)
                                                        rowRecibo.Item("JubTotalPagado") = If(rowNomina.Table.Columns.Contains("JubTotalPagado"), rowNomina.Item("JubTotalPagado"), DBNull.Value)
                                                        rowRecibo.Item("JubTotalParcialidad") = If(rowNomina.Table.Columns.Contains("JubTotalParcialidad"), rowNomina.Item("JubTotalParcialidad"), DBNull.Value)
                                                        rowRecibo.Item("JubMontoDiario") = If(rowNomina.Table.Columns.Contains("JubMontoDiario"), rowNomina.Item("JubMontoDiario"), DBNull.Value)
                                                        rowRecibo.Item("JubIngresoAcumulable") = If(rowNomina.Table.Columns.Contains("JubIngresoAcumulable"), rowNomina.Item("JubIngresoAcumulable"), DBNull.Value)
                                                        rowRecibo.Item("JubIngresoNoAcumulable") = If(rowNomina.Table.Columns.Contains("JubIngresoNoAcumulable"), rowNomina.Item("JubIngresoNoAcumulable"), DBNull.Value)
                                                        rowRecibo.Item("SepTotalPagado") = If(rowNomina.Table.Columns.Contains("SepTotalPagado"), rowNomina.Item("SepTotalPagado"), DBNull.Value)
                                                        rowRecibo.Item("SepNumAniosServicio") = If(rowNomina.Table.Columns.Contains("SepNumAniosServicio"), rowNomina.Item("SepNumAniosServicio"), DBNull.Value)
                                                        rowRecibo.Item("SepUltimoSueldoMensOrd") = If(rowNomina.Table.Columns.Contains("SepUltimoSueldoMensOrd"), rowNomina.Item("SepUltimoSueldoMensOrd"), DBNull.Value)
                                                        rowRecibo.Item("SepIngresoAcumulable") = If(rowNomina.Table.Columns.Contains("SepIngresoAcumulable"), rowNomina.Item("SepIngresoAcumulable"), DBNull.Value)
                                                        rowRecibo.Item("SepIngresoNoAcumulable") = If(rowNomina.Table.Columns.Contains("SepIngresoNoAcumulable"), rowNomina.Item("SepIngresoNoAcumulable"), DBNull.Value)
                                                        rowRecibo.Item("OtroPagoImporte") = If(rowNomina.Table.Columns.Contains("OtroPagoImporte"), rowNomina.Item("OtroPagoImporte"), DBNull.Value)
                                                        rowRecibo.Item("OtroPagoSubsidioCausado") = If(rowNomina.Table.Columns.Contains("OtroPagoSubsidioCausado"), rowNomina.Item("OtroPagoSubsidioCausado"), DBNull.Value)
                                                        rowRecibo.Item("CompensacionSaldoAFavor") = If(rowNomina.Table.Columns.Contains("CompensacionSaldoAFavor"), rowNomina.Item("CompensacionSaldoAFavor"), DBNull.Value)
                                                        rowRecibo.Item("CompensacionAnio") = If(rowNomina.Table.Columns.Contains("CompensacionAnio"), rowNomina.Item("CompensacionAnio"), DBNull.Value)
                                                        rowRecibo.Item("CompensacionRemanenteSalFav") = If(rowNomina.Table.Columns.Contains("CompensacionRemanenteSalFav"), rowNomina.Item("CompensacionRemanenteSalFav"), DBNull.Value)
                                                        rowRecibo.Item("DeduccionImporte") = If(rowNomina.Table.Columns.Contains("DeduccionImporte"), rowNomina.Item("DeduccionImporte"), DBNull.Value)
                                                        rowRecibo.Item("ImporteMonetario") = If(rowNomina.Table.Columns.Contains("ImporteMonetario"), rowNomina.Item("ImporteMonetario"), DBNull.Value)
                                                        gRecibos.Rows.Add(rowRecibo)
                                                        DataAccess.IdRecibo += 1
                                                    Next
                                                    ' For a later dataset, AddGenericRowG adds a master
                                                    ' row and a comprobante header from the last
                                                    ' indexes. The detail rows of IdComprobante - 1 are
                                                    ' then copied with NUM_DOC moved to IdComprobante.
                                                    ' The comprobante counter advances only after this
                                                    ' copy, because the copy reads the old id and writes
                                                    ' the new one.
                                                    If iNomina12 > 0 Then

                                                        DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows.Add(DataAccess.AddGenericRowG(DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent, DataAccess.IdMaestra - 1))
                                                        DataAccess.IdMaestra += 1

                                                        DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows.Add(DataAccess.AddGenericRowG(DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent, DataAccess.IdComprobante - 1))

                                                        ' The detail rows are selected before any copy is
                                                        ' added, so the copies are not picked up by the same
                                                        ' loop.
                                                        Dim rowsdet As DataRow() = DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Select(String.Format("NUM_DOC={0}", DataAccess.IdComprobante - 1))
                                                        For irow As Integer = 0 To rowsdet.Length - 1
                                                            Dim rowdet As DataRow = rowsdet(irow)
                                                            Dim newrowdet As DataRow = DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.NewRow
                                                            For Each col As DataColumn In DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Columns
                                                                newrowdet.Item(col.ColumnName) = rowdet.Item(col.ColumnName)
                                                            Next
                                                            DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Add(newrowdet)
                                                            DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows(DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Count - 1).BeginEdit()

                                                            DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows(DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Count - 1).Item("NUM_DOC") = DataAccess.IdComprobante

                                                            DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows(DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteDET").DataContent.Rows.Count - 1).EndEdit()
                                                        Next
                                                        DataAccess.IdComprobante += 1

                                                        ' After the increment, position IdComprobante - 1 is
                                                        ' the new header, which is linked to the newest
                                                        ' master row and given the suffixed UUID.
                                                        DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(DataAccess.IdComprobante - 1).BeginEdit()
                                                        DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(DataAccess.IdComprobante - 1).Item("IdgMaestra") = DataAccess.IdMaestra - 1
                                                        DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(DataAccess.IdComprobante - 1).Item("UUID") = String.Format("{0}-{1}", gMaestraInfo.uuid, iNomina12.ToString)
                                                        DataAccess.BooksList.Find(Function(x) x.BookName = "gComprobanteENC").DataContent.Rows(DataAccess.IdComprobante - 1).EndEdit()
                                                    End If
                                                    ' The master row at position IdMaestra - 1 gets the
                                                    ' payroll key, the first concept's description as
                                                    ' TipoNomina, the payment date and the periodicity.
                                                    ' That row is the file's own row for the first
                                                    ' dataset and the newly added row for later ones.
                                                    ' Only later datasets also get the suffixed UUID.
                                                    DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows(DataAccess.IdMaestra - 1).BeginEdit()
                                                    DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows(DataAccess.IdMaestra - 1).Item("ClaveNomina") = ClaveNomina
                                                    DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows(DataAccess.IdMaestra - 1).Item("TipoNomina") = oComprobante32.Conceptos(0).descripcion
                                                    DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows(DataAccess.IdMaestra - 1).Item("FechaPago") = FechaPago
                                                    DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows(DataAccess.IdMaestra - 1).Item("PeriodicidadPago") = PeriodicidadPago
                                                    If iNomina12 > 0 Then
                                                        DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows(DataAccess.IdMaestra - 1).Item("UUID") = String.Format("{0}-{1}", gMaestraInfo.uuid, iNomina12.ToString)
                                                    End If
                                                    DataAccess.BooksList.Find(Function(x) x.BookName = DataAccess.BookName).DataContent.Rows(DataAccess.IdMaestra - 1).EndEdit()
                                                    iNomina12 += 1
                                                Next
                                            End If
                                        End If
                                        ' Only the base UUID is recorded here, even when payments
                                        ' or payroll receipts added suffixed ones.
                                        CollectionUUID.Add(NewUUID)
                                        ResultGetArchivos.Rows.Add(NewUUID)

                                        ' This call passes the client, supplier, worker and
                                        ' product datasets. Any exception it raises is dropped and
                                        ' does not fail the file.
                                        Dim fbal = New CLS_AdditionalComponentsBAL
                                        Try
                                            fbal.FillAdditionalBooks(gMaestraInfo.Origen, xmlfile, ClientsDataset, SuppliersDataset, TrabajadorDataset,
                ProductDataset, SupplierProductDataset, TrabajadorProductDataset)
                                        Catch ex As Exception
                                        End Try

                                    Else
                                        ' A file that fails IsValid is logged with this message,
                                        ' and no rows are built for it.
                                        Throw New Exception("El archivo no es un comprobante válido")
                                    End If

                                Catch ex As Exception
                                    ' The message is escaped and cut to 100 characters with "..."
                                    ' appended before it replaces ResultMessage. A non-empty
                                    ' ErrorMessage marks the file as failed in the Finally below.
                                    ErrorMessage = Funciones.sqlEscape(Funciones.StringLimit(ex.Message, 100, "..."))
                                    rZalrevikValidation.Item("ResultMessage") = ErrorMessage
                                Finally
                                    'ToBitacora
                                    Dim rowBitacora As DataRow = DataAccess.BooksList.Find(Function(x) x.BookName = "gBitacora").DataContent.NewRow
                                    rowBitacora.Item("NUM_DOC") = DataAccess.IdBitacora
                                    If String.IsNullOrEmpty(ErrorMessage) Then
                                        rowBitacora.Item("IdgMaestra") = DataAccess.IdMaestra - 1
                                        ' BatchImported keeps the validation rows of the files
                                        ' that succeeded, so they can be logged again if the batch
                                        ' insert fails.
                                        BatchImported.Add(rZalrevikValidation)
                                    End If
                                    If String.IsNullOrEmpty(ErrorMessage) Then rZalrevikValidation.Item("ResultMessage") = "Importado ok"
                                    ' NewBitacora is shared by all files and by ImportDocument,
                                    ' and each file overwrites its fields before Save. A missing
                                    ' file name, XML, full name or origin falls back to a fixed
                                    ' text.
                                    If NewBitacora Is Nothing Then NewBitacora = New CLS_BitacoraInfo
                                    NewBitacora.FileName = IIf(Not IsDBNull(rZalrevikValidation.Item("FileName")), rZalrevikValidation.Item("FileName"), "Archivo Invalido")
                                    NewBitacora.FechaImportacion = Now.Date
                                    NewBitacora.XML = IIf(Not IsDBNull(rZalrevikValidation.Item("XML")), rZalrevikValidation.Item("XML"), "No se reconoce como archivo válido.")
                                    NewBitacora.FullFileName = IIf(Not IsDBNull(rZalrevikValidation.Item("FullFileName")), rZalrevikValidation.Item("FullFileName"), "Archivo Invalido")
                                    NewBitacora.Origen = IIf(Not IsDBNull(rZalrevikValidation.Item("Origen")), rZalrevikValidation.Item("Origen"), "Desconocido")
                                    NewBitacora.FechaDeEvento = Now.Date
                                    NewBitacora.Message = rZalrevikValidation.Item("ResultMessage")
                                    NewBitacora.Usuario = gUsuario.Login
                                    NewBitacora.Evento = "Importación"

                                    ' One log entry is saved per file here, before the batch
                                    ' insert, so a file logged as imported can still fail when the
                                    ' batch is written.
                                    BitacoraBAL.Save(NewBitacora)

                                    ' This second FillAdditionalBooks call runs for any file with
                                    ' a non-empty Origen, whether it failed or not. It passes the
                                    ' six check box states in this order: client, supplier,
                                    ' worker, product, supplier product, worker product. Its error
                                    ' is written to ResultMessage after the log entry was saved,
                                    ' so it does not reach the log.
                                    If Not IsDBNull(rZalrevikValidation.Item("Origen")) AndAlso Not String.IsNullOrEmpty(rZalrevikValidation.Item("Origen")) Then
                                        Try
                                            Dim CheckedBooks As New List(Of Boolean)
                                            CheckedBooks.Add(ClienteCheckEdit.Checked)
                                            CheckedBooks.Add(ProveedorCheckEdit.Checked)
                                            CheckedBooks.Add(TrabajadorCheckEdit.Checked)
                                            CheckedBooks.Add(ProductoCheckEdit.Checked)
                                            CheckedBooks.Add(ProdProveedorCheckEdit.Checked)
                                            CheckedBooks.Add(ProdTrabajadorCheckEdit.Checked)

                                            Dim fbal = New CLS_AdditionalComponentsBAL
                                            fbal.FillAdditionalBooks(rZalrevikValidation.Item("Origen"), rZalrevikValidation.Item("FullFileName"), CheckedBooks)
                                        Catch ex As Exception
                                            rZalrevikValidation.Item("ResultMessage") = ex.ToString
                                        End Try
                                    End If
                                End Try

                                ' FileNumber is advanced for every file that reaches this point,
                                ' whether it failed or was built.
                                FileNumber += 1

                            Next

                            ' InsertBooksG runs once per batch, for all the books filled by
                            ' that batch's files. When it fails nothing of the batch is written,
                            ' so each file of the batch logged as imported gets its error.
                            Dim strbit As String = If(CollectionUUID.Count > 0, DataAccess.InsertBooksG(), String.Empty)
                            If Not String.IsNullOrEmpty(strbit) Then
                                For Each rImported As DataRow In BatchImported
                                    rImported.Item("ResultMessage") = strbit
                                    ' Each of these entries carries 0 and the insert error. They
                                    ' come in addition to the "Importado ok" entries already saved
                                    ' for the same files.
                                    CLS_BitacoraBAL.PushBitacora("Importación", rImported.Item("FileName"), rImported.Item("FullFileName"), 0, strbit, rImported.Item("Origen"), rImported.Item("XML"))
                                Next
                            End If

                            ' The status check runs once per batch, only after a successful insert
                            ' and only when its check box is on. It receives the master schema
                            ' table.
                            If String.IsNullOrEmpty(strbit) AndAlso ChkEValidaEstatusSAT.Checked Then
                                ValidarDocumentosBULK(gMaestraDT)
                            End If

                            ' FileNumber - 1 counts the files handed to ImportDocument so far, and
                            ' CountError counts those skipped for lack of a UUID. The two add
                            ' up to Archivos.Length only after the last batch, and that sets
                            ' Finished so the outer Do loop stops. FileNumber and CountError are never
                            ' reset, so a second pass of the outer loop keeps counting from
                            ' where the first one ended.
                            If (Archivos.Length - CountError = FileNumber - 1) Then
                                Finished = True
                            End If
                        Next
                    Loop


                End If
            End If
        Catch ex As Exception
            ' The log entry for an aborted import names the folder by its last path part and full
            ' path. It carries the message escaped and cut to 100 characters, origin "Desconocido"
            ' and an empty XML.
            CLS_BitacoraBAL.PushBitacora("Importación", Path.GetFileName(Directorio), Directorio, 0, Funciones.sqlEscape(Funciones.StringLimit(ex.Message, 100, "...")), "Desconocido", String.Empty)
        End Try
    End Sub


#End Region

End Class
