' Imports invoices from an external SQL table into the system and logs each run. The search button
' turns the date range into text and starts ImportXML on a background thread. ImportXML writes
' each batch of XML and PDF contents to a temp folder, hands the files to the importer, flags the
' source rows, and saves a log. It reports progress through CallBack events, and
' CallBack_GralCallBack applies them to the splash and the grid. ResultImport is the table the
' grid shows: ImportXML creates rows from it with NewRow, and the handler adds them or, in
' automatic mode, overwrites row 0.
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Public Class DatabaseMigrationForm
    ''' <summary>
    ''' Carries step events from ImportXML to CallBack_GralCallBack, which applies them to the form.
    ''' Load creates it and attaches the handler before any run can start.
    ''' </summary>
    Dim CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    ''' <summary>
    ''' Progress overlay for the form. It is shown on the first MESSAGESPLASH event and hidden on
    ''' FINISHED or ERROR.
    ''' </summary>
    Dim LoadingSplash As PROCNASA.Controls.CTRL_LoadingSplash
    ''' <summary>
    ''' Grid source that CreateSourceTable rebuilds. ImportXML creates rows with its NewRow, and the
    ''' handler adds them or copies their values positionally, so its columns must not change while
    ''' a run is active.
    ''' </summary>
    Dim ResultImport As DataTable

    ''' <summary>
    ''' Built in ImportXML from the loaded server configuration and passed to every SQLInterfaz call
    ''' in that run.
    ''' </summary>
    Private ExternalConnectionString As String

    Private bitacoraExterna As Core.BusinessLayer.Multiempresa.CLS_BitacoraMultiempresa_BAL

    ''' <summary>
    ''' The importer's result tables for the current batch. They are emptied after each batch so the
    ''' next batch starts from empty tables.
    ''' </summary>
    Private dtMaestra As DataTable
    Private dtBitacora As DataTable
    Private dtResumen As DataTable
    ''' <summary>
    ''' When True, Load starts the search by itself, message boxes are suppressed, and the grid
    ''' keeps a single row that each result overwrites.
    ''' </summary>
    Public Property IsAutomatic As Boolean = False

#Region "Form Events"
    ''' <summary>
    ''' Sets up the callback and splash before CreateSourceTable, so a click raised here can fire
    ''' events that have a handler attached.
    ''' </summary>
    Private Sub DatabaseMigrationForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Me.Name
        CallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
        AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

        LoadingSplash = New PROCNASA.Controls.CTRL_LoadingSplash(Me)

        CreateSourceTable()
        If IsAutomatic Then
            SearchBarButtonItem.PerformClick()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Starts one import run. When either date editor is empty, both dates stay empty and ImportXML
    ''' applies no date filter.
    ''' </summary>
    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        Try
            Dim InitialDate, FinalDate As String

            InitialDate = String.Empty
            FinalDate = String.Empty

            If FInicialDateEdit.EditValue IsNot Nothing AndAlso FFinalDateEdit.EditValue IsNot Nothing Then
                ' Parses the editor text and reformats it as a year-month-day string, which is
                ' spliced into the SQL filter in ImportXML.
                InitialDate = Date.Parse(FInicialDateEdit.Text).ToString("yyyy-MM-dd")
                FinalDate = Date.Parse(FFinalDateEdit.Text).ToString("yyyy-MM-dd")
            End If

            ' The lambda captures the two date strings, so the worker thread gets the values as
            ' they were at click time.
            CallBack.RunMethod(New Threading.Thread(Sub() ImportXML(InitialDate, FinalDate)))

        Catch ex As Exception
            MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads the unprocessed source rows in batches until TotalCFDI
    ''' rows have been counted or a batch comes back empty. Each batch of files goes through
    ''' StartImport. Rows are then flagged 1 or -1 by outcome, which removes them from the filter so
    ''' later batches reach new rows. Any failure becomes an ERROR event, and FINISHED is sent only
    ''' when the run completes normally.
    ''' </summary>
    Private Sub ImportXML(finicial As String, ffinal As String)
        Try
            Dim TableInfo As New CLS_ExternalTable_Info
            Dim InfoServer As CLS_ExternalTable_InfoServerConfig = xGDC460010.LoadConfig()
            Dim FieldList As List(Of CLS_ExternalTable_InfoBindingFieldsField) = xGDC460010.LoadFieldsConfig()

            ' Both early returns happen before START is fired. The splash never appears, and no
            ' FINISHED event follows.
            If InfoServer Is Nothing Then
                If Not IsAutomatic Then
                    MessageBox.Show("No se encontró la configuración de conexión", "Informacion",
                               MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

                Return
            End If

            If FieldList Is Nothing OrElse FieldList.Count <= 0 Then
                If Not IsAutomatic Then
                    MessageBox.Show("No se encontró la configuración de las columnas", "Informacion",
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

                Return

            End If

            Dim InfoProcesado As CLS_ExternalTable_InfoBindingFieldsField
            Dim InfoFecha As CLS_ExternalTable_InfoBindingFieldsField
            Dim InfoXML As CLS_ExternalTable_InfoBindingFieldsField
            Dim InfoXMLName As CLS_ExternalTable_InfoBindingFieldsField
            Dim InfoFechaPDF As CLS_ExternalTable_InfoBindingFieldsField
            Dim InfoPDF As CLS_ExternalTable_InfoBindingFieldsField
            Dim InfoPDFName As CLS_ExternalTable_InfoBindingFieldsField
            Dim InfoProcesado1 As CLS_ExternalTable_InfoBindingFieldsField

            ' START makes the handler disable the form's events and rebind the grid to a fresh
            ' ResultImport.
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "START"})
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Por favor espere un momento..", .MssgDet = "Obteniendo numero de comprobantes"})
            ExternalConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(InfoServer.Server, InfoServer.UserName, InfoServer.Password, InfoServer.DataBaseName)
            Dim SQLInterfaz As New BusinessLayer.CLS_InterfazSql_BAL

            ' Each mapping is found by a fixed FieldName. If a name is missing, Find returns
            ' Nothing, and the first use of BindingFieldName throws into the outer catch, which
            ' reports an ERROR.
            InfoProcesado = FieldList.Find(Function(x) x.FieldName = "Procesado")
            InfoFecha = FieldList.Find(Function(x) x.FieldName = "Fecha")
            InfoXML = FieldList.Find(Function(x) x.FieldName = "XML")
            InfoXMLName = FieldList.Find(Function(x) x.FieldName = "XMLName")
            InfoFechaPDF = FieldList.Find(Function(x) x.FieldName = "Fecha")
            InfoPDF = FieldList.Find(Function(x) x.FieldName = "PDF")
            InfoPDFName = FieldList.Find(Function(x) x.FieldName = "PDFName")
            InfoProcesado1 = FieldList.Find(Function(x) x.FieldName = "Procesado")

            ' Only rows whose processed flag is null or 0 match. Rows flagged 1 or -1 later in the
            ' run drop out of every later query.
            Dim Filter As String = String.Format("ISNULL({0}, 0) = 0", InfoProcesado.BindingFieldName)

            If Not String.IsNullOrEmpty(finicial) AndAlso
                        Not String.IsNullOrEmpty(ffinal) Then
                ' dateadd(dd, datediff(dd, 0, x), 0) cuts a value to midnight, so the lower bound
                ' is the start of the initial day and the excluded upper bound is the start of the
                ' day after the final day. Every row stamped on the final day is included.
                Filter &= String.Format(" AND {0} >= dateadd(dd, datediff(dd, 0, '{1}'), 0) and {0} < dateadd(dd, datediff(dd, 0, '{2}') + 1, 0)", InfoFechaPDF.BindingFieldName, finicial, ffinal)
            End If

            ' The count uses the same filter as the batch query, so TotalCFDI is the number of
            ' rows the loop expects to read.
            Dim TotalCFDI As Integer = SQLInterfaz.GetTotalCFDI(InfoServer.TableName, Filter, ExternalConnectionString)

            Dim CurrentImport As Integer = 0

            Dim company As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            company.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString

            Dim DatosEmpresa As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            ' The company record supplies the RFC for the log header and for each detail row.
            DatosEmpresa = company.GetCompaniaInfo()

            ' One log record covers the whole run. Its counters grow batch by batch, and the
            ' Finally block saves it.
            Dim DatosBitacoraInfo As New Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info
            DatosBitacoraInfo.FechaEjecucion = Date.Now
            DatosBitacoraInfo.FechaInicio = Date.Now
            DatosBitacoraInfo.FechaFin = Date.Now
            DatosBitacoraInfo.RFC = DatosEmpresa.Rfc
            DatosBitacoraInfo.details = New List(Of Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.detailsInfo)

            If CurrentImport < TotalCFDI Then

                Dim ImportProcess As New Core.BusinessLayer.Importacion.CLS_ImportarCFDIv2(PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                ImportProcess.IDSucursal = 0
                Dim ResultMessage As String

                Try
                    Dim FullDirectoryFiles As String
                    Dim FileInfoList As List(Of IO.FileInfo)
                    Dim CFDIDirectory As String

                    ' CurrentImport grows by one for each fetched row, whether that row fails or
                    ' not. For example, with TotalCFDI = 2500 and full batches of 1000, the
                    ' counter reads 1000, then 2000, then 2500, and the loop ends after the third
                    ' batch.
                    While CurrentImport < TotalCFDI
                        FileInfoList = New List(Of IO.FileInfo)

                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Por favor espere un momento..", .MssgDet = "Obteniendo Comprobantes"})
                        ' The query column list always holds the XML content and name columns,
                        ' plus the PDF pair when both PDF mappings have a column name.
                        FullDirectoryFiles = String.Format("{0}, {1}", InfoXML.BindingFieldName, InfoXMLName.BindingFieldName)

                        If Not String.IsNullOrEmpty(InfoPDF.BindingFieldName) AndAlso
                            Not String.IsNullOrEmpty(InfoPDFName.BindingFieldName) Then
                            FullDirectoryFiles &= String.Format(", {0}, {1}", InfoPDF.BindingFieldName, InfoPDFName.BindingFieldName)
                        End If

                        CFDIDirectory = String.Format("{0}\Temp", Environment.CurrentDirectory)

                        Dim dtXMLFiles As DataTable
                        ' Each pass uses the same arguments 0 and 1000. Progress depends on the
                        ' status updates at the end of the pass, which take processed rows out of
                        ' the filter.
                        dtXMLFiles = SQLInterfaz.GetXMLCFDIByRange(InfoServer.TableName, 0, 1000, FullDirectoryFiles, Filter, InfoFecha.BindingFieldName, ExternalConnectionString)

                        If dtXMLFiles IsNot Nothing AndAlso dtXMLFiles.Rows.Count > 0 Then
                            For Each fila As DataRow In dtXMLFiles.Rows
                                Try
                                    ' The folder is checked for each row because it is deleted
                                    ' after every batch that had files.
                                    If Not IO.Directory.Exists(String.Format("{0}\Temp", Environment.CurrentDirectory)) Then
                                        IO.Directory.CreateDirectory(String.Format("{0}\Temp", Environment.CurrentDirectory))
                                    End If
                                    CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = String.Format("Obteniendo {0} de {1}", CurrentImport + 1, TotalCFDI)})

                                    ' The stored column value becomes the file name, which GetFile
                                    ' checks against the temp folder before writing.
                                    Dim FileName As String = IIf(Not InfoXMLName Is Nothing, fila.Item(InfoXMLName.BindingFieldName),
                                     String.Format("{0}{1}.xml", DateTime.Now.ToString("yyyyMMddhhmmss"), CurrentImport))
                                    ' GetFile writes under the relative "Temp" folder, which
                                    ' resolves against the current directory, the same folder
                                    ' CFDIDirectory points to. GetFullPath makes the FileInfo path
                                    ' absolute.
                                    Dim TempFileXML As String = IO.Path.GetFullPath(GetFile(fila.Item(InfoXML.BindingFieldName), FileName))
                                    Dim TempFilePDF As String

                                    ' A PDF is written only when its column came back in the
                                    ' batch. An empty result from GetFilePDF leaves TempFilePDF
                                    ' empty.
                                    If dtXMLFiles.Columns.Contains(InfoPDF.BindingFieldName) AndAlso
                                        Not IsDBNull(InfoPDF.BindingFieldName) AndAlso
                                        Not String.IsNullOrEmpty(InfoPDF.BindingFieldName) Then

                                        TempFilePDF = GetFilePDF(fila.Item(InfoPDF.BindingFieldName), FileName)

                                        If String.IsNullOrEmpty(TempFilePDF) Then
                                            TempFilePDF = String.Empty
                                        Else
                                            TempFilePDF = IO.Path.GetFullPath(TempFilePDF)
                                        End If
                                    End If

                                    ' Only XML files that exist on disk go to the importer. A
                                    ' missing path is written to the console and is not imported.
                                    If IO.File.Exists(TempFileXML) Then
                                        FileInfoList.Add(New IO.FileInfo(TempFileXML))
                                    Else
                                        Console.WriteLine(TempFileXML)
                                    End If

                                Catch ex As Exception
                                    Console.WriteLine(ex.Message)
                                Finally
                                    ' Counting in Finally keeps the loop bound tied to the rows
                                    ' fetched, including rows whose files could not be written.
                                    CurrentImport += 1
                                End Try
                            Next
                        Else
                            ' An empty batch means no unprocessed rows are left, so the loop stops
                            ' even if CurrentImport is below TotalCFDI.
                            Exit While
                        End If

                        Dim changed As New List(Of String)
                        Dim NonChanged As New List(Of String)

                        If FileInfoList IsNot Nothing AndAlso FileInfoList.Count > 0 Then
                            ' NumBuscados counts the files handed to the importer, not the rows
                            ' fetched.
                            DatosBitacoraInfo.NumBuscados += FileInfoList.Count

                            ResultMessage = ImportProcess.StartImport(False, FileInfoList)

                            If Not String.IsNullOrWhiteSpace(ResultMessage) Then
                                ' A non-blank message from StartImport counts as a failure. It is
                                ' rethrown with a prefix by the catch around the loop.
                                Throw New Exception(ResultMessage)
                            End If

                            ' When the importer returns no rows, the schema tables are used
                            ' instead, so the later Select calls still find their columns.
                            dtMaestra = If(ImportProcess.dtMaestra.Rows.Count > 0, ImportProcess.dtMaestra, ImportCore.Import.TablesSchemas.gMaestra)
                            dtBitacora = If(ImportProcess.dtBitacora.Rows.Count > 0, ImportProcess.dtBitacora, ImportCore.Import.TablesSchemas.gBitacora)
                            dtResumen = If(ImportProcess.dtResumen.Rows.Count > 0, ImportProcess.dtResumen, ImportCore.Import.TablesSchemas.ResumenImport)

                            If dtBitacora IsNot Nothing AndAlso dtBitacora.Rows.Count > 0 Then
                                Dim result As DataRow()
                                ' A bitacora row with IdgMaestra set was imported. For example,
                                ' with 10 rows and 7 of them set, NumImportados grows by 7,
                                ' NumError grows by 3, and later 7 source rows are flagged 1 and 3
                                ' are flagged -1.
                                result = dtBitacora.Select(String.Format("{0} IS NOT NULL", "IdgMaestra"))

                                For Each itm As DataRow In result
                                    changed.Add(itm.Item("FileName"))
                                Next

                                DatosBitacoraInfo.NumImportados += changed.Count

                                result = dtBitacora.Select(String.Format("{0} IS NULL", "IdgMaestra"))

                                For Each itm As DataRow In result
                                    NonChanged.Add(itm.Item("FileName"))
                                Next

                                DatosBitacoraInfo.NumError += NonChanged.Count


                                For Each rowBitacora As DataRow In dtBitacora.Rows
                                    ' Each log detail takes its message from the first resumen row
                                    ' with the same UUID. A result of "OK" becomes "Importacion
                                    ' Correcta", and any other result is stored upper-cased.
                                    Dim rowsResumen = dtResumen.Select(String.Format("{0} = '{1}'", "UUID", rowBitacora.Item("UUID")))
                                    Dim detailInfo As New Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.detailsInfo With {
                                        .Archivo = rowBitacora.Item("FileName"),
                                        .FechaCreacion = Date.Now,
                                        .Status = If(Not IsDBNull(rowBitacora.Item("IdgMaestra")), "OK",
                                            "ERROR"),
                                        .RealizadoPor = PROCNASA.GLOBAL.gUsuario.Nombre,
                                        .RFCEmpresa = DatosEmpresa.Rfc,
                                        .Mensaje = If(rowsResumen(0)("Resultado").ToString <> "OK",
                                         rowsResumen(0)("Resultado").ToString.ToUpper, "Importacion Correcta"),
                                        .UUID = rowBitacora.Item("UUID")
                                    }
                                    DatosBitacoraInfo.details.Add(detailInfo)
                                Next

                                ' Each bitacora row becomes one grid row. Rows with a maestra
                                ' match get the full invoice data, and the others get only the
                                ' message, the file names and the log id.
                                For Each rowBitacora As DataRow In dtBitacora.Rows
                                    Dim NewRowResul As DataRow = ResultImport.NewRow
                                    Dim maestra = dtMaestra.Select(String.Format("{0} = '{1}'", "UUID", rowBitacora.Item("UUID")))
                                    Dim resumen = dtResumen.Select(String.Format("{0} = '{1}'", "UUID", rowBitacora.Item("UUID")))
                                    If Not IsDBNull(maestra) AndAlso maestra.Length > 0 Then
                                        Dim rowMaestra As DataRow = maestra(0)
                                        Dim rowResumen As DataRow = resumen(0)

                                        NewRowResul.Item("FechaFacturacion") = rowMaestra.Item("FechaFacturacion").ToString
                                        NewRowResul.Item("FechaTimbrado") = rowMaestra.Item("FechaTimbrado").ToString
                                        NewRowResul.Item("IsValid") = rowMaestra.Item("IsValid").ToString
                                        NewRowResul.Item("Origen") = rowMaestra.Item("Origen").ToString
                                        NewRowResul.Item("uuid") = rowMaestra.Item("UUID").ToString
                                        NewRowResul.Item("Serie") = rowMaestra.Item("Serie").ToString
                                        NewRowResul.Item("RFCEmisor") = rowMaestra.Item("RFCEmisor").ToString
                                        NewRowResul.Item("RFCReceptor") = rowMaestra.Item("RFCReceptor").ToString
                                        NewRowResul.Item("RazonSocialEmisor") = rowMaestra.Item("RazonSocialEmisor").ToString
                                        NewRowResul.Item("RazonSocialReceptor") = rowMaestra.Item("RazonSocialReceptor").ToString
                                        NewRowResul.Item("Subtotal") = rowMaestra.Item("Subtotal").ToString
                                        NewRowResul.Item("FullFileName") = rowBitacora.Item("FullFileName").ToString
                                        NewRowResul.Item("Iva") = rowMaestra.Item("Iva").ToString
                                        NewRowResul.Item("Total") = rowMaestra.Item("Total").ToString
                                        NewRowResul.Item("XML") = rowMaestra.Item("Xml").ToString
                                        NewRowResul.Item("Folio") = rowMaestra.Item("Folio").ToString
                                        NewRowResul.Item("TipoComprobante") = rowMaestra.Item("TipoComprobante").ToString

                                        NewRowResul.Item("ResultMessage") = rowResumen.Item("Resultado").ToString
                                        NewRowResul.Item("FileName") = rowBitacora.Item("FileName").ToString
                                        NewRowResul.Item("IdBitacora") = rowBitacora.Item("NUM_DOC").ToString
                                        NewRowResul.Item("Anio") = rowMaestra.Item("Anio").ToString
                                        NewRowResul.Item("Mes") = rowMaestra.Item("Mes").ToString
                                        NewRowResul.Item("Moneda") = rowMaestra.Item("Moneda").ToString
                                        NewRowResul.Item("TipoCambio") = rowMaestra.Item("TipoCambio").ToString
                                        NewRowResul.Item("Sucursal") = rowMaestra.Item("Sucursal").ToString
                                        NewRowResul.Item("Version") = rowMaestra.Item("Version").ToString
                                        NewRowResul.Item("FormaDePago") = rowMaestra.Item("FormaDePago").ToString
                                        NewRowResul.Item("MetodoDePago") = rowMaestra.Item("MetodoDePago").ToString
                                        NewRowResul.Item("IdgMaestra") = rowMaestra.Item("NUM_DOC").ToString


                                        ' NEWROW gives the row to the handler, and UPDATEROW then
                                        ' moves the grid focus to the last row.
                                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "NEWROW", .Obj = NewRowResul})
                                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW"})
                                    Else
                                        Dim rowResumen As DataRow = resumen(0)
                                        NewRowResul.Item("ResultMessage") = rowResumen.Item("Resultado").ToString
                                        NewRowResul.Item("FullFileName") = rowBitacora.Item("FullFileName").ToString
                                        NewRowResul.Item("FileName") = rowBitacora.Item("FileName").ToString
                                        NewRowResul.Item("IdBitacora") = rowBitacora.Item("NUM_DOC").ToString

                                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "NEWROW", .Obj = NewRowResul})
                                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW"})
                                    End If

                                Next
                            End If

                            ' Deleting the temp folder removes this batch's files before the next
                            ' batch writes new ones.
                            If IO.Directory.Exists(CFDIDirectory) Then
                                IO.Directory.Delete(CFDIDirectory, True)
                            End If

                            dtBitacora.Clear()
                            dtMaestra.Clear()
                            dtResumen.Clear()

                        End If

                        If changed IsNot Nothing AndAlso changed.Count > 0 Then
                            ' Source rows are matched by file name in the name column. Imported
                            ' rows get "1" and rejected rows get "-1", and both values fall
                            ' outside the filter.
                            SQLInterfaz.UpdateStatuImport(InfoServer.TableName, changed, InfoProcesado1.BindingFieldName, IIf(Not InfoXMLName Is Nothing, InfoXMLName.BindingFieldName, ""), "1", ExternalConnectionString)
                        End If

                        If NonChanged IsNot Nothing AndAlso NonChanged.Count > 0 Then
                            SQLInterfaz.UpdateStatuImport(InfoServer.TableName, NonChanged, InfoProcesado1.BindingFieldName, IIf(Not InfoXMLName Is Nothing, InfoXMLName.BindingFieldName, ""), "-1", ExternalConnectionString)
                        End If

                    End While
                Catch ex As Exception
                    ' The prefixed message reaches the outer catch and becomes an ERROR event,
                    ' after the Finally block below has run.
                    Throw New Exception(String.Format("Error Durante la Importación: {0}", ex.Message))
                Finally
                    ' The log is saved on success and on failure, with its end time set just
                    ' before saving.
                    Dim bitacora As New Core.BusinessLayer.Multiempresa.CLS_BitacoraMultiempresa_BAL

                    DatosBitacoraInfo.FechaTerminacion = Date.Now
                    bitacora.Save(DatosBitacoraInfo)
                End Try

                ' Reached only when the loop ends without an exception, so a failed run never
                ' reports success.
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
            Else
                If Not IsAutomatic Then
                    MessageBox.Show("No se encontrarón registros para importar", "Información",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
            End If

        Catch ex As Exception
            ' Setup failures, missing field mappings and rethrown batch errors all end here as a
            ' single ERROR event.
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR",
                                                                                           .MssgError = String.Format("ImportXML: {0}", ex.Message)})
        End Try
    End Sub

    ''' <summary>
    ''' Writes the XML text under the relative Temp folder and returns that relative path, or an
    ''' empty string when the write reports failure. Errors are rethrown with a prefix, so ImportXML
    ''' writes them to the console for that row and moves on.
    ''' </summary>
    Private Function GetFile(XML As String, FileName As String) As String
        Try
            Dim FilePath As String = String.Format("Temp/{0}", FileName, Date.Now.ToString("yyyyMMddHHmmss"))

            ' Rejects names that resolve outside the temp folder. For example "..\a.xml" resolves
            ' to the parent of Temp and raises an error for that row.
            If Not IsInsideFolder(FilePath, "Temp") Then
                Throw New Exception(String.Format("Nombre de archivo no válido: {0}", FileName))
            End If

            ' WriteTextFile returns a success flag, which decides between the path and an empty
            ' string.
            If PROCNASA.BusinessLayer.CLS_FileAccess.WriteTextFile(FilePath, XML) Then
                Return FilePath
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetFile: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Writes the PDF bytes next to the XML under a name built by lower-casing the XML name and
    ''' replacing ".xml" with ".pdf", so "A.XML" becomes "Temp/a.pdf". Unlike GetFile, it never
    ''' throws. Empty content, a rejected path, a failed write or an exception all return an empty
    ''' string, and an exception also shows a message unless the run is automatic.
    ''' </summary>
    Private Function GetFilePDF(PDF As Object, FileName As String) As String
        Try
            If Not IsDBNull(PDF) AndAlso
            PDF IsNot Nothing AndAlso
            PDF.Length > 0 Then

                Dim FilePath As String = String.Format("Temp/{0}", FileName.ToLower.Replace(".xml", ".pdf"), Date.Now.ToString("yyyyMMddHHmmss"))
                ' A name outside the folder only skips the PDF. The XML for that row has already
                ' been written.
                If Not IsInsideFolder(FilePath, "Temp") Then
                    Return String.Empty
                End If
                If PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(FilePath, PDF) Then
                    Return FilePath
                Else
                    Return String.Empty
                End If
            End If
        Catch ex As Exception
            If Not IsAutomatic Then
                MessageBox.Show(String.Format("GetFilePDF: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return String.Empty

    End Function

    Private Function IsInsideFolder(FilePath As String, Folder As String) As Boolean
        ' The trailing separator makes "Temp2\a.xml" fail the prefix test against "Temp\". Without
        ' it, any sibling folder whose name starts with "Temp" would pass.
        Dim BasePath As String = IO.Path.GetFullPath(Folder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        ' GetFullPath resolves both paths against the current directory, and the case-insensitive
        ' compare lets "temp\a.xml" pass against "Temp\".
        Return IO.Path.GetFullPath(FilePath).StartsWith(BasePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Applies the worker's step events to the form, switching on StepCustom. Steps with an empty
    ''' Case, and unknown steps, are ignored.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)

        Try

            Select Case e.Response.StepCustom
                Case "START"
                    Me.bEnableEvents = False
                    ' A new ResultImport is built and bound at the start of every run, so earlier
                    ' results are dropped from the grid.
                    CreateSourceTable()
                    ValidatedFilesGridControl.DataSource = ResultImport
                Case "NEWROW"
                    Dim Newrow As DataRow = e.Response.Obj

                    ' In automatic mode only the first result adds a row, and each later result
                    ' overwrites that row's values.
                    If IsAutomatic AndAlso ResultImport.Rows.Count > 0 Then
                        ResultImport.Rows(0).ItemArray = Newrow.ItemArray
                    Else
                        ResultImport.Rows.Add(Newrow.ItemArray)
                    End If

                    ' Accepting changes marks the row as unchanged, so the table holds no pending
                    ' edits.
                    ResultImport.AcceptChanges()
                Case "UPDATEROW"
                    ValidateFilesGridView.FocusedRowHandle = ResultImport.Rows.Count - 1
                Case "FOCUSROW"
                Case "MESSAGESPLASH"

                    ' Only non-empty caption and description texts replace the current ones, so a
                    ' progress event that sets only the caption keeps the previous description.
                    If Not LoadingSplash.Visible Then
                        LoadingSplash.Show()
                    End If

                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then
                        LoadingSplash.SetCaption(e.Response.MssgGral)
                    End If

                    If Not String.IsNullOrEmpty(e.Response.MssgDet) Then
                        LoadingSplash.SetDescription(e.Response.MssgDet)
                    End If

                Case "SHOWLOADING"
                Case "HIDELOADING"

                Case "CAPTIONFORM"
                    Me.Text = e.Response.MssgGral

                Case "ERROR"
                    ' Re-enabling events after an error lets the log report button work again.
                    Me.bEnableEvents = True

                    If LoadingSplash.Visible Then
                        LoadingSplash.Hide()
                    End If

                    If Not IsAutomatic Then
                        MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Case "UPDATESTATUS"
                Case "FINISHED"
                    Me.bEnableEvents = True
                    LoadingSplash.Hide()

                    If Not IsAutomatic Then
                        MessageBox.Show("Proceso finalizado correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Case Else
            End Select

        Catch ex As Exception
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the generic log report only when bEnableEvents is True, which START sets to False and
    ''' FINISHED or ERROR set back to True. The subset is fetched or created, then run with an empty
    ''' parameter table.
    ''' </summary>
    Private Sub ReporteBitacoraBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReporteBitacoraBarButtonItem.ItemClick
        Try
            If bEnableEvents Then

                Dim BitacoraMultiempresa As New Core.BusinessLayer.Multiempresa.CLS_BitacoraMultiempresa_BAL
                Dim Subset As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = BitacoraMultiempresa.GetOrCreateSubsetGenericBitacoraMultiempresa()
                Dim SuBSetBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
                Dim SuBSetUI As New WinForms.eBOOK.CLS_Subset
                Dim Parameters As New Hashtable

                SuBSetUI.PerformSubSet(Subset.Id, Parameters, True)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Every column is created from a name alone, so each is a string column, and ImportXML fills
    ''' them all with ToString values. The order matters, because the handler copies ItemArray
    ''' values by position.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        ResultImport = New DataTable

        Dim Columns() As String = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen",
                           "uuid", "Serie", "RFCEmisor", "RFCReceptor",
                           "RazonSocialEmisor", "RazonSocialReceptor", "Subtotal",
                           "FullFileName", "Iva", "Total", "XML", "Folio", "TipoComprobante",
                           "ResultMessage", "FileName", "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio", "Sucursal", "Version", "FormaDePago", "MetodoDePago",
                           "IdgMaestra"}

        For Each Column As String In Columns
            Dim NewColumn As New DataColumn(Column)
            ResultImport.Columns.Add(NewColumn)
        Next

        Return ResultImport
    End Function

    Private Sub ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        ' Exports the rows the grid currently shows and opens the resulting file.
        CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
    End Sub
End Class
