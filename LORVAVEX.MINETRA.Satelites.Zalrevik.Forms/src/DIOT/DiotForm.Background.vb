' Loads supplier invoices, payments and foreign-trade declarations for a month, builds the DIOT
' supplier table from them, and exports the selected invoices as XML or PDF files. Each worker
' reports progress and results only through Callback.FireEvent, using step names such as LOAD,
' SHOWSPLASH, UPDATE, UPDATEDIOT, UNCHECK, FINISHED and ERROR; the event handler decides what the
' form does with them. LoadData with "pagos" fills the dtFacturasDiot and dsComercioExterior
' fields, and the "DIOT" action then reads both fields to build dtDiot. IsValid takes the selected
' grid rows and hands ApplyChange to Callback.RunMethod on a new thread.
Imports System.IO
Imports System.Xml
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DINT = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports CONT = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT

Namespace DIOT
    Partial Public Class DiotForm
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Variables DIOT"
#End Region

        ''' <summary>
        ''' Accion picks the work: "pagos" loads the source tables, "DIOT" builds the report from
        ''' them. Any other value only sends LOAD, SHOWSPLASH and FINISHED and replaces ds with an
        ''' empty DataSet.
        ''' </summary>
        Private Sub LoadData(Year As Integer, Month As Integer, Accion As String)
            Try

                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})
                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH",
                                   .MssgGral = "Por favor, espere un momento...",
                                   .MssgDet = "Obteniendo información de proveedores"})
                ' Month is not zero-padded, so Month 3 gives "_3_" in the name, not "_03_".
                FileName = String.Format("{0}_{1}_{2}", Year, Month, CompaniaInfo.Rfc)
                ds = New DataSet
                If Accion = "pagos" Then
                    Dim dtPagos As DataTable = DIOT_BAL.GetPagos(Year, Month, configInfo.configGeneral.OriginCFDI)
                    dtFacturasDiot = DIOT_BAL.GetFacturas(Year, Month, configInfo.configGeneral.OriginCFDI)
                    DIOT_BAL.ValidadorFacturas(dtFacturasDiot)
                    ds.Tables.Add(dtFacturasDiot)
                    ds.Tables.Add(dtPagos)
                    ' createConstraints is False, so no unique or foreign-key constraint is added.
                    ' Repeated invoice UUIDs, or payments whose UUIDDOCTOREL matches no invoice,
                    ' do not make Relations.Add throw.
                    rel = New DataRelation("Pagos", dtFacturasDiot.Columns("UUID"), dtPagos.Columns("UUIDDOCTOREL"), False)
                    ds.Relations.Add(rel)
                    ' Only the invoice table is sent. Payments are reached as child rows through
                    ' the "Pagos" relation.
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "UPDATE", .TableValue = ds.Tables(0)})

                    'Comercio Exterior 
                    Dim dtPedimentos As DataTable = DIOT_BAL.GetReportePartidasPedimentos(Year, Month, "PEDIMENTOS")
                    Dim dtIva As DataTable = DIOT_BAL.GetReportePartidasPedimentos(Year, Month, "IVA")

                    dsComercioExterior = New DataSet
                    dsComercioExterior.Tables.Add(dtPedimentos)
                    dsComercioExterior.Tables.Add(dtIva)

                    ' Each declaration's IVA rows hang under it through "IVASCE", matched on
                    ' Clave, again with no constraints.
                    rel = New DataRelation("IVASCE", dtPedimentos.Columns("Clave"), dtIva.Columns("Clave"), False)
                    dsComercioExterior.Relations.Add(rel)
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "UPDATECOMERCIO", .TableValue = dsComercioExterior.Tables(0)})
                ElseIf Accion = "DIOT" Then

                    ' This branch reads dtFacturasDiot and dsComercioExterior as the pagos branch
                    ' left them. If either is still Nothing, the NullReferenceException goes to
                    ' the Catch and becomes an ERROR event.
                    LoadTable()

                    ' Only invoices flagged Aplica = True go into the report.
                    Dim rows() As DataRow = dtFacturasDiot.Select("Aplica = True")
                    Dim dtFactID As DataTable = Nothing

                    If Not rows Is Nothing AndAlso rows.Length <> 0 Then

                        dtFactID = rows.CopyToDataTable()
                        rows = Nothing
                        ' Builds a table with one RFC row per distinct RFCEMISOR, so each supplier
                        ' gets exactly one DIOT row no matter how many invoices it has.
                        Dim dt As DataTable = DIOT_BAL.ConvertToDataTable(From e In dtFactID.AsEnumerable()
                                                                          Group e By [Key] = (New With {.RFC = e("RFCEMISOR")}).RFC Into Group
                                                                          Select New With {.RFC = [Key].ToString()})

                        ' Every supplier row gets the fixed third-party type "04" and operation
                        ' type "85".
                        For Each rw As DataRow In dt.Rows
                            Dim row As DataRow = dtDiot.NewRow()
                            row("RFC") = rw("RFC")
                            row("TIPOTERCERO") = "04"
                            row("TIPOOPERACION") = "85"

                            ' The RFC is put between single quotes inside the filter text, so it
                            ' is compared as a string literal.
                            For Each item As DataRow In dtFactID.Select(String.Format("RFCEMISOR = '{0}'", rw("RFC")))
                                ' Tax names missing as columns from the invoice table are skipped,
                                ' and their DIOT cells stay empty.
                                For Each _item In ColumnsDIOTIImpuestos
                                    If dtFactID.Columns.Contains(_item.ToUpper()) Then
                                        Dim ValveDiot As Decimal = 0D
                                        Dim ValueFact As Decimal = 0D

                                        If Not row(_item.ToUpper()) Is DBNull.Value AndAlso Not String.IsNullOrEmpty(row(_item.ToUpper())) Then
                                            ValveDiot = Convert.ToDecimal(row(_item.ToUpper()))
                                        End If

                                        If Not item(_item.ToUpper()) Is DBNull.Value AndAlso Not String.IsNullOrEmpty(item(_item.ToUpper())) Then
                                            ValueFact = Convert.ToDecimal(item(_item.ToUpper()))
                                        End If

                                        ' The DIOT cell carries the running total over this
                                        ' supplier's invoices. For example, invoices of 100 and 50
                                        ' in one column give 0+100, then 100+50, so the cell ends
                                        ' at 150.
                                        Dim sum As Decimal = (ValveDiot + ValueFact)
                                        ' A tax cell is written once the running total is not
                                        ' zero. A supplier whose running total has always been
                                        ' zero keeps an empty cell instead of 0. A total that
                                        ' later drops to zero or below is written as it is.
                                        If (sum <> 0D OrElse ValveDiot <> 0D) Then
                                            row(_item.ToUpper()) = sum
                                        End If
                                    End If
                                Next
                            Next

                            dtDiot.Rows.Add(row)
                        Next
                    Else
                        ' Execution goes on after this event: declarations are still appended,
                        ' UPDATEDIOT is sent, and a second FINISHED follows at the end.
                        Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                           .StepCustom = "FINISHED",
                                           .MssgGral = "No se encontrarón Facturas validas para generar el reporte"})
                    End If

                    ' Agregar los datos de Comercio Exterior
                    rows = dsComercioExterior.Tables(0).Select("Aplica = True")

                    ' Import declarations are added whether or not applied invoices were
                    ' found.
                    If Not rows Is Nothing AndAlso rows.Length > 0 Then
                        ' Each applied declaration becomes its own row with no RFC, so
                        ' declarations are not grouped by provider the way invoices are.
                        For Each item As DataRow In rows
                            Dim CountryCode As String = DIOT_BAL.GetCountryCode(item("PaisFacturacion"))
                            Dim row As DataRow = dtDiot.NewRow()
                            row("TIPOTERCERO") = "04"
                            row("TIPOOPERACION") = "85"
                            row("IDFISCAL") = item("IndentFiscalProveedor")
                            row("NOMBREEXTRANJERO") = item("ProveedorMercancia")
                            row("PAISRESIDENCIA") = CountryCode
                            row("NACIONALIDAD") = CountryCode
                            ' Rebuilds the taxable base from the import VAT at 16%: an
                            ' IvaImportacion of 1600 gives 10000. Dividing a Decimal by the Double
                            ' literal 0.16 gives a Double, so the cell holds a Double.
                            row("VALORACTOSBYS16%") = Convert.ToDecimal(item("IvaImportacion")) / 0.16
                            dtDiot.Rows.Add(row)
                        Next
                    End If
                    ' Sends the whole dtDiot, with supplier rows first and then declaration rows.
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEDIOT", .TableValue = dtDiot})
                End If

                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
            Catch ex As Exception
                ' Errors are not rethrown. Only the message, prefixed with the method name,
                ' reaches the handler.
                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR",
                                   .MssgError = String.Format("LoadData: {0}", ex.Message)})
            End Try
        End Sub
        ''' <summary>
        ''' Changes the passed table in place and returns that same instance. It also sets up number
        ''' formats and column sums on DIOTGridView for the tax columns.
        ''' </summary>
        Private Function FixTable(ByVal DiotTable As DataTable) As DataTable
            Try
                For i As Integer = 0 To (ColumnsDIOT.Length - 1)
                    If Not DiotTable.Columns.Contains(ColumnsDIOT(i).ToUpper()) Then
                        ' A column added from just a name has the String data type.
                        DiotTable.Columns.Add(ColumnsDIOT(i).ToUpper())
                    End If
                    ' Moving each listed column to position i in list order leaves them in
                    ' ColumnsDIOT order, with unlisted columns after them. For example, a table
                    ' [B, A] with list [a, b, c] becomes A, B, C.
                    DiotTable.Columns(ColumnsDIOT(i).ToUpper()).SetOrdinal(i)
                Next

                ' Add Summary Options

                For Each item In ColumnsDIOTIImpuestos
                    ' Assumes DIOTGridView already has a column for every tax name. A missing one
                    ' fails here and comes out through the Catch below.
                    DIOTGridView.Columns(item.ToUpper()).DisplayFormat.FormatString = "C0"
                    DIOTGridView.Columns(item.ToUpper()).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    DIOTGridView.Columns(item.ToUpper()).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    DIOTGridView.Columns(item.ToUpper()).SummaryItem.DisplayFormat = "{0:C}"
                Next

                Return DiotTable
            Catch ex As Exception
                ' Only the message is carried over, prefixed with "FixTable", into a new plain
                ' Exception.
                Throw New Exception(String.Format("FixTable: {0}", ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Runs on the form's thread. It checks that invoices are loaded, then hands the Aplica
        ''' change for the selected rows to a worker.
        ''' </summary>
        Private Sub IsValid(value As Boolean)
            Try
                If dtFacturasDiot Is Nothing OrElse dtFacturasDiot.Rows.Count <= 0 Then
                    MessageBox.Show("No se encontrarón registros", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                ' The selected row handles are read here, before the worker starts, so ApplyChange
                ' works on the selection as it was at the call.
                Dim rows As Integer() = FacturasGridView.GetSelectedRows()
                Dim callHandler As New Threading.Thread(
                New Threading.ThreadStart(Sub() ApplyChange(rows, value)))

                ' Callback.RunMethod receives the thread; ApplyChange itself only fires events and
                ' never touches the grid.
                Callback.RunMethod(callHandler)
            Catch ex As Exception
                MessageBox.Show(String.Format("IsValid: {0}", ex.Message), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Sends one UNCHECK event per selected grid row handle, carrying the new flag. The event
        ''' handler performs the actual change.
        ''' </summary>
        Private Sub ApplyChange(selected As Integer(), value As Boolean)
            Try
                Dim i As Integer = 1
                If Not selected Is Nothing AndAlso selected.Length > 0 Then
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})
                    For Each rfcID As Integer In selected
                        Try
                            Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH",
                            .MssgGral = "Por favor, espere un momento...",
                            .MssgDet = String.Format("Aplicando cambios: {0} de {1}", i, selected.Length)})
                            ' IntValue carries the grid row handle from GetSelectedRows, not a
                            ' database key.
                            Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "UNCHECK", .IntValue = rfcID, .BoolValue = value})
                        Catch ex As Exception
                            ' A failure on one row is only written to the console. The loop goes
                            ' on, and the counter still moves forward.
                            Console.WriteLine(ex.Message)
                        End Try
                        i += 1
                    Next
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado"})
                Else
                    ' An empty or Nothing selection ends with a message asking for at least one
                    ' row, and no UNCHECK is sent.
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = "Debe seleccionar por lo menos un registro"})
                End If
            Catch ex As Exception
                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("ApplyChange: {0}", ex.Message)})
            End Try
        End Sub
        ''' <summary>
        ''' Saves each selected invoice's CFDI XML as "&lt;UUID&gt;.xml" in DirectoryXML. The XML
        ''' comes from the master table or from getXMLAuditaNet, depending on the configured origin.
        ''' </summary>
        Private Sub DownloadXML(selected As Integer(), DirectoryXML As String)
            Try
                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})
                ' Counts from 0, so the first row shows as "0 de n" in the splash text.
                Dim index As Integer = 0
                For Each gr As Integer In selected
                    ' Group rows are skipped, but index still moves past them.
                    If Not FacturasGridView.IsGroupRow(gr) Then
                        Dim UUID As String = FacturasGridView.GetRowCellValue(gr, "UUID").ToString().Trim
                        Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH",
                                           .MssgGral = String.Format("Descargando PDF: {0} de {1}", index, selected.Length),
                                           .MssgDet = UUID})
                        If Not String.IsNullOrWhiteSpace(UUID) Then
                            Dim aEntity As New Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo
                            Dim aBusiness As New Satelites.Zalrevik.Core.BusinessLayer.CLS_gMaestraBAL
                            ' The configured CFDI origin decides where the XML comes from: the
                            ' master table when it equals defaultOrigin, otherwise
                            ' DIOT_BAL.getXMLAuditaNet.
                            If configInfo.configGeneral.OriginCFDI = defaultOrigin Then
                                aEntity.XML = aBusiness.GetXML(UUID)
                            Else
                                aEntity.XML = DIOT_BAL.getXMLAuditaNet(UUID)
                            End If

                            ' Empty or whitespace-only XML throws. That stops the whole loop with
                            ' an ERROR event, and files saved for earlier rows stay on disk.
                            If String.IsNullOrEmpty(aEntity.XML) OrElse String.Compare(aEntity.XML.Trim, String.Empty, True) = 0 Then
                                Throw New Exception(String.Format("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT: {0}", UUID))
                            End If

                            Dim DocXML As New XmlDocument
                            ' LoadXml parses the text, so malformed XML also throws. Save then
                            ' writes to a path built from the UUID, replacing any existing file of
                            ' that name.
                            DocXML.LoadXml(aEntity.XML)
                            DocXML.Save(Path.Combine(DirectoryXML, String.Format("{0}.xml", UUID)))
                        End If
                    End If
                    index += 1
                Next

                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado"})
            Catch ex As Exception
                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR",
                              .MssgError = String.Format("DownloadXML: {0}", ex.Message)})
            End Try
        End Sub
        ''' <summary>
        ''' Exports the selected invoices as PDF files. With the default origin it renders each one
        ''' locally from a Crystal report. Otherwise it passes all the UUIDs at once to the
        ''' "EXPORTARPDF" menu option.
        ''' </summary>
        Private Sub DownloadPDF(selected As Integer())
            Try
                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})
                Dim index As Integer = 1
                If configInfo.configGeneral.OriginCFDI = defaultOrigin Then
                    Dim aReportBAL As New CLS_ReportBAL
                    Dim aBusiness As New Satelites.Zalrevik.Core.BusinessLayer.CLS_gMaestraBAL
                    If Not selected Is Nothing AndAlso selected.Length > 0 Then

                        ' The output folder is obtained once, before the loop, and every PDF goes
                        ' into it.
                        Dim dir = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Directory.SelectPath
                        For Each gr As Integer In selected
                            If Not FacturasGridView.IsGroupRow(gr) Then
                                Dim UUID As String = FacturasGridView.GetRowCellValue(gr, "UUID").ToString().Trim
                                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH",
                                                   .MssgGral = String.Format("Descargando PDF: {0} de {1}", index, selected.Length),
                                                   .MssgDet = UUID})

                                If Not String.IsNullOrWhiteSpace(UUID) Then
                                    Dim gMaestra As Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo = _
                                        aBusiness.GetEntityObjectsByUUID(UUID)

                                    Dim aReport As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

                                    ' The comparison is exact and case-sensitive. Only an Origen
                                    ' of exactly "Recibos de Nómina" uses the "GetRecibos" report;
                                    ' every other origin uses "GetComprobantes".
                                    If String.Compare(gMaestra.Origen, "Recibos de Nómina") = 0 Then
                                        aReport = aReportBAL.GetReport("GetRecibos")
                                    Else
                                        aReport = aReportBAL.GetReport("GetComprobantes")
                                    End If

                                    ' The file name comes from the entity's uuid, not from the
                                    ' grid cell text read above.
                                    Dim outputFileName As String = Path.Combine(dir, String.Format("{0}.pdf", gMaestra.uuid))

                                    ' If no report is found, or its Id is 0 or less, the row is
                                    ' skipped without any message.
                                    If Not aReport Is Nothing AndAlso aReport.Id > 0 Then
                                        Dim rptFileName = aReportBAL.GetRPTFilePath(Path.Combine(Environment.CurrentDirectory, "RPT"), aReport.Id)
                                        Dim lParameters As New Hashtable
                                        lParameters.Add("@gMaestraIds", gMaestra.ID.ToString)
                                        ' The report gets the master-table ID as "@gMaestraIds"
                                        ' and runs on the system connection string. Its .rpt file
                                        ' is resolved under the RPT folder of the current
                                        ' directory.
                                        Dim rptReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = _
                                            LORVAVEX.MINETRA.WinForms.eBook.CLS_Report.LoadRPT(rptFileName, lParameters, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                                        Try
                                            ' The Finally closes and disposes the report even when
                                            ' the export throws, and the exception still reaches
                                            ' the outer Catch.
                                            rptReport.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, outputFileName)
                                        Finally
                                            rptReport.Close()
                                            rptReport.Dispose()
                                        End Try
                                    End If
                                End If
                            End If
                            index += 1
                        Next
                    End If
                    ' The FINISHED event is sent in this branch whether or not rows were selected.
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado"})
                Else
                    ' Nothing is rendered here. The UUIDs of the non-group rows are collected and
                    ' handed to the menu option in one call.
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH",
                                       .MssgGral = "Por favor, espere un momento...",
                                       .MssgDet = "Obteniendo Documentos a Exportar"})
                    Dim ids As String = String.Empty
                    For Each gr As Integer In selected
                        If Not FacturasGridView.IsGroupRow(gr) Then
                            Dim UUID As String = FacturasGridView.GetRowCellValue(gr, "UUID").ToString().Trim
                            ids += String.Format("{0},", UUID)
                        End If
                    Next
                    If ids.Length > 0 Then
                        ' Drops the trailing comma: UUIDs A and B give "A,B," and then "A,B".
                        ids = ids.Remove(ids.Length - 1, 1)
                    End If
                    If Not String.IsNullOrEmpty(ids) Then
                        Dim parameters As New List(Of String)
                        parameters.Add(ids)
                        ' The list is List(Of String), so the flag is stored as "1" or "0". It is
                        ' "1" only when OriginCFDI is 0.
                        If configInfo.configGeneral.OriginCFDI() = 0 Then
                            parameters.Add(1)
                        Else
                            parameters.Add(0)
                        End If
                        Dim menuOption As New Satelites.Zalrevik.Classes.CLS_MenuOption("EXPORTARPDF")
                        menuOption.ParameterList = parameters
                        Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH",
                                          .MssgGral = "Por favor, espere un momento...",
                                          .MssgDet = "Descargando PDF"})
                        ' ParameterList holds the UUID list first and the flag second.
                        menuOption.PerformOption()
                    End If
                    ' This FINISHED has no message. It is also sent when only group rows were
                    ' selected and nothing was exported.
                    Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
                End If
            Catch ex As Exception
                Callback.FireEvent(New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("DownloadPDF: {0}", ex.Message)})
            End Try
        End Sub
    End Class
End Namespace
