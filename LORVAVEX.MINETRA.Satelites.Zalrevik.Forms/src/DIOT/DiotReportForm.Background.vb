' Loads invoice, payment and foreign-trade data for a DIOT report, builds the DIOT table from
' them, exports it to an Excel template, and saves XML or PDF files for rows selected in the
' invoice grid. The background routines do not throw; they report each stage to the form through
' Callback.FireEvent using a StepCustom code such as LOAD, SHOWSPLASH, UPDATE, UNCHECK, FINISHED
' or ERROR, and errors arrive as ERROR with the routine name prefixed. ClearLine and FixTable
' instead rethrow with that prefix. LoadData with "pagos" assigns dtFacturasDiot and
' dsComercioExterior, which the "DIOT" branch then reads, so "pagos" has to run first. The
' routines share form state such as ds, rel, dtDiot and FileName.
Imports System.IO
Imports System.Xml
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.GLOBAL
Imports SpreadsheetGear

Namespace DIOT

    Partial Public Class DiotReportForm
        Inherits eBookGeneralRibbonForm

        ''' <summary>
        ''' Returns True as soon as any of the listed amount columns holds a value above zero, and
        ''' False when every one is DBNull, zero or negative. For example, a row whose only non-null
        ''' amount is IVARetenido = 120 returns True when that column is reached. Every name in the
        ''' list must exist in the row's table; a missing column raises an exception that is
        ''' rethrown with the ClearLine prefix.
        ''' </summary>
        Private Function ClearLine(ByVal Row As DataRow) As Boolean
            Try
                Dim Values As String() = {
                    "Valor Actos 16%", "Valor Actos 15%", "IVANoAcreditable16%", "Valor Actos 11%",
                    "Valor Actos 10%", "Valor Actos 8%", "IVANoAcreditable11%", "IVANoAcreditable8%",
                    "ValorActosByS16%", "IVANoAcreditableImportacion16%", "ValorActosByS11%", "IVANoAcreditableImportacion11%",
                    "ValorActosBySExentos", "Valor Actos 0%", "ActosExentos", "IVARetenido",
                    "Devoluciones"
                }

                For Each Item As String In Values
                    If Not IsDBNull(Row(Item)) Then
                        If Convert.ToDouble(Row(Item)) > 0.0 Then Return True
                    End If
                Next

                Return False
            Catch ex As Exception
                Throw New Exception(String.Format("ClearLine: {0}", ex.Message))
            End Try
        End Function

        Private Sub SaveExcel(ByVal FilePath As String, ByVal OpenFile As Boolean)
            Try
                ' Both paths resolve against the process's current directory, not the executable's
                ' folder.
                Dim FileFullPath As String = New IO.FileInfo("Temp/TemplateDIOT.xls").FullName
                Dim FilesDirectory As String = New IO.FileInfo("Temp/").FullName

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Exportando registros"})


                ' File.Exists returns False for a directory path, so CreateDirectory runs on every
                ' export; it does nothing when the folder already exists.
                If Not File.Exists(FilesDirectory) Then IO.Directory.CreateDirectory(FilesDirectory)
                ' The template comes from the embedded resource whenever it is missing on disk,
                ' and it is deleted again after a successful save, so each export works from a
                ' fresh copy.
                If Not File.Exists(FileFullPath) Then Call PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(FileFullPath, My.Resources.TemplateDIOT)

                Dim Workbook As IWorkbook = Factory.GetWorkbook(FileFullPath)

                Dim Worksheet As IWorksheet = Workbook.Worksheets(0)

                ' The template's header area above row 6 is kept; only the period cell and the
                ' data block are written.
                Worksheet.Cells("C3").Value = Period

                ' Data is written from A6 without column headers, so the sheet column order is the
                ' column order of dtDiot, which FixTable fixes to match ColumnsDIOT.
                Worksheet.Cells("A6").CopyFromDataTable(dtDiot, SpreadsheetGear.Data.SetDataFlags.NoColumnHeaders)
                Worksheet.UsedRange.Columns.AutoFit()

                ' Excel8 writes the legacy binary .xls format, which matches the template's
                ' extension.
                Workbook.SaveAs(FilePath, FileFormat.Excel8)

                If OpenFile = True Then CLS_Excel.OpenExcelFile(FilePath)

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Archivo guardado correctamente"})

                ' A failed cleanup is ignored, because FINISHED has already been sent and the
                ' saved file is unaffected.
                Try
                    If File.Exists(FileFullPath) Then IO.File.Delete(FileFullPath)
                Catch ex As Exception
                End Try

            Catch ex As Exception
                ' Any failure, including a missing resource or a locked target file, reaches the
                ' form as an ERROR event instead of an exception.
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("SaveExcel: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>
        ''' Accion selects the work. "pagos" reloads the invoices, payments and foreign-trade
        ''' tables, and "DIOT" builds dtDiot from the rows flagged Aplica. Any other value only
        ''' shows the splash and then sends FINISHED.
        ''' </summary>
        Private Sub LoadData(ByVal Year As Integer, ByVal Month As Integer, ByVal Accion As String)
            Try
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Obteniendo información de proveedores"})

                ' The parts are not padded, so month 3 produces "<year>_3_<RFC>" rather than
                ' "_03_".
                FileName = (String.Format("{0}_{1}_{2}", Year, Month, CompaniaInfo.Rfc))

                ' A fresh DataSet is needed because a DataTable cannot be added to a second
                ' DataSet, and the relation below ties the new tables together.
                Me.ds = New DataSet
                If Accion = "pagos" Then

                    Dim dtPagosDiot As DataTable
                    dtPagosDiot = DIOT_BAL.GetPagos(Year, Month, configInfo.configGeneral.OriginCFDI)

                    dtFacturasDiot = DIOT_BAL.GetFacturas(Year, Month, configInfo.configGeneral.OriginCFDI)
                    DIOT_BAL.ValidadorFacturas(dtFacturasDiot)

                    Me.ds.Tables.Add(dtFacturasDiot)
                    ' Invoices are added first, so Tables(0) in the UPDATE event is the invoice
                    ' table, with payments reachable through the "Pagos" relation.
                    Me.ds.Tables.Add(dtPagosDiot)
                    ' createConstraints is False, so payments whose UUIDDOCTOREL matches no loaded
                    ' invoice are still accepted.
                    rel = New DataRelation("Pagos", dtFacturasDiot.Columns("UUID"), dtPagosDiot.Columns("UUIDDOCTOREL"), False)
                    Me.ds.Relations.Add(rel)

                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATE", .TableValue = Me.ds.Tables(0)})

                    ' The same query runs twice, with "PEDIMENTOS" for customs entries and "IVA"
                    ' for their VAT lines, and the two results are linked by Clave below.
                    Dim dtComercioExteriorPedimentos As DataTable = DIOT_BAL.GetReportePartidasPedimentos(Year, Month, "PEDIMENTOS")
                    Dim dtComercioExteriorIVA As DataTable = DIOT_BAL.GetReportePartidasPedimentos(Year, Month, "IVA")

                    Me.dsComercioExterior = New DataSet
                    Me.dsComercioExterior.Tables.Add(dtComercioExteriorPedimentos)
                    Me.dsComercioExterior.Tables.Add(dtComercioExteriorIVA)
                    ' The rel field is reused here, so after this branch it holds the
                    ' foreign-trade relation, not the payments one.
                    rel = New DataRelation("IVASCE", dtComercioExteriorPedimentos.Columns("Clave"), dtComercioExteriorIVA.Columns("Clave"), False)
                    Me.dsComercioExterior.Relations.Add(rel)

                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATECOMERCIO", .TableValue = Me.dsComercioExterior.Tables(0)})

                ElseIf Accion = "DIOT" Then
                    LoadTable()

                    ' Only invoices marked Aplica contribute to the DIOT. If the column is
                    ' missing, Select throws and the error is reported as an ERROR event.
                    Dim foundRows As DataRow() = Me.dtFacturasDiot.Select("Aplica = True")
                    Dim incorrectFacturas As DataTable = Nothing
                    If (foundRows IsNot Nothing AndAlso foundRows.Length <> 0) Then
                        ' CopyToDataTable throws on an empty sequence, which is why the length
                        ' check comes first.
                        incorrectFacturas = foundRows.CopyToDataTable()
                        foundRows = Nothing

                        ' Grouping on RFCEMISOR yields one row per distinct issuer RFC, so each
                        ' supplier becomes a single DIOT line.
                        Dim cuentas As DataTable = DIOT_BAL.ConvertToDataTable(From r In incorrectFacturas.AsEnumerable
                                                                               Group By Key = New With {.RFC = r("RFCEMISOR")}.RFC Into Group
                                                                               Select New With {.RFC = Key.ToString})

                        For Each Item As DataRow In cuentas.Rows
                            Dim Row As DataRow = Me.dtDiot.NewRow
                            Row("RFC") = Item("RFC")
                            ' Every supplier line gets the fixed codes "04" and "85"; the
                            ' foreign-trade lines below use the same pair.
                            Row("TIPOTERCERO") = "04"
                            Row("TIPOOPERACION") = "85"

                            ' Goes through that RFC's applicable invoices and adds each tax amount
                            ' to the running total in the new DIOT row.
                            For Each FacturaItem As DataRow In incorrectFacturas.Select(String.Format("RFCEMISOR = '{0}'", Item("RFC")))
                                For Each Impuesto As String In ColumnsDIOTIImpuestos
                                    ' Tax columns that the invoice table lacks are skipped, so
                                    ' they stay empty in the DIOT row.
                                    If incorrectFacturas.Columns.Contains(Impuesto.ToUpper) Then
                                        Dim currentValue As Decimal = 0
                                        Dim newValue As Decimal = 0

                                        ' A DBNull or empty cell counts as zero. For example, two
                                        ' invoices with 100 and 50 in the same tax column leave
                                        ' 150 in the DIOT row.
                                        If Row(Impuesto.ToUpper) IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(Row(Impuesto.ToUpper)) Then currentValue = Convert.ToDecimal(Row(Impuesto.ToUpper))
                                        If FacturaItem(Impuesto.ToUpper) IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(FacturaItem(Impuesto.ToUpper)) Then newValue = Convert.ToDecimal(FacturaItem(Impuesto.ToUpper))

                                        Dim total As Decimal = (currentValue + newValue)
                                        ' A total is stored only when it is positive, so a column
                                        ' whose amounts are all zero stays DBNull rather than
                                        ' showing 0.
                                        If total > 0 Then
                                            Row(Impuesto.ToUpper) = total
                                        End If
                                    End If
                                Next
                            Next

                            Me.dtDiot.Rows.Add(Row)
                        Next
                    Else
                        ' Processing continues after this message, so foreign-trade rows are still
                        ' appended and FINISHED is sent a second time at the end.
                        Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "No se encontrarón Facturas validas para generar el reporte"})
                    End If

                    'COMERCIO EXTERIOR
                    Dim dtComercioExterior As DataRow() = Me.dsComercioExterior.Tables(0).Select("Aplica = True")
                    ' Foreign trade rows are added whether or not applicable invoices were
                    ' found.
                    If dtComercioExterior IsNot Nothing AndAlso dtComercioExterior.Length > 0 Then
                        For Each ItemComercioExterior As DataRow In dtComercioExterior
                            ' CStr throws on a DBNull country, which aborts the whole load with an
                            ' ERROR event.
                            Dim pais As String = DIOT_BAL.GetCountryCode(CStr(ItemComercioExterior("PaisFacturacion")))

                            Dim Row As DataRow = Me.dtDiot.NewRow
                            Row("TIPOTERCERO") = "04"
                            Row("TIPOOPERACION") = "85"
                            Row("IDFISCAL") = ItemComercioExterior("IndentFiscalProveedor")
                            Row("NOMBREEXTRANJERO") = ItemComercioExterior("ProveedorMercancia")
                            Row("PAISRESIDENCIA") = pais
                            Row("NACIONALIDAD") = pais
                            ' The base value is derived from the import VAT at 16 percent. For
                            ' example, IvaImportacion 1600 divided by 0.16 gives 10000.
                            Row("VALORACTOSBYS16%") = Convert.ToDecimal(ItemComercioExterior("IvaImportacion")) / 0.16

                            Me.dtDiot.Rows.Add(Row)
                        Next
                    End If
                    ' The completed dtDiot, including both supplier and foreign-trade lines, is
                    ' sent for display.
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATEDIOT", .TableValue = Me.dtDiot})


                End If
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})

            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("LoadData: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>
        ''' Makes each name in ColumnsDIOT, upper-cased, a column of DiotTable at the position of
        ''' that name in the array, adding any missing ones as string columns. For example, if
        ''' ColumnsDIOT(0) is "rfc", column "RFC" is moved to ordinal 0. Columns not named in
        ''' ColumnsDIOT end up after these. The table is changed in place and also returned.
        ''' </summary>
        Private Function FixTable(ByVal DiotTable As DataTable) As DataTable
            Try
                For i As Integer = 0 To Me.ColumnsDIOT.Length - 1
                    If (Not DiotTable.Columns.Contains(Me.ColumnsDIOT(i).ToUpper)) Then DiotTable.Columns.Add(Me.ColumnsDIOT(i).ToUpper)
                    DiotTable.Columns(Me.ColumnsDIOT(i).ToUpper).SetOrdinal(i)
                Next

                ' DIOTGridView must already have a column for every tax name; otherwise the
                ' property access fails and the error is rethrown with the FixTable prefix.
                For Each Item As String In ColumnsDIOTIImpuestos
                    ' Cells show currency with no decimals, while the footer sum shows the
                    ' culture's default decimals.
                    DIOTGridView.Columns(Item.ToUpper).DisplayFormat.FormatString = "C0"
                    DIOTGridView.Columns(Item.ToUpper).DisplayFormat.FormatType = FormatType.Custom

                    DIOTGridView.Columns(Item.ToUpper).SummaryItem.SummaryType = SummaryItemType.Sum
                    DIOTGridView.Columns(Item.ToUpper).SummaryItem.DisplayFormat = "{0:C}"
                Next

                Return DiotTable

            Catch ex As Exception
                Throw New Exception(String.Format("FixTable: {0}", ex.Message))
            End Try
        End Function


        ''' <summary>
        ''' Runs on the UI thread, so the grid's selected row handles are read here and captured by
        ''' the lambda before the worker thread starts. The worker must not read them from the grid
        ''' itself.
        ''' </summary>
        Private Sub IsValid(ByVal value As Boolean)
            Try
                If Me.dtFacturasDiot Is Nothing OrElse Me.dtFacturasDiot.Rows.Count <= 0 Then
                    MessageBox.Show("No se encontrarón registros", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                Dim selected As Integer() = FacturasGridView.GetSelectedRows()

                Dim thUpdateDB As System.Threading.Thread = New System.Threading.Thread(New System.Threading.ThreadStart(Sub() ApplyChange(selected, value)))
                Callback.RunMethod(thUpdateDB)
            Catch ex As Exception
                MessageBox.Show(String.Format("IsValid: {0}", ex.Message), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Changes no data directly. For each selected row handle it sends an UNCHECK event
        ''' carrying the handle and the new flag, and the form's handler applies the change. An
        ''' empty or missing selection ends with a message instead.
        ''' </summary>
        Private Sub ApplyChange(ByVal selected() As Integer, ByVal value As Boolean)
            Try
                ' The counter starts at 1, so the first progress message reads "1 of N".
                Dim cContador As Integer = 1
                If selected IsNot Nothing AndAlso selected.Length > 0 Then
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                    For Each Item As Integer In selected
                        Try
                            Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = String.Format("Aplicando cambios: {0} de {1}", cContador, selected.Length)})
                            Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "UNCHECK", .IntValue = Item, .BoolValue = value})
                        Catch ex As Exception
                            ' A failure on one row is only written to the console, and the loop
                            ' moves on to the next handle.
                            Console.WriteLine(ex.Message)
                        End Try
                        cContador += 1
                    Next
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado"})
                Else
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Debe seleccionar por lo menos un registro"})
                End If
            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("ApplyChange: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>
        ''' Saves the CFDI XML of each selected non-group row as "&lt;UUID&gt;.xml" in DirectoryXML,
        ''' reading it from the main store when OriginCFDI equals defaultOrigin and from the other
        ''' source otherwise. A Nothing selection fails at the loop and is reported as ERROR.
        ''' </summary>
        Private Sub DownloadXML(ByVal selected() As Integer, ByVal DirectoryXML As String)
            Try
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                ' Starting at 0, the first progress message reads "0 of N". Group rows still
                ' advance the counter.
                Dim cContador As Integer = 0

                For Each Item As Integer In selected
                    If Not FacturasGridView.IsGroupRow(Item) Then

                        Dim uuid As String = FacturasGridView.GetRowCellValue(Item, "UUID").ToString().Trim()

                        Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = String.Format("Descargando PDF: {0} de {1}", cContador, selected.Length), .MssgDet = uuid})

                        If Not String.IsNullOrWhiteSpace(uuid) Then
                            Dim gMaestra As New CLS_gMaestraInfo
                            Dim GMaestraBAL As New Core.BusinessLayer.CLS_gMaestraBAL()
                            If configInfo.configGeneral.OriginCFDI = defaultOrigin Then
                                gMaestra.XML = GMaestraBAL.GetXML(uuid)
                            Else
                                gMaestra.XML = DIOT_BAL.getXMLAuditaNet(uuid)
                            End If

                            ' A record without XML stops the whole run. Files already written for
                            ' earlier rows stay on disk.
                            If String.IsNullOrEmpty(gMaestra.XML) OrElse String.Compare(gMaestra.XML.Trim(), String.Empty, True) = 0 Then
                                Throw New Exception(String.Format("El registro seleccionado no contiene el XML. Algunas ocaciones el SAT no regresa el XML verifique el UUID seleccionado en el portal de contribuyente del SAT: {0}", uuid))
                            End If

                            Dim xDocument As New XmlDocument()
                            ' LoadXml throws on malformed content, so only XML that parses is
                            ' written. Save replaces an existing file with the same UUID name.
                            xDocument.LoadXml(gMaestra.XML)

                            xDocument.Save(IO.Path.Combine(DirectoryXML, String.Format("{0}.xml", uuid)))

                        End If
                    End If
                    cContador += 1
                Next

                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado"})
            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("DownloadXML: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>
        ''' Produces PDFs in one of two ways. For the default origin it renders a Crystal report per
        ''' selected invoice into a folder the user picks. For any other origin it passes the
        ''' comma-joined UUIDs to the EXPORTARPDF menu option.
        ''' </summary>
        Private Sub DownloadPDF(ByVal selected() As Integer)
            Try
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOAD"})
                Dim cContador As Integer = 1

                If configInfo.configGeneral.OriginCFDI = defaultOrigin Then
                    Dim dbReport As New CLS_ReportBAL()
                    Dim gMaestraBAL As New Core.BusinessLayer.CLS_gMaestraBAL()
                    ' The empty-selection check exists only on this path; the other path fails at
                    ' the loop when selected is Nothing.
                    If selected Is Nothing OrElse selected.Length = 0 Then
                        Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Debe seleccionar por lo menos un registro"})
                        Exit Sub
                    End If
                    Dim RutaDescarga As String = CLS_Directory.SelectPath()
                    For Each Item As Integer In selected
                        If Not FacturasGridView.IsGroupRow(Item) Then

                            Dim uuid As String = FacturasGridView.GetRowCellValue(Item, "UUID").ToString().Trim()

                            Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = String.Format("Descargando PDF: {0} de {1}", cContador, selected.Length), .MssgDet = uuid})

                            If Not String.IsNullOrWhiteSpace(uuid) Then

                                Dim gMaestra As CLS_gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(uuid)

                                ' Payroll receipts, identified by the Origen text "Recibos de
                                ' Nómina", use the GetRecibos report; every other origin uses
                                ' GetComprobantes.
                                Dim RPTName As String = (IIf(String.Compare(gMaestra.Origen, "Recibos de Nómina") = 0, "GetRecibos", "GetComprobantes"))
                                Dim reportInfo As CLS_ReportInfo = dbReport.GetReport(RPTName)
                                Dim strPDFFilePath As String = Path.Combine(RutaDescarga, String.Format("{0}.pdf", gMaestra.uuid))

                                ' When no report definition is found or its Id is not positive,
                                ' the row is skipped without a message.
                                If reportInfo IsNot Nothing AndAlso reportInfo.Id > 0 Then
                                    ' The RPT file is looked up under the RPT folder of the
                                    ' current directory.
                                    Dim RPTFilePath As String = dbReport.GetRPTFilePath(Path.Combine(Environment.CurrentDirectory, "RPT"), reportInfo.Id)

                                    Dim Parameters As New Hashtable()
                                    Parameters.Add("@gMaestraIds", gMaestra.ID.ToString())
                                    Dim rDocument = CLS_Report.LoadRPT(RPTFilePath, Parameters, CONFIG.SystemConnectionString)
                                    ' Finally closes and disposes the report even when the export
                                    ' throws, so the report document is released before the error
                                    ' is reported.
                                    Try
                                        rDocument.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, strPDFFilePath)
                                    Finally
                                        rDocument.Close()
                                        rDocument.Dispose()
                                    End Try
                                End If
                            End If
                        End If
                        cContador += 1
                    Next
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .MssgGral = "Proceso Finalizado"})
                Else
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Obteniendo Documentos a Exportar"})

                    ' Builds the UUID list with a trailing comma and then strips the last
                    ' character. For example, UUIDs A and B give "A,B".
                    Dim cadena As String = String.Empty
                    For Each Item As Integer In selected
                        If Not FacturasGridView.IsGroupRow(Item) Then
                            Dim uuid As String = FacturasGridView.GetRowCellValue(Item, "UUID").ToString().Trim()
                            cadena += String.Format("{0},", uuid)
                        End If
                    Next

                    If cadena.Length > 0 Then cadena = cadena.Remove(cadena.Length - 1, 1)
                    ' If every selected row was a group row, the string stays empty and no export
                    ' runs, but FINISHED is still sent.
                    If Not String.IsNullOrEmpty(cadena) Then
                        Dim Parameters As New List(Of String)
                        Parameters.Add(cadena)

                        If configInfo.configGeneral.OriginCFDI = defaultOrigin Then
                            Parameters.Add(1)
                        Else
                            Parameters.Add(0)
                        End If

                        ' The option receives the UUID list as its first parameter and a 1/0
                        ' origin flag as its second.
                        Dim option1 As New CLS_MenuOption("EXPORTARPDF")
                        option1.ParameterList = Parameters
                        Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Descargando PDF"})
                        option1.PerformOption()
                    End If
                    Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED"})
                End If

            Catch ex As Exception
                Callback.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("DownloadPDF: {0}", ex.Message)})
            End Try
        End Sub

    End Class


End Namespace
