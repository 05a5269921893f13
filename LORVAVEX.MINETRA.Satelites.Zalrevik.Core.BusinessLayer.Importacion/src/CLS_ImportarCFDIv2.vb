' Imports XML files into the database in batches. A directory listing or file list is split into
' batches, a LoaderDataSet reads each batch into a DataSet of related tables, and those tables are
' bulk-copied in one transaction per batch. Before writing, SetIds turns the batch-local NUM_DOC
' numbers and link columns into database ids by adding the current folio of each destination book.
' SetCamposHomologados stamps every configured table with the book id and load time. The
' field-equivalence list loaded in the constructor decides which tables are written, to which
' table, and with which column mappings. After all batches, the extra master-data tables gathered
' by the loader go through a separate path that builds a staging table per book and passes it to a
' stored procedure.
Imports System.Data.SqlClient
Imports System.IO
Imports ImportCore.Loader
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Importacion
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Public Class CLS_ImportarCFDIv2

#Region "Attributes"
    Private _MaestraDAL As CLS_MAESTRA
    Private gMaestraBAL As New CLS_gMaestraBAL
    Private ImpProductosBAL As New CLS_ImpuestoProducto_BAL
    Private ConfGeneralBAL As CLS_GeneralConfigBAL
    Private _ConfGeneralInfo As CLS_GeneralConfigInfo
    Private ReadOnly _CompaniaBAL As CLS_CompaniaBAL
    Private ReadOnly _CompaniaInfo As CLS_CompaniaInfo
    Private ReadOnly _AgrupacionesBAL As CLS_AgrupacionesBAL
    Private ReadOnly _Agrupaciones As List(Of CLS_AgrupacionesInfo)
    ''' <summary>
    ''' Maximum number of XML paths per batch in the directory overload of StartImport; each batch
    ''' is loaded and committed separately.
    ''' </summary>
    Private LIMIT_XML As Integer = 1000

    ''' <summary>
    ''' Libro de equivalencia 
    ''' </summary>
    Private _ConfigFields_BAL As CLS_FieldsImport_BAL
    ''' <summary>
    ''' Field-equivalence entries for this product, read once in the constructor. Each maps a source
    ''' table name (BookOrigen) to a destination book, an internal table and column mappings, and
    ''' the list order is the order in which SetIds numbers tables.
    ''' </summary>
    Private _ConfigFields As List(Of CLS_FieldsImport_Info)
    ''' <summary>
    ''' Libro de equivalencia 
    ''' </summary>
    Private _BookBAL As LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
    Private ConnectionString As String
    Dim _IsNullEstadoDeCuentaCombustible As Boolean
    Dim _gMaestraDAL As CLS_gMaestraDAL
    ''' <summary>
    ''' UUIDs of already stored documents that the loader reported for the current batch;
    ''' ProcessImportXML resets it per batch, and ImportBulk deletes them first when overwriting.
    ''' </summary>
    Dim dtUUIDsExistentes As New DataTable
    ''' <summary>
    ''' These three hold the last batch's DataSet and its gMaestra and gBitacora tables; the two
    ''' tables keep an earlier batch's table when the current batch has no rows in them.
    ''' </summary>
    Public dataToImport As DataSet
    Public dtMaestra As DataTable
    Public dtBitacora As DataTable

#End Region

#Region "Properties"
    ''' <summary>
    ''' Progress object given to the loader before each batch, so the title and total set here and
    ''' by the loader reach whoever reads this property.
    ''' </summary>
    Public Property Message As New ImportCore.Import.ImportMessagesDto
    ''' <summary>
    ''' When true, SetIds leaves EstadoDeCuentaCombustible rows with their local numbers, even if
    ''' the general configuration enables that table.
    ''' </summary>
    Public Property IsNullEstadoDeCuentaCombustible As Boolean
        Get
            Return _IsNullEstadoDeCuentaCombustible
        End Get
        Set(value As Boolean)
            _IsNullEstadoDeCuentaCombustible = value
        End Set
    End Property

    Dim _ActiveResumen As Boolean = False

    ''' <summary>
    ''' Turns on the collection of each batch's ResumeImport rows for GetResumenImport; it has to be
    ''' set before an import starts, because InitResume creates the table only at that point.
    ''' </summary>
    Public Property ActiveResume As Boolean
        Get
            Return _ActiveResumen
        End Get
        Set(value As Boolean)
            _ActiveResumen = value
        End Set
    End Property

    Dim _dtResume As DataTable

    Private Property dtResume As DataTable
        Get
            Return _dtResume
        End Get
        Set(value As DataTable)
            _dtResume = value
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' An empty or whitespace connection string falls back to the system connection string, and the
    ''' data-access objects built here are given the resolved value. General configuration, field
    ''' equivalences, company data and groupings are read once here, so an existing instance does
    ''' not see later changes to them.
    ''' </summary>
    Public Sub New(Optional ConnectionString As String = "")
        Me.ConnectionString = If(String.IsNullOrWhiteSpace(ConnectionString), CONFIG.SystemConnectionString, ConnectionString)
        _MaestraDAL = New CLS_MAESTRA With {
            .ConnectionString = Me.ConnectionString
        }
        _gMaestraDAL = New CLS_gMaestraDAL With {
            .ConnectionString = Me.ConnectionString
        }
        ConfGeneralBAL = New CLS_GeneralConfigBAL With {
            .ConnectionString = Me.ConnectionString
        }
        _ConfGeneralInfo = ConfGeneralBAL.GetGeneralConfig
        _ConfigFields_BAL = New CLS_FieldsImport_BAL("") With {.ConnectionString = Me.ConnectionString}
        ' Only equivalences configured for the Zalrevik product are loaded; SetIds throws if this
        ' comes back Nothing.
        _ConfigFields = _ConfigFields_BAL.GetFieldsByProduct("Zalrevik")
        _BookBAL = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}

        _CompaniaBAL = New CLS_CompaniaBAL
        _CompaniaInfo = _CompaniaBAL.GetCompaniaInfo
        _AgrupacionesBAL = New CLS_AgrupacionesBAL
        _Agrupaciones = _AgrupacionesBAL.GetAgreupacionesDefault()
    End Sub
#End Region

    ''' <summary>
    ''' Treats the whole list as one batch, whatever its length compared with LIMIT_XML.
    ''' </summary>
    Public Function StartImport(solicitud As LoaderSettingsDto, files As List(Of String)) As String
        Dim fs As List(Of List(Of String)) = New List(Of List(Of String)) From {files}
        Return ProcessImportXML(solicitud, fs)
    End Function

    ''' <summary>
    ''' Splits the *.xml files of a directory into batches of at most LIMIT_XML paths. Trace with
    ''' 2500 files and a limit of 1000: the counter reaches 1000 when file 1001 arrives and closes
    ''' the first batch; at file 2001 it closes the second and shrinks the limit to the 500 left;
    ''' the last batch is added when i reaches 2500. With no files, ProcessImportXML gets an empty
    ''' list. Errors, including a missing directory, return as a message and are not thrown.
    ''' </summary>
    Public Function StartImport(solicitud As LoaderSettingsDto, pathXmls As String) As String
        Dim message As String
        Try
            If solicitud Is Nothing OrElse String.IsNullOrWhiteSpace(pathXmls) Then Throw New Exception("Hacen falta parametros para iniciar el proceso")
            Dim dirInfo = New DirectoryInfo(pathXmls)
            Dim files As FileInfo() = dirInfo.GetFiles("*.xml")
            Dim counter As Integer = 0
            Dim i As Integer = 0
            Dim indexLimit As Integer = files.Length

            Dim countOfLists As New List(Of List(Of String))
            Dim lstcount As New List(Of String)

            Me.Message.Title = "Leyendo información del directorio..."
            Me.Message.Total = indexLimit
            Dim dif As Integer = 0
            Dim batchLimit As Integer = LIMIT_XML

            For Each file As FileInfo In files
                ' A full batch is closed only when the next file arrives, so a batch that ends at
                ' the last file is added by the check further down.
                If counter = batchLimit Then
                    countOfLists.Add(lstcount)
                    lstcount = New List(Of String)
                    counter = 0
                    ' dif is the number of files still to place; when it is below the limit, it
                    ' becomes the size of the last batch.
                    dif = indexLimit - i
                    If dif < batchLimit Then
                        batchLimit = dif
                    End If
                End If
                lstcount.Add(file.FullName.Trim)
                counter += 1
                i += 1
                ' Adds the final, possibly partial, batch once the last file is placed.
                If indexLimit = i Then
                    countOfLists.Add(lstcount)
                End If
            Next
            message = ProcessImportXML(solicitud, countOfLists)
        Catch ex As Exception
            message = $"StartImport: {ex.Message}"
        End Try
        Return message
    End Function

    ''' <summary>
    ''' Copies the default groupings into loader DTOs. The result is an empty list when there are no
    ''' groupings or the list is Nothing, because a Nothing Count makes the comparison false.
    ''' </summary>
    Private Function GetAgrupaciones() As List(Of ImportCore.Import.AroupingsDto)
        Dim agrupaciones As New List(Of ImportCore.Import.AroupingsDto)
        If _Agrupaciones?.Count > 0 Then
            For Each agrupacion As CLS_AgrupacionesInfo In _Agrupaciones
                Dim It As New ImportCore.Import.AroupingsDto With {
                    .Id = agrupacion.Id,
                    .Name = agrupacion.Nombre,
                    .Source = agrupacion.Origen,
                    .TypeCFDI = agrupacion.TipoComprobante
                }
                agrupaciones.Add(It)
            Next

        End If
        Return agrupaciones
    End Function

    ''' <summary>
    ''' Recibe una lista de listas de rutas de archivos, para hacer el proceso de importacion
    ''' </summary>
    Private Function ProcessImportXML(solicitud As LoaderSettingsDto, listFilesToImport As List(Of List(Of String))) As String
        ' Each batch is loaded, numbered and bulk-copied in its own transaction. A failing batch
        ' adds its error text to the result and the loop continues, so batches already written
        ' stay committed. InitResume must run first so the resume table exists before batches
        ' merge into it.
        InitResume()
        Dim message As String = String.Empty
        Dim loader As New LoaderDataSet(ConnectionString)

        ' The import flags for clients, suppliers, employees and products, the error folder and
        ' the date type come from the general configuration; only the import type, overwrite,
        ' request ids and file keeping come from the caller.
        loader.SetConfigImport(New LoaderSettingsDto With {
            .ImportType = solicitud.ImportType,
            .Overwrite = solicitud.Overwrite,
            .IdSolicitud = solicitud.IdSolicitud,
            .Clients = _ConfGeneralInfo.AutoImportClient,
            .Suppliers = _ConfGeneralInfo.AutoImportSupplier,
            .Employees = _ConfGeneralInfo.AutoImportTrabajador,
            .Products = _ConfGeneralInfo.AutoImportProducts,
            .ProductSuppliers = _ConfGeneralInfo.AutoImportSupplierProducts,
            .ProductEmployees = _ConfGeneralInfo.AutoImportTrabajadorProducts,
            .SolicitudId = solicitud.SolicitudId,
            .KeepFiles = solicitud.KeepFiles,
            .FolderErrorsDefault = _ConfGeneralInfo.ImportErrorPath,
            .TipoFecha = _ConfGeneralInfo.TipoFecha,
            .RFCCompany = _CompaniaInfo.Rfc,
            .Aroupings = GetAgrupaciones(),
            .User = gUsuario.Login
        })

        ' Gives the loader the gMaestra header table and its UUID column for its lookup of
        ' existing documents.
        Dim tableName As String = _MaestraDAL.GetHeaderTableName("gMaestra")
        loader.SetLoaderQuery(ConnectionString, tableName, "UUID")
        Dim indexStart As Integer = 0
        For Each files As List(Of String) In listFilesToImport
            Try
                loader.ImportMessage = Me.Message
                loader.InitConfig()
                If indexStart > 0 Then loader.Counter = listFilesToImport(indexStart - 1).Count
                dataToImport = loader.Load(files)
                ' When a positive branch id is set, every gMaestra row of the batch is stamped
                ' with it as text before ids are assigned.
                If IDSucursal > 0 Then
                    For Each row As DataRow In dataToImport.Tables("gMaestra").Rows
                        row("Sucursal") = IDSucursal.ToString()
                    Next
                End If
                If dataToImport.Tables("gMaestra").Rows.Count > 0 Then
                    dtMaestra = dataToImport.Tables("gMaestra")
                End If
                If dataToImport.Tables("gBitacora").Rows.Count > 0 Then
                    dtBitacora = dataToImport.Tables("gBitacora")
                End If
                ' Reset per batch so that ImportBulk never deletes UUIDs reported for an earlier
                ' batch.
                dtUUIDsExistentes = New DataTable
                If loader.dtUUIDsExistentes IsNot Nothing Then
                    dtUUIDsExistentes = loader.dtUUIDsExistentes
                End If
                ' Column stamping comes before ImportBulk so that the added CVE_BLOQ and FHA_ALTA
                ' columns are in the tables it copies.
                SetCamposHomologados(dataToImport)
                ImportBulk(dataToImport, solicitud.Overwrite, ConnectionString)

                If _ActiveResumen Then
                    ' Adds the batch's ResumeImport rows to the shared table. If ActiveResume was
                    ' turned on after InitResume ran, dtResume is Nothing, and this throws into
                    ' the batch's error message.
                    dtResume.Merge(dataToImport.Tables("ResumeImport"))
                End If

            Catch ex As Exception
                message &= ex.Message
                Console.WriteLine(ex.Message)
            End Try
        Next

        ' Additional books are written once, after all batches, from what the loader gathered over
        ' the whole run; their errors are appended to the same message.
        message &= ImportBooksAdicionales(loader.GetDsAditionals(), ConnectionString)
        Return message
    End Function

    ''' <summary>
    ''' Turns the batch-local numbers in NUM_DOC and in the link columns into database ids. For each
    ''' configured table with rows, the destination book's current folio minus one becomes an offset
    ''' that is added to the local number: with a folio of 501 and local numbers 1, 2 and 3, the
    ''' rows get 501, 502 and 503. Link columns take their parent table's offset, so a parent's
    ''' entry has to come before its children in _ConfigFields. A parent that comes later, is
    ''' missing or is empty leaves that offset at zero. It runs inside ImportBulk's transaction,
    ''' before the rows are written.
    ''' </summary>
    Private Sub SetIds(ByVal dataToImport As DataSet, ByRef connection As SqlConnection, ByRef transacConnection As SqlTransaction)
        If Me._ConfigFields Is Nothing Then
            Throw New Exception(String.Format("No se a configurado el book de equivalencia de campo [{0}]", "gFieldsImport"))
        End If

        ' One offset per destination book; each stays zero until its case runs in this call.
        Dim curentFolioGMaster As Integer = 0, curentFolioComprobante As Integer = 0, curentFolioImpuestoProducto As Integer = 0, curentFolioImpuestosTraslado As Integer = 0,
            curentFolioImpuestoRetencion As Integer = 0, curentFolioOperation As Integer = 0, curentFolioDocOperationRelated As Integer = 0, curentFolioPrimeraParte As Integer = 0,
            curentFolioSegundaParte As Integer = 0, curentFolioRecibo As Integer = 0, curentFolioNumOrden As Integer = 0, curentFolioComerExt As Integer = 0, curentFolioComerExtMerc As Integer = 0,
            curentFolioDescEsp As Integer = 0, curentFolioValesDeDespensaEnc As Integer = 0, curentFolioValesDeDespensaDet As Integer = 0, curentFolioCuentaCombustible As Integer = 0,
            curentFolioACuentaTerceros As Integer = 0, curentFolioTipoRelacionCFDI As Integer = 0, curentFolioUUIDRelacionadoCFDI As Integer = 0, curentFolioPagosImpuestos As Integer = 0
        ' Records whether ComplementosPagosImpuestos was numbered, which decides the parent offset
        ' used by the traslado and retención rows.
        Dim pagosImpuestosAsignados As Boolean = False

        For Each config As CLS_FieldsImport_Info In Me._ConfigFields
            ' Tables(name) returns Nothing for a table that is not in the DataSet, so books that
            ' are absent or empty in this batch are skipped.
            Dim dr As DataTable = dataToImport.Tables(config.BookOrigen)
            If (dr IsNot Nothing AndAlso dr.Rows.Count > 0) Then
                Select Case config.BookOrigen
                    Case "gMaestra"
                        curentFolioGMaster = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioGMaster -= 1
                        ' gMaestra is the root: most child tables shift their link columns by this
                        ' offset.
                        For Each row As DataRow In dataToImport.Tables("gMaestra").Rows
                            row("NUM_DOC") = curentFolioGMaster + Convert.ToInt32(row("NUM_DOC").ToString())
                        Next
                    Case "gComprobanteENC"
                        curentFolioComprobante = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioComprobante -= 1
                        For Each row As DataRow In dataToImport.Tables("gComprobanteENC").Rows
                            row("NUM_DOC") = curentFolioComprobante + Convert.ToInt32(row("NUM_DOC").ToString())
                            ' IdgMaestra links each header to its gMaestra row, so it takes the
                            ' gMaestra offset.
                            row("IdgMaestra") = curentFolioGMaster + Convert.ToInt32(row("IdgMaestra").ToString())
                        Next
                    Case "gComprobanteDET"
                        curentFolioDocOperationRelated = _gMaestraDAL.GetNextId(New CLS_MAESTRA().GetDetailTableName(config.BookDestino), connection, transacConnection)
                        curentFolioDocOperationRelated -= 1
                        For Each row As DataRow In dataToImport.Tables("gComprobanteDET").Rows
                            ' Detail rows take the gComprobanteENC offset in NUM_DOC, which ties
                            ' each one to its header.
                            row("NUM_DOC") = curentFolioComprobante + Convert.ToInt32(row("NUM_DOC").ToString())
                        Next
                    Case "ImpuestoProducto"
                        curentFolioImpuestoProducto = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioImpuestoProducto -= 1
                        For Each row As DataRow In dataToImport.Tables("ImpuestoProducto").Rows
                            row("NUM_DOC") = curentFolioImpuestoProducto + Convert.ToInt32(row("NUM_DOC").ToString())
                        Next
                    Case "ImpuestosTraslados"
                        curentFolioImpuestosTraslado = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioImpuestosTraslado -= 1
                        For Each row As DataRow In dataToImport.Tables("ImpuestosTraslados").Rows
                            row("NUM_DOC") = curentFolioImpuestosTraslado + Convert.ToInt32(row("NUM_DOC").ToString())
                            ' In both tax tables, IdComprobante is shifted by the gMaestra offset,
                            ' not by the gComprobanteENC one.
                            row("IdComprobante") = curentFolioGMaster + Convert.ToInt32(row("IdComprobante").ToString())
                        Next
                    Case "ImpuestosRetenciones"
                        curentFolioImpuestoRetencion = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioImpuestoRetencion -= 1
                        For Each row As DataRow In dataToImport.Tables("ImpuestosRetenciones").Rows
                            row("NUM_DOC") = curentFolioImpuestoRetencion + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("IdComprobante") = curentFolioGMaster + Convert.ToInt32(row("IdComprobante").ToString())
                        Next
                    Case "ComplementosPagosPago"
                        curentFolioOperation = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioOperation -= 1
                        For Each row As DataRow In dataToImport.Tables("ComplementosPagosPago").Rows
                            row("NUM_DOC") = curentFolioOperation + Convert.ToInt32(row("NUM_DOC").ToString())
                            ' A payment links to gMaestra; the related documents and payment taxes
                            ' below link to the payment through curentFolioOperation.
                            row("OperacionId") = curentFolioGMaster + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "ComplementosPagosDoctoRelacionado"
                        curentFolioDocOperationRelated = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioDocOperationRelated -= 1
                        For Each row As DataRow In dataToImport.Tables("ComplementosPagosDoctoRelacionado").Rows
                            row("NUM_DOC") = curentFolioDocOperationRelated + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("OperacionId") = curentFolioOperation + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "ComplementosPagosImpuestos"
                        curentFolioPagosImpuestos = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioPagosImpuestos -= 1
                        pagosImpuestosAsignados = True
                        For Each row As DataRow In dataToImport.Tables("ComplementosPagosImpuestos").Rows
                            row("NUM_DOC") = curentFolioPagosImpuestos + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("OperacionId") = curentFolioOperation + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "ComplementosPagosTraslado"
                        curentFolioPrimeraParte = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioPrimeraParte -= 1
                        For Each row As DataRow In dataToImport.Tables("ComplementosPagosTraslado").Rows
                            row("NUM_DOC") = curentFolioPrimeraParte + Convert.ToInt32(row("NUM_DOC").ToString())
                            ' OperacionId is shifted by the ComplementosPagosImpuestos offset
                            ' when that case ran, and by the
                            ' ComplementosPagosPago offset otherwise.
                            row("OperacionId") = If(pagosImpuestosAsignados, curentFolioPagosImpuestos, curentFolioOperation) + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "ComplementosPagosRetencion"
                        curentFolioSegundaParte = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioSegundaParte -= 1
                        For Each row As DataRow In dataToImport.Tables("ComplementosPagosRetencion").Rows
                            row("NUM_DOC") = curentFolioSegundaParte + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("OperacionId") = If(pagosImpuestosAsignados, curentFolioPagosImpuestos, curentFolioOperation) + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "ComplementosPagosTotales"
                        curentFolioRecibo = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioRecibo -= 1
                        For Each row As DataRow In dataToImport.Tables("ComplementosPagosTotales").Rows
                            row("NUM_DOC") = curentFolioRecibo + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("OperacionId") = curentFolioGMaster + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "gRecibos"
                        curentFolioPrimeraParte = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioPrimeraParte -= 1
                        For Each row As DataRow In dataToImport.Tables("gRecibos").Rows
                            row("NUM_DOC") = curentFolioPrimeraParte + Convert.ToInt32(row("NUM_DOC").ToString())
                            ' Receipts link to the header through ComprobanteId and to gMaestra
                            ' through IdOperation.
                            row("ComprobanteId") = curentFolioComprobante + Convert.ToInt32(row("ComprobanteId").ToString())
                            row("IdOperation") = curentFolioGMaster + Convert.ToInt32(row("IdOperation").ToString())

                        Next
                    Case "AddendaNumOrden"
                        curentFolioNumOrden = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioNumOrden -= 1
                        For Each row As DataRow In dataToImport.Tables("AddendaNumOrden").Rows
                            ' A missing NUM_DOC counts as 0, so that row gets the bare offset, one
                            ' below the folio.
                            row("NUM_DOC") = curentFolioNumOrden + If(row("NUM_DOC") IsNot DBNull.Value, Convert.ToInt32(row("NUM_DOC").ToString()), 0)
                        Next
                    Case "ComercioExterior"
                        curentFolioComerExt = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioComerExt -= 1
                        For Each row As DataRow In dataToImport.Tables("ComercioExterior").Rows
                            row("NUM_DOC") = curentFolioComerExt + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("OperacionId") = curentFolioGMaster + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "ComercioExteriorMercancia"
                        curentFolioComerExtMerc = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioComerExtMerc -= 1
                        For Each row As DataRow In dataToImport.Tables("ComercioExteriorMercancia").Rows
                            row("NUM_DOC") = curentFolioComerExtMerc + Convert.ToInt32(row("NUM_DOC").ToString())
                            ' Goods link to their ComercioExterior row, and specific descriptions
                            ' link to goods; this three-level chain works only in this list order.
                            row("OperacionId") = curentFolioComerExt + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "MercanciaDescripcionEspecifica"
                        curentFolioDescEsp = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioDescEsp -= 1
                        For Each row As DataRow In dataToImport.Tables("MercanciaDescripcionEspecifica").Rows
                            row("NUM_DOC") = curentFolioDescEsp + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("OperacionId") = curentFolioComerExtMerc + Convert.ToInt32(row("OperacionId").ToString())
                        Next
                    Case "ValesDeDespensaENC"
                        curentFolioValesDeDespensaEnc = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioValesDeDespensaEnc -= 1
                        For Each row As DataRow In dataToImport.Tables("ValesDeDespensaENC").Rows
                            row("NUM_DOC") = curentFolioValesDeDespensaEnc + Convert.ToInt32(row("NUM_DOC").ToString())
                        Next
                    Case "ValesDeDespensaDET"
                        curentFolioValesDeDespensaDet = curentFolioValesDeDespensaEnc - 1
                        For Each row As DataRow In dataToImport.Tables("ValesDeDespensaDET").Rows
                            ' DET rows take the ENC offset in NUM_DOC and read no folio of their
                            ' own.
                            row("NUM_DOC") = curentFolioValesDeDespensaEnc + Convert.ToInt32(row("NUM_DOC").ToString())
                        Next
                    Case "EstadoDeCuentaCombustible"
                        ' Numbered only when the general configuration enables the table and
                        ' IsNullEstadoDeCuentaCombustible is false; otherwise NUM_DOC keeps its
                        ' local value.
                        If (_ConfGeneralInfo.EstadoDeCuentaCombustible AndAlso Not IsNullEstadoDeCuentaCombustible) Then
                            curentFolioCuentaCombustible = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                            curentFolioCuentaCombustible -= 1
                            For Each row As DataRow In dataToImport.Tables("EstadoDeCuentaCombustible").Rows
                                row("NUM_DOC") = curentFolioCuentaCombustible + Convert.ToInt32(row("NUM_DOC").ToString())
                            Next
                        End If
                    Case "ACuentaTerceros"
                        curentFolioACuentaTerceros = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioACuentaTerceros -= 1
                        For Each row As DataRow In dataToImport.Tables("ACuentaTerceros").Rows
                            row("NUM_DOC") = curentFolioACuentaTerceros + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("gMaestraID") = curentFolioGMaster + Convert.ToInt32(row("gMaestraID").ToString())
                        Next
                    Case "TipoRelacionCFDI"
                        curentFolioTipoRelacionCFDI = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioTipoRelacionCFDI -= 1
                        For Each row As DataRow In dataToImport.Tables("TipoRelacionCFDI").Rows
                            row("NUM_DOC") = curentFolioTipoRelacionCFDI + Convert.ToInt32(row("NUM_DOC").ToString())
                            row("IdOperacion") = curentFolioGMaster + Convert.ToInt32(row("IdOperacion").ToString())
                        Next
                    Case "UUIDRelacionadoCFDI"
                        curentFolioUUIDRelacionadoCFDI = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioUUIDRelacionadoCFDI -= 1
                        For Each row As DataRow In dataToImport.Tables("UUIDRelacionadoCFDI").Rows
                            row("NUM_DOC") = curentFolioUUIDRelacionadoCFDI + Convert.ToInt32(row("NUM_DOC").ToString())
                            ' IdTipo links to the TipoRelacionCFDI row and IdOperacion links to
                            ' gMaestra.
                            row("IdTipo") = curentFolioTipoRelacionCFDI + Convert.ToInt32(row("IdTipo").ToString())
                            row("IdOperacion") = curentFolioGMaster + Convert.ToInt32(row("IdOperacion").ToString())
                        Next

                    Case "gBitacora"
                        Dim curentFolioBitacora As Integer = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolioBitacora -= 1
                        For Each row As DataRow In dataToImport.Tables("gBitacora").Rows
                            ' Here and in FailImportXml, the local NUM_DOC is converted as a
                            ' 64-bit value.
                            row("NUM_DOC") = curentFolioBitacora + Convert.ToInt64(row("NUM_DOC").ToString())
                            ' A blank IdgMaestra (a file that was not imported) is left blank,
                            ' as NULL, instead of shifted: Convert would throw on an empty string.
                            If (Not String.IsNullOrWhiteSpace(row("IdgMaestra").ToString)) Then
                                row("IdgMaestra") = curentFolioGMaster + Convert.ToInt32(row("IdgMaestra").ToString())
                            Else
                                row("IdgMaestra") = DBNull.Value
                            End If
                        Next
                    Case "FailImportXml"
                        ' FailImportXml rows get only a NUM_DOC; they have no link column to
                        ' shift.
                        Dim curentFolio As Integer = _gMaestraDAL.GetFolioOnly(config.BookDestino, connection, transacConnection)
                        curentFolio -= 1
                        For Each row As DataRow In dataToImport.Tables("FailImportXml").Rows
                            row("NUM_DOC") = curentFolio + Convert.ToInt64(row("NUM_DOC").ToString())
                        Next
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds two columns to each configured table in the DataSet: CVE_BLOQ, defaulting to the
    ''' destination book's id, and FHA_ALTA, defaulting to the current time. An existing column is
    ''' dropped first so that Columns.Add does not fail on a duplicate name. Rows already in the
    ''' table take the default when the column is added, so all rows of a table get the same book id
    ''' and the same timestamp.
    ''' </summary>
    Private Sub SetCamposHomologados(ByVal dataSet As DataSet)
        Try
            For Each infoCfg As CLS_FieldsImport_Info In Me._ConfigFields
                Dim dt As DataTable = dataSet.Tables(infoCfg.BookOrigen)
                If dt IsNot Nothing Then

                    If (dt.Columns.Contains("CVE_BLOQ")) Then
                        dt.Columns.Remove("CVE_BLOQ")
                    End If
                    If (dt.Columns.Contains("FHA_ALTA")) Then
                        dt.Columns.Remove("FHA_ALTA")
                    End If

                    dt.Columns.Add(New DataColumn() With {
                        .ColumnName = "CVE_BLOQ",
                        .DataType = GetType(Integer),
                        .DefaultValue = Me._BookBAL.GetBook(infoCfg.BookDestino)?.Id
                    })

                    dt.Columns.Add(New DataColumn() With {
                        .ColumnName = "FHA_ALTA",
                        .DataType = GetType(Date),
                        .DefaultValue = Date.Now()
                    })
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub ImportBulk(ByVal dataSet As DataSet, OverWrite As Boolean, ByVal ConnectionString As String)
        Dim connection As SqlConnection = Nothing
        ' Appends a connection timeout, in seconds, to the caller's connection string for opening
        ' this connection.
        connection = New SqlConnection(String.Format("{0}; timeout=999", ConnectionString))
        Dim transacConnection As SqlTransaction = Nothing
        Try
            connection.Open()
            transacConnection = connection.BeginTransaction(IsolationLevel.ReadCommitted)

            Message.Title = "Importando Xmls..."
            Dim levelCalculate As String = String.Empty
            ' With overwrite on, stored documents whose UUIDs appear again are deleted before the
            ' new rows go in. The UUIDs go into the #UUIDExistentes temporary table, which exists
            ' only on this connection, so creating, filling, deleting and dropping must all use
            ' this connection and transaction, in this order.
            If (OverWrite AndAlso dtUUIDsExistentes IsNot Nothing AndAlso dtUUIDsExistentes.Rows.Count > 0) Then
                gMaestraBAL.CreateTableUUIDS_TMP(transacConnection)
                ImportBulkUUID_TMP(dtUUIDsExistentes, connection, transacConnection)
                gMaestraBAL.ExecDeleteUUIDs(transacConnection)
                gMaestraBAL.DROPTableUUIDS_TMP(transacConnection)
            End If

            ' Ids are assigned after the deletion and inside the transaction, so the folios read
            ' are the ones current when the rows are written.
            SetIds(dataSet, connection, transacConnection)

            For Each dt As DataTable In dataSet.Tables
                ' ResumeImport is a report table kept in memory and is not written.
                If dt.TableName = "ResumeImport" Then
                    Continue For
                End If
                Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(connection, SqlBulkCopyOptions.Default, transacConnection)
                    If dt.Rows.Count > 0 Then
                        ' A table with no entry in _ConfigFields is skipped. Rows go to
                        ' BookDestinoInterno, while folios are tracked on BookDestino; with no
                        ' Detalle, no mappings are added, and SqlBulkCopy pairs columns by
                        ' position.
                        Dim config As CLS_FieldsImport_Info = _ConfigFields.Find(Function(x) x.BookOrigen = dt.TableName)
                        If (config IsNot Nothing) Then
                            bulkCopy.DestinationTableName = config.BookDestinoInterno
                            config.Detalle?.ForEach(Function(ByVal detail As CLS_FieldsImportDetail_Info) bulkCopy.ColumnMappings.Add(detail.CampoOrigen, detail.CampoDestino))
                            bulkCopy.BulkCopyTimeout = 9999
                            bulkCopy.WriteToServer(dt)
                            ' After each table, GetFolio is called with the written row count for
                            ' the book, except for tables whose source name contains DET, such as
                            ' gComprobanteDET and ValesDeDespensaDET.
                            If Not config.BookOrigen.Contains("DET") Then
                                _gMaestraDAL.GetFolio(config.BookDestino, dt.Rows.Count, connection, transacConnection)
                            Else
                                If config.BookOrigen = "gComprobanteDET" Then
                                    Dim destinoInterno As String = config.BookDestinoInterno
                                End If
                            End If
                        End If
                    End If
                End Using
            Next
            ' Commit comes only after every table is written, so any failure above rolls back the
            ' whole batch, deletions included, and the catch rethrows to ProcessImportXML.
            transacConnection.Commit()

        Catch ex As Exception
            If transacConnection IsNot Nothing Then transacConnection.Rollback()
            Throw ex
        Finally
            If connection IsNot Nothing Then
                connection.Close()
                connection.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes every table of a DataSet on a connection and transaction owned by the caller, who
    ''' also commits or rolls back. Unlike the overload above, it does not skip ResumeImport,
    ''' deletes no UUIDs, assigns no ids, and passes the row count plus one to GetFolio.
    ''' </summary>
    Private Sub ImportBulk(ByVal dataSet As DataSet, ByRef Connection As SqlConnection, ByRef transacConnection As SqlTransaction)
        Try

            For Each dt As DataTable In dataSet.Tables
                Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(Connection, SqlBulkCopyOptions.Default, transacConnection)
                    If dt.Rows.Count > 0 Then
                        Dim config As CLS_FieldsImport_Info = _ConfigFields.Find(Function(x) x.BookOrigen = dt.TableName)
                        If (config IsNot Nothing) Then
                            bulkCopy.DestinationTableName = config.BookDestinoInterno
                            config.Detalle?.ForEach(Function(ByVal detail As CLS_FieldsImportDetail_Info) bulkCopy.ColumnMappings.Add(detail.CampoOrigen, detail.CampoDestino))
                            bulkCopy.BulkCopyTimeout = 9999
                            bulkCopy.WriteToServer(dt)
                            If Not config.BookOrigen.Contains("DET") Then
                                _gMaestraDAL.GetFolio(config.BookDestino, dt.Rows.Count + 1, Connection, transacConnection)
                            End If
                        End If
                    End If
                End Using
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills #UUIDExistentes. The caller must pass the connection and transaction on which that
    ''' table was created, because a # table is visible only to its own session. No mappings are
    ''' set, so columns are paired by position.
    ''' </summary>
    Private Sub ImportBulkUUID_TMP(ByVal dtUUIDs As DataTable, ByVal Connection As SqlConnection, ByVal transacConnection As SqlTransaction)
        Try
            Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(Connection, SqlBulkCopyOptions.Default, transacConnection)

                bulkCopy.DestinationTableName = "#UUIDExistentes"
                bulkCopy.BulkCopyTimeout = 9999
                bulkCopy.WriteToServer(dtUUIDs)
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Metodo generico para insertar un datatable donde el nombre de la columnas debe coincidir con el de la tabla de destino.
    ''' </summary>
    Public Shared Function InsertTable(ByVal dt As DataTable, ByVal DestinationTable As String, ByRef connection As SqlConnection) As String
        ' Returns an empty string on success, and also for a Nothing table or an empty destination
        ' name; otherwise it returns the bulk-copy error text, so callers check the result instead
        ' of catching. It runs without a transaction on a connection the caller has opened. No
        ' column mappings are set, so columns are paired by position, not by name.
        Dim message As String = String.Empty

        If (dt Is Nothing) Then Return message
        If (String.IsNullOrEmpty(DestinationTable)) Then Return message

        Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(connection)
            Try
                bulkCopy.DestinationTableName = DestinationTable
                bulkCopy.WriteToServer(dt)
                bulkCopy.Close()
                message = String.Empty
            Catch ex As Exception
                message = ex.Message
            End Try
        End Using
        Return message
    End Function

    ''' <summary>
    ''' Writes the additional master-data books the loader gathered. AditionalBooksMaster has one
    ''' row per book, giving its DataSet table, a staging table name, a field list, key fields and
    ''' an overwrite flag. For each book with rows, a new connection creates the staging table,
    ''' inserts the deduplicated rows and runs SP_BulkInsertToTables. Errors are collected as text,
    ''' each ending in '|', so one failing book does not stop the others.
    ''' </summary>
    Public Function ImportBooksAdicionales(_dsAditionals As DataSet, ConnectionString As String) As String
        Dim message As String
        Try
            message = String.Empty
            If _dsAditionals IsNot Nothing AndAlso _dsAditionals.Tables IsNot Nothing AndAlso
                _dsAditionals.Tables.Count > 0 AndAlso
                _dsAditionals.Tables("AditionalBooksMaster") IsNot Nothing Then
                For Each dr As DataRow In _dsAditionals.Tables("AditionalBooksMaster").Rows
                    'Update table Temporal 
                    If (_dsAditionals.Tables(dr.Item("Book").ToString()).Rows?.Count > 0) Then
                        Dim connection As New SqlConnection(ConnectionString)
                        Try
                            connection.Open()
                            ' CreateBookTemp must run first: it creates the staging table and
                            ' rewrites Fields on the master row found by this book name. The
                            ' projection and the stored procedure then read that rewritten list.
                            CreateBookTemp(dr("Book").ToString(), dr("TableTemp").ToString(), _dsAditionals, connection)
                            Dim strMessage As String = InsertTable(GetColumnsOfTemp(GetDataTempByBookName((dr("Book").ToString()), _dsAditionals), dr("Fields").ToString()), dr("TableTemp").ToString(), connection)
                            If String.IsNullOrEmpty(strMessage) Then
                                Dim dt As New DataTable
                                Using command As New SqlCommand("EXEC [dbo].[SP_BulkInsertToTables] @p0, @p1, @p2, @p3, @p4, @p5", connection)
                                    ' Missing user initials are sent as an empty string.
                                    command.Parameters.AddWithValue("@p0", If(gUsuario.Iniciales, String.Empty))
                                    command.Parameters.AddWithValue("@p1", dr("TableTemp").ToString())
                                    command.Parameters.AddWithValue("@p2", dr("Book").ToString())
                                    command.Parameters.AddWithValue("@p3", dr("Fields").ToString())
                                    command.Parameters.AddWithValue("@p4", dr("FieldsKey").ToString())
                                    command.Parameters.AddWithValue("@p5", dr("Overwrite"))
                                    Using adapter As New SqlDataAdapter(command)
                                        adapter.Fill(dt)
                                    End Using
                                End Using
                                ' The procedure reports failure through the first cell of its
                                ' first row; a null or empty value, or no rows, means success.
                                If (dt IsNot Nothing AndAlso dt.Rows.Count > 0 AndAlso (dt.Rows.Item(0).Item(0) IsNot DBNull.Value AndAlso Not (String.IsNullOrEmpty(dt.Rows.Item(0).Item(0).ToString())))) Then
                                    Throw New Exception(dt.Rows.Item(0).Item(0).ToString())
                                End If
                            Else
                                Throw New Exception(strMessage)
                            End If
                        Catch ex As Exception
                            message &= String.Format("{0}|", ex.Message)
                        Finally
                            connection.Close()
                            connection.Dispose()
                        End Try
                    End If
                Next
                ' The DataSet is disposed once all books are processed, so the caller must not use
                ' it afterwards.
                _dsAditionals.Dispose()
            End If
            Return message
        Catch ex As Exception
            ' An error outside the per-book handling ends the loop and returns the messages
            ' gathered so far, plus this one.
            Return message & String.Format("{0}|", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the staging table for one book from its template: each column of the book's DataSet
    ''' table that the template knows becomes a typed SQL column. Example: a TEXTO field of length
    ''' 60 becomes nvarchar(60), and one of length 5000 becomes nvarchar(MAX), since nvarchar with a
    ''' length allows at most 4000. NUMERO maps to float, FECHA to datetime and SINO to bit. Only
    ''' the six books handled by GetColsTableTempByBookName have columns to read.
    ''' </summary>
    Private Sub CreateBookTemp(BookName As String, TableNameTemp As String, ByRef _dsAditionals As DataSet, ByRef connection As SqlConnection)
        Dim lstCols As List(Of String) = New List(Of String)
        Dim lstColsEnable As List(Of String) = New List(Of String)
        Dim objBook = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book()
        Dim objTemplate As CoreFoundation.eBook.BusinessLayer.CLS_Template = New CoreFoundation.eBook.BusinessLayer.CLS_Template(objBook.GetBook(BookName).TemplateId)
        Dim cols As DataColumnCollection
        Dim colsTemplate As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields
        Dim strFields As String

        If (objTemplate Is Nothing) Then Exit Sub
        cols = GetColsTableTempByBookName(BookName, _dsAditionals)
        For Each col As DataColumn In cols
            If (objTemplate.Fields.Contains(col.ColumnName)) Then
                colsTemplate = objTemplate.Fields.GetField(col.ColumnName, "E"c)
                If (colsTemplate IsNot Nothing) Then
                    lstColsEnable.Add(colsTemplate.FieldName)
                    Select Case colsTemplate.FieldType.ToUpper()
                        Case "CLAVE", "TEXTO", "ARCHIVO"
                            lstCols.Add(String.Format("{0} nvarchar({1})", colsTemplate.FieldName, If(colsTemplate.Length > 4000, "MAX", colsTemplate.Length.ToString())))
                        Case "NUMERO"
                            lstCols.Add(String.Format("{0} float", colsTemplate.FieldName))
                        Case "FECHA"
                            lstCols.Add(String.Format("{0} datetime", colsTemplate.FieldName))
                        Case "SINO"
                            lstCols.Add(String.Format("{0} bit", colsTemplate.FieldName))
                    End Select
                End If
            End If
        Next
        strFields = String.Join(",", lstCols)
        ' The table is created in dbo under the name given in TableTemp, as a regular table and
        ' not a # temporary one.
        SqlHelper.ExecuteNonQuery(String.Format("CREATE TABLE [dbo].[{0}] ({1});", TableNameTemp, strFields), connection, Nothing, 0)
        'Update Fields of the book in the master table
        _dsAditionals.Tables("AditionalBooksMaster").Rows.Find(BookName).BeginEdit()
        ' Rows.Find needs a primary key on AditionalBooksMaster whose value is the book name. The
        ' value written is the matched column names in DataSet column order, collected in the same
        ' loop as the column definitions.
        _dsAditionals.Tables("AditionalBooksMaster").Rows.Find(BookName)("Fields") = String.Join(",", lstColsEnable)
        _dsAditionals.Tables("AditionalBooksMaster").Rows.Find(BookName).EndEdit()
    End Sub

    ''' <summary>
    ''' Keeps one row per business key for each of the six supported books, for example one eClient
    ''' row per RFC and one eProductSupplier row per Clave and RFCProveedor pair; any other book
    ''' name yields Nothing.
    ''' </summary>
    Private Function GetDataTempByBookName(BookName As String, ByRef _dsAditionals As DataSet) As DataTable
        Dim dtResult As DataTable
        Dim dt As DataTable = _dsAditionals.Tables(BookName)
        Select Case BookName
            Case "eClient"
                dtResult = GetReadyData(dt, {"RFC"})
            Case "eSupplier"
                dtResult = GetReadyData(dt, {"RFC"})
            Case "eEmployee"
                dtResult = GetReadyData(dt, {"NumEmpleado"})
            Case "eProduct"
                dtResult = GetReadyData(dt, {"Clave"})
            Case "eProductSupplier"
                dtResult = GetReadyData(dt, {"Clave", "RFCProveedor"})
            Case "eProductTrabajador"
                dtResult = GetReadyData(dt, {"Clave", "CodigoProducto"})
            Case Else
                dtResult = Nothing
        End Select
        Return dtResult
    End Function

    ''' <summary>
    ''' Narrows the data to the comma-separated Fields list, in that order, and keeps duplicates. A
    ''' Nothing table or an empty list returns the table unchanged; every listed name must be a
    ''' column of the table.
    ''' </summary>
    Private Function GetColumnsOfTemp(dt As DataTable, fields As String) As DataTable
        If dt Is Nothing OrElse String.IsNullOrEmpty(fields) Then Return dt
        Return dt.DefaultView.ToTable(False, fields.Split(","c))
    End Function

    ''' <summary>
    ''' Removes duplicates by the key columns while keeping every column. ToTable(True, keys) gives
    ''' the distinct key tuples, and for each tuple the first row that Select returns with those
    ''' values is copied into a table with the same column names and types. Example: two eClient
    ''' rows with the same RFC give one row. The DataSet's own table is not changed; only the
    ''' caller's local variable is replaced.
    ''' </summary>
    Private Function GetReadyData(ByRef dt As DataTable, colsName As String()) As DataTable
        Dim dtResult As DataTable = dt.DefaultView.ToTable(True, colsName)
        Dim dtTmpTable As New DataTable
        For Each col As DataColumn In dt.Columns
            dtTmpTable.Columns.Add(New DataColumn(col.ColumnName, col.DataType))
        Next

        For Each dtrow As DataRow In dtResult.Rows
            Dim lstWhere As New List(Of String)
            For n As Integer = 0 To colsName.Length - 1
                ' Single quotes are doubled so that a value containing an apostrophe still forms a
                ' valid filter expression.
                lstWhere.Add($"{colsName(n)}='{dtrow(n).ToString().Replace("'", "''")}'")
            Next

            dtTmpTable.ImportRow(dt.Select(String.Join(" AND ", lstWhere))(0))
        Next

        dt = dtTmpTable
        Return dt
    End Function

    ''' <summary>
    ''' Returns the column collection of the book's own DataSet table for the six supported names,
    ''' and Nothing for any other name.
    ''' </summary>
    Private Function GetColsTableTempByBookName(BookName As String, ByRef _dsAditionals As DataSet) As DataColumnCollection
        Dim cols As DataColumnCollection
        Select Case BookName
            Case "eClient"
                cols = _dsAditionals.Tables("eClient").Columns
            Case "eSupplier"
                cols = _dsAditionals.Tables("eSupplier").Columns
            Case "eEmployee"
                cols = _dsAditionals.Tables("eEmployee").Columns
            Case "eProduct"
                cols = _dsAditionals.Tables("eProduct").Columns
            Case "eProductSupplier"
                cols = _dsAditionals.Tables("eProductSupplier").Columns
            Case "eProductTrabajador"
                cols = _dsAditionals.Tables("eProductTrabajador").Columns
            Case Else
                cols = Nothing
        End Select
        Return cols
    End Function

    ''' <summary>
    ''' Starts an empty resume table for each run when ActiveResume is on; when it is off, dtResume
    ''' keeps its previous table.
    ''' </summary>
    Private Sub InitResume()
        If (_ActiveResumen) Then
            dtResume = New DataTable()
        End If
    End Sub

    ''' <summary>
    ''' Returns the merged ResumeImport rows from the most recent run that had ActiveResume on, or
    ''' Nothing if no run did.
    ''' </summary>
    Public Function GetResumenImport() As DataTable
        Return dtResume
    End Function

End Class
