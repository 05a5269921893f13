Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Multiempresa
Imports LORVAVEX.PROCNASA.BackgroundTask

Namespace BusinessLayer

    ''' <summary>The imports of many voucher files at once: a folder (GBD) and the files taken from an outside table (GIM).</summary>
    Partial Public Class CLS_IoXMLBAL

        ''' <summary>
        ''' Imports one file: it is read and validated (GetXmlFileInfo), a voucher already imported is refused, else its gMaestra
        ''' record, its gComprobante header with its concept lines, its taxes, payments and foreign trade are saved. The file then
        ''' goes to the month folder (_yyyyMM) of the processed or the error folder, and the row is added to Table when there is
        ''' one. Returns "" when imported, else the reason; Id gets the gMaestra record.
        ''' </summary>
        Private Function ImportFile(ByVal TipoFecha As String, ByVal FileName As String, ByVal ProcessedPath As String, ByVal ErrorPath As String,
                                    ByVal Table As DataTable, ByVal Sucursal As String, ByRef Id As Integer) As String
            If Table Is Nothing Then Table = CreateValidationTable()
            Dim bitacora As New CLS_BitacoraInfo With {.Evento = "Importación", .FechaDeEvento = Now, .FechaImportacion = Now.Date}
            Dim row = GetXmlFileInfo(TipoFecha, FileName, "", Table, bitacora, False, True)
            Dim message As String = row("ResultMessage").ToString
            Dim maestraBal As New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}
            Try
                If message = "" AndAlso maestraBal.ExistComprobante(row("uuid").ToString) Then message = String.Format("Ya existe el comprobante {0}", row("uuid"))
                If message = "" Then
                    Dim version = row("Version").ToString
                    Dim maestra = CreategMaestraObject(row, ConnectionString)
                    If Table.Columns.Contains("Sucursal") AndAlso Not String.IsNullOrEmpty(Sucursal) Then row("Sucursal") = Sucursal
                    maestra.Sucursal = If(Sucursal, "")
                    If Table.Columns.Contains("LugarExpedicion") Then maestra.LugarExpedicion = row("LugarExpedicion").ToString
                    ' The file is read whole before anything is saved. A CFDI 4.0 is read as the import engine (004) reads it;
                    ' its attributes have the 3.3 names.
                    Dim detalle As List(Of CLS_gComprobanteDetalleInfo)
                    If version = "4.0" Then
                        Dim c40 = CFDlibSerializer.Entities.Cfd40.Comprobante.Load(FileName)
                        detalle = c40.Conceptos.Select(Function(c) New CLS_gComprobanteDetalleInfo With {.ClaveProdServ = c.ClaveProdServ, .NoIdentificacion = c.NoIdentificacion,
                            .Cantidad = c.Cantidad, .ClaveUnidad = c.ClaveUnidad, .Unidad = c.Unidad, .Descripcion = c.Descripcion, .ValorUnitario = c.ValorUnitario,
                            .Importe = c.Importe, .Descuento = c.Descuento}).ToList()
                        SetISH(maestra, c40.Complemento?.Any?.ToList())
                        version = "3.3"
                    ElseIf version = "3.3" Then
                        Dim c33 = cfdv3_3.Comprobante.LoadFromFile(FileName)
                        detalle = CreategComprobanteObject3_3(Nothing, c33, Nothing).Detalle
                        SetImpuestoISH(maestra, c33)
                    Else
                        Dim c32 = cfdv3_2.Comprobante.LoadFromFile(FileName)
                        detalle = CreategComprobanteObject(Nothing, c32, Nothing).Detalle
                        SetImpuestoISH(maestra, c32)
                    End If
                    ' A payroll receipt of a 3.3 or 4.0 file keeps its Nomina 1.2's type, periodicity and pay date, under the key ImportCore's loader gives its first receipt.
                    If maestra.Origen = "Recibos de Nómina" AndAlso version = "3.3" Then
                        Call New CLS_ReciboBAL With {.ConnectionString = ConnectionString}.FillgMaestraObjectWithRecibo12(maestra, FileName)
                        maestra.ClaveNomina = maestra.uuid.Replace("-", "") & "0"
                    End If
                    Id = maestraBal.Save(maestra, FileName)
                    Dim comprobante = CreategComprobanteObject(row, Id, version, ConnectionString)
                    comprobante.Detalle = detalle
                    Call New CLS_gComprobanteBAL With {.ConnectionString = ConnectionString}.Save(comprobante)
                    For Each t In ImpuestosTrasladosComprobante(row, Id, version)
                        Call New CLS_gTrasladosBAL With {.ConnectionString = ConnectionString}.Save(t)
                    Next
                    For Each r In ImpuestosRetencionesComprobante(row, Id, version)
                        Call New CLS_gRetencionesBAL With {.ConnectionString = ConnectionString}.Save(r)
                    Next
                    Dim pagos = New CLS_ComplementosPagosBAL().GetListPagosFromXML(FileName, True)
                    If pagos IsNot Nothing Then
                        Dim compl As New CLS_ComplementosPagosBAL
                        For Each p In pagos
                            p.OperacionId = Id
                            Dim pid = compl.Insert2(p, ConnectionString)
                            p.Documentos.ForEach(Sub(d)
                                                     d.OperacionId = pid
                                                     compl.Insert3(d, ConnectionString)
                                                 End Sub)
                            For Each i In p.Impuestos
                                i.OperacionId = pid
                                Dim iid = compl.Insert4(i, ConnectionString)
                                i.Retenciones.ForEach(Sub(x)
                                                          x.OperacionId = iid
                                                          compl.Insert5(x, ConnectionString)
                                                      End Sub)
                                i.Traslados.ForEach(Sub(x)
                                                        x.OperacionId = iid
                                                        compl.Insert6(x, ConnectionString)
                                                    End Sub)
                            Next
                        Next
                    End If
                    Dim comercio As New CLS_gComercioExteriorBAL With {.ConnectionString = ConnectionString}
                    For Each ce In ComplementoComercioExteriorInfoFile
                        ce.UUID = maestra.uuid
                        Dim cid = comercio.Save_ComercioExterior(ce, Id)
                        For Each m In ce.Mercancias
                            Dim mid = comercio.Save_Mercancia(m, cid)
                            m.DescripcionesEspecificas.ForEach(Sub(d) comercio.Save_DescripcionEspecifica(d, mid))
                        Next
                    Next
                    If Table.Columns.Contains("IdgMaestra") Then row("IdgMaestra") = Id
                End If
            Catch ex As Exception
                message = ex.Message
            End Try
            row("ResultMessage") = If(message = "", "Importado ok", message)
            SyncLock Table
                Table.Rows.Add(row)
            End SyncLock
            bitacora.IdgMaestra = If(message = "", Id, 0)
            bitacora.Message = row("ResultMessage").ToString
            If GuardarBitacora Then Call New CLS_BitacoraBAL With {.ConnectionString = ConnectionString}.Save(bitacora)
            Movexml(FileName, If(message = "", ProcessedPath, ErrorPath), Now.ToString("_yyyyMM"))
            Return message
        End Function

        ''' <summary>The columns of the validation grid of the imports.</summary>
        Private Shared Function CreateValidationTable() As DataTable
            Dim dt As New DataTable
            For Each c In {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie", "RFCEmisor", "RFCReceptor", "RazonSocialEmisor", "RazonSocialReceptor",
                           "Subtotal", "FullFileName", "Iva", "Total", "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName", "IdBitacora", "Anio", "Mes", "Moneda",
                           "TipoCambio", "Sucursal", "Version", "FormaDePago", "MetodoDePago", "IdgMaestra", "LugarExpedicion", "Descuento"}
                dt.Columns.Add(c)
            Next
            Return dt
        End Function

        ''' <summary>
        ''' Imports every *.xml of the folder (subfolders included) created between the two dates, into the grid's table (GBD). Each
        ''' file gets a log entry and goes to the processed or error folder.
        ''' </summary>
        Public Sub ProcesaVariosDocumentosLibremete(ByVal GeneralConfig As CLS_GeneralConfigInfo, ByVal Folder As String, ByVal ProcessedPath As String, ByVal ErrorPath As String,
                                                    ByVal Table As DataTable, ByVal IdSucursal As Integer, ByVal Sucursal As String, ByVal ProgramName As String,
                                                    ByVal FechaInicio As Date, ByVal FechaFin As Date)
            If String.IsNullOrEmpty(Folder) OrElse Not IO.Directory.Exists(Folder) Then Return
            Dim files = New IO.DirectoryInfo(Folder).GetFiles("*.xml", IO.SearchOption.AllDirectories).
                Where(Function(f) f.CreationTime >= FechaInicio AndAlso f.CreationTime < FechaFin.Date.AddDays(1)).ToList()
            For Each f In files
                Dim id As Integer
                ImportFile(GeneralConfig.TipoFecha, f.FullName, ProcessedPath, ErrorPath, Table, Sucursal, id)
            Next
        End Sub

        ''' <summary>
        ''' Imports the files taken from an outside table (GIM), each paired with its Cancelado value ("1", "S", "true" mark the
        ''' voucher cancelled). The names of the files imported (or imported before) go to ListXMLImport, the others to ListXMLError;
        ''' BitacoraInfo counts them and keeps BitacoraDetails, which tells each. With Progreso the callback gets each file's row in the
        ''' columns of the screen's grid (NEWROW), then its result (UPDATEROW).
        ''' </summary>
        Public Sub ImportarXMLBULKAndStatus(ByVal CallBack As CLS_BackgroundCallBack, ByVal Files As Dictionary(Of IO.FileInfo, String), ByVal MoverArchivos As Boolean, ByVal Progreso As Boolean)
            ImportarBulk(CallBack, Files, MoverArchivos, Progreso, False)
        End Sub

        ''' <summary>As ImportarXMLBULKAndStatus, each detail naming the company (issuer or receiver RFC) the voucher is for.</summary>
        Public Sub ImportarXMLBULKAndStatusMultiEmpresa(ByVal CallBack As CLS_BackgroundCallBack, ByVal Files As Dictionary(Of IO.FileInfo, String), ByVal MoverArchivos As Boolean, ByVal Progreso As Boolean)
            ImportarBulk(CallBack, Files, MoverArchivos, Progreso, True)
        End Sub

        Private Sub ImportarBulk(ByVal CallBack As CLS_BackgroundCallBack, ByVal Files As Dictionary(Of IO.FileInfo, String), ByVal MoverArchivos As Boolean, ByVal Progreso As Boolean, ByVal MultiEmpresa As Boolean)
            If ListXMLImport Is Nothing Then ListXMLImport = New List(Of String)
            If ListXMLError Is Nothing Then ListXMLError = New List(Of String)
            If BitacoraDetails Is Nothing Then BitacoraDetails = New List(Of CLS_BitacoraMultiempresa_Info.detailsInfo)
            Dim config = New CLS_GeneralConfigBAL().GetGeneralConfig()
            Dim processed = If(MoverArchivos AndAlso config IsNot Nothing, config.ImportProcesedPath, "")
            Dim errors = If(MoverArchivos AndAlso config IsNot Nothing, config.ImportErrorPath, "")
            Dim table = CreateValidationTable()
            ' The screen's grid copies a row by position: the columns above up to IdgMaestra, then Cancelado and RFCEmpresa.
            Dim grid = table.Clone()
            grid.Columns.Remove("LugarExpedicion") : grid.Columns.Remove("Descuento") : grid.Columns.Add("Cancelado") : grid.Columns.Add("RFCEmpresa")
            For Each kv In Files
                Dim id As Integer = 0
                Dim message = ImportFile(If(config Is Nothing, "", config.TipoFecha), kv.Key.FullName, processed, errors, table, "", id)
                Dim row = table.Rows(table.Rows.Count - 1)
                Dim yaExiste = message.StartsWith("Ya existe")
                If message = "" AndAlso {"1", "S", "SI", "TRUE"}.Contains(If(kv.Value, "").Trim.ToUpper) Then
                    Call New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}.UpdateStatusAndFhaCancel(id, True, Now)
                End If
                If message = "" OrElse yaExiste Then ListXMLImport.Add(kv.Key.Name) Else ListXMLError.Add(kv.Key.Name)
                Dim rfcEmpresa = If({"Clientes", "Recibos de Nómina"}.Contains(row("Origen").ToString), row("RFCEmisor"), row("RFCReceptor")).ToString
                If Progreso AndAlso CallBack IsNot Nothing Then
                    grid.ImportRow(row)
                    Dim gridRow = grid.Rows(grid.Rows.Count - 1)
                    gridRow("Cancelado") = kv.Value : gridRow("RFCEmpresa") = rfcEmpresa
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "NEWROW", .Obj = gridRow})
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW", .MssgGral = row("ResultMessage").ToString, .StrValue = If(message = "", "1", "0")})
                End If
                If BitacoraInfo IsNot Nothing Then
                    BitacoraInfo.NumBuscados += 1
                    If message = "" Then BitacoraInfo.NumImportados += 1 Else BitacoraInfo.NumError += 1
                End If
                BitacoraDetails.Add(New CLS_BitacoraMultiempresa_Info.detailsInfo With {.UUID = row("uuid").ToString, .FechaCreacion = Now, .Archivo = kv.Key.Name,
                    .RealizadoPor = If(PROCNASA.GLOBAL.gUsuario IsNot Nothing, PROCNASA.GLOBAL.gUsuario.Login, ""),
                    .RFCEmpresa = If(MultiEmpresa, rfcEmpresa, ""),
                    .Status = If(message = "", "IMPORTADO", If(yaExiste, "EXISTENTE", "ERROR")), .Mensaje = row("ResultMessage").ToString})
            Next
            If BitacoraInfo IsNot Nothing Then BitacoraInfo.details = BitacoraDetails
            XMLImportados = String.Join(",", ListXMLImport)
            XLMErrorImport = String.Join(",", ListXMLError)
        End Sub

    End Class

End Namespace
