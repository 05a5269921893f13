' Imports unprocessed XML records from an external SQL table set up through
' ExternalTableConfigForm. It does this either for the current company or, when Multiempresa is
' set, for each company listed in MultiEmpresaConfigTablaExterna.xml. The search button starts
' Process on a worker thread through CallBack. The import methods then write each row's XML, and
' its PDF when present, under a Temp folder, hand the batch to CLS_IoXMLBAL, and flag the source
' rows with 1 or -1. Progress travels back as step strings such as START, MESSAGESPLASH, NEWROW
' and FINISHED, and CallBack_GralCallBack turns these into splash, grid and message updates.
' ServerInfo and Fields come from the Load handler, and in multi-company mode
' ChangeConfig99Connection repoints the global connection settings before each company's import.
' With IsAutomatic set, the form starts the import on load, suppresses the informational prompts
' and closes itself when the run ends.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks


Public Class xGDC450011

    ''' <summary>
    ''' Carries progress from the worker thread to the form: the import methods call FireEvent with
    ''' a step string, and the form receives it in CallBack_GralCallBack. Load attaches that handler
    ''' before any import can start.
    ''' </summary>
    Private CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Private LoadingSplash As PROCNASA.Controls.CTRL_LoadingSplash
    ''' <summary>
    ''' Grid source built with the columns from CreateSourceTable. A new table replaces it on every
    ''' START step, so each run shows only its own rows.
    ''' </summary>
    Private ResultImport As DataTable
    ''' <summary>
    ''' Connection string to the external table. ImportXML builds it itself, but
    ''' ImportXMLMultiempresa only reads it, so in multi-company mode Process must set it before the
    ''' project loop.
    ''' </summary>
    Private ExternalConnectionString As String
    ''' <summary>
    ''' Filled by Process from the multi-company XML file; one ImportXMLMultiempresa call is made
    ''' per entry whose connection switch succeeds.
    ''' </summary>
    Private ProjectsConfigList As New List(Of EmpresaProjectConfig)
    Private bitacoraExterna As Core.BusinessLayer.Multiempresa.CLS_BitacoraMultiempresa_BAL
    Private ServerConfig As New Core.EntityObjects.CLS_ExternalTable_Info
    ''' <summary>
    ''' Read in Load and shared by both import methods, which look up the column bindings in Fields
    ''' by their logical FieldName.
    ''' </summary>
    Private ServerInfo As Core.EntityObjects.CLS_ExternalTable_InfoServerConfig
    Private Fields As List(Of Core.EntityObjects.CLS_ExternalTable_InfoBindingFieldsField)
    Private CompanyBal As CLS_CompaniaBAL
    ''' <summary>
    ''' Set by the search click on the UI thread; its Rfc is the filter value for the single-company
    ''' import in Process.
    ''' </summary>
    Private CompanyInfo As CLS_CompaniaInfo

    ''' <summary>
    ''' Must be set before the form loads. It makes Load press the search button, skips the
    ''' informational message boxes, keeps only the latest row in the grid, and closes the form on
    ''' FINISHED or ERROR.
    ''' </summary>
    Public Property IsAutomatic As Boolean = False
    ''' <summary>
    ''' Chooses the path in Process: when True, one import runs per company from the XML
    ''' configuration; otherwise a single import runs for the current company.
    ''' </summary>
    Public Property Multiempresa As Boolean = False

    Private Sub xGDC450011_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        FormNameBarStaticItem.Caption = Name

        'Se Crea El CallBack del formulario
        CallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
        ' The handler is attached before the automatic search below can fire any step; steps fired
        ' without it would reach no one.
        AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

        'Se inicializa la instancia que va mostrar el splash de carga
        LoadingSplash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.eCard, DevExpress.Utils.HorzAlignment.Default)

        'Se crea La tabla que contendra el resultado de la importacion
        CreateSourceTable()

        'Obtengo la configuracion de la Tabla externa
        ServerInfo = ExternalTableConfigForm.LoadConfig()

        'Obtengo la configuracion de los campos(columns) de la tabla externa
        Fields = ExternalTableConfigForm.LoadFieldsConfig()

        'Si no se encontro la configuracion mandamos un mensaje 
        If ServerInfo Is Nothing Then
            MessageBox.Show("No se encontró la configuración de conexión", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Returning here also skips the automatic start, so an automatic run without
            ' configuration leaves the form open and idle.
            Return

            'Si no existe configuracion de las columnas no continuamos
        ElseIf Fields Is Nothing OrElse Fields.Count <= 0 Then
            MessageBox.Show("No se encontró la configuración de las columnas", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' PerformClick raises the same ItemClick handler a user click would, so automatic and
        ' manual runs share one path.
        If IsAutomatic Then
            SearchBarButtonItem.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Points the process-wide PROCNASA.[GLOBAL].CONFIG at one project's databases. It returns True
    ''' only when a project with an Id above zero is found. An Id of zero or less, a project that
    ''' neither lookup returns, or any exception gives False, because the empty Catch swallows the
    ''' error. In the not-found cases the global settings are not touched.
    ''' </summary>
    Public Function ChangeConfig99Connection(ProjectId As Integer) As Boolean
        Try
            'Inicio de proceso de Migración de bases de datos
            'Obtenemos todos los proyectos activos por empresa
            If ProjectId > 0 Then
                'Levantamos el servicio de licencias para obtener los proyectos activos
                Dim LicenseProxy As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                LicenseProxy.LicenseServiceActive()

                'Obtenemos los proyectos de Minetra (Contratos)
                Dim ProjectBAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()

                'Obtenemos el proyecto registrado en el sistema
                Dim Project As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = ProjectBAL.GetProjectFromSys(ProjectId)

                ' The project registered in the local system is preferred; the license service is
                ' asked only when that lookup returns Nothing.
                If Project Is Nothing Then
                    Project = LicenseProxy.GetProject(ProjectId)
                End If
                Dim ProjectFound As Boolean = False
                Dim ProjectLicenseExpired As Boolean = False
                Dim DebtMessage As String = String.Empty

                ' The Id must be positive as well as the object non-null; an object returned with
                ' Id 0 counts as not found.
                If Not Project Is Nothing AndAlso Project.Id > 0 Then
                    ProjectFound = True
                    With PROCNASA.[GLOBAL].CONFIG
                        .DbSystem = Project.EbookDatabase
                        .DbEstuder = Project.EstuderDatabase
                        .DbPass = Project.PasswordDatabase
                        .ProjectName = Project.ConfigurationName
                        .LicenseSerial = Project.LicenseSerial
                        .LicenseObjectId = Project.LicenseObjectId
                        .ProjectCode = CStr(Project.Id)

                        ' One connection string is built for each database the project defines:
                        ' eBook, Estuder and password, each from its own server, user, password
                        ' and database fields.
                        .SystemConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                        .EstuderConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.EstuderServer, Project.EstuderUser, Project.EstuderPassword, Project.EstuderDatabase)
                        .PassConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.PasswordServer, Project.PasswordUser, Project.PasswordPassword, Project.PasswordDatabase)

                        ' CONN_STRING_SIST takes the Estuder string, CONN_STRING_PASS the password
                        ' string and CONN_STRING_BOOK the eBook string. Code that reads these
                        ' globals afterwards works against this project.
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString
                    End With

                    Return True
                End If

            End If

        Catch ex As Exception
        End Try
        Return False
    End Function


    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick

        Try
            Dim FInicial As String = String.Empty
            Dim FFinal As String = String.Empty

            'Obtenemos la información de la compañia para obtener el RFC
            CompanyBal = New CLS_CompaniaBAL
            ' Loaded on the UI thread before the worker starts, because Process reads
            ' CompanyInfo.Rfc for the single-company import.
            CompanyInfo = CompanyBal.GetCompaniaInfo
            'Validamos que esten llenas las Fechas
            If FInicialDateEdit.EditValue IsNot Nothing AndAlso FFinalDateEdit.EditValue IsNot Nothing Then
                ' The editor text is parsed with the current culture and written back as
                ' yyyy-MM-dd, which is the form placed inside quotes in the SQL date filter.
                FInicial = Date.Parse(FInicialDateEdit.Text).ToString("yyyy-MM-dd")
                FFinal = Date.Parse(FFinalDateEdit.Text).ToString("yyyy-MM-dd")
            End If
            ' The import runs on a new thread handed to CallBack, so this handler returns at once
            ' and the results arrive later as callback steps.
            CallBack.RunMethod(New Threading.Thread(Sub() Process(FInicial, FFinal)))

        Catch ex As Exception
            ' Only failures before the thread starts, such as the company lookup or date parsing,
            ' reach this message; later failures come back as ERROR steps.
            MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub Process(fInicial As String, ffinal As String)

        Try
            Dim InterfazBAL As New Core.BusinessLayer.CLS_InterfazSql_BAL
            If Multiempresa Then
                ' Read again on every run, so edits to the XML file apply to the next search
                ' without reopening the form. A read failure surfaces as the ERROR text "Process:
                ' CargarConfiguracionMultiempresa".
                ProjectsConfigList = CargarConfiguracionMultiempresa()

                ' START and the first splash message are fired once here for the whole
                ' multi-company run, because ImportXMLMultiempresa does not fire them itself.
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "START"})
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Por favor espere un momento..", .MssgDet = "Obteniendo numero de comprobantes"})
                ' These locals hide the form fields of the same names inside this block.
                ' ImportXMLMultiempresa still reads the form-level ServerInfo and Fields loaded in
                ' Load.
                Dim ServerConfig As New Core.EntityObjects.CLS_ExternalTable_Info
                Dim ServerInfo As Core.EntityObjects.CLS_ExternalTable_InfoServerConfig
                Dim Fields As List(Of Core.EntityObjects.CLS_ExternalTable_InfoBindingFieldsField)
                'Obtenemos la informacion de la tabla que se usará para la exportación
                ServerInfo = ExternalTableConfigForm.LoadConfig()
                'Obtenemos las columnas configuradas
                Fields = ExternalTableConfigForm.LoadFieldsConfig()

                'Si no se encontro la configuracion mandamos un mensaje 
                If ServerInfo Is Nothing Then
                    MessageBox.Show("No se encontró la configuración de conexión", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                    'Si no existe configuracion de las columnas no continuamos
                ElseIf Fields Is Nothing OrElse Fields.Count <= 0 Then
                    MessageBox.Show("No se encontró la configuración de las columnas", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Stored in the form field because ImportXMLMultiempresa reads it without building
                ' its own.
                ExternalConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ServerInfo.Server, ServerInfo.UserName, ServerInfo.Password, ServerInfo.DataBaseName)

                ' This count has no RFC or date condition, so it only checks that some unprocessed
                ' XML exists for any company. Each company's own count is taken again inside
                ' ImportXMLMultiempresa.
                Dim whereClauseCount As String = "ISNULL(Procesado, 0) = 0 and [XML] is not null "
                Dim countTotalXML As Integer = InterfazBAL.GetTotalCFDI(ServerInfo.TableName, whereClauseCount, ExternalConnectionString)
                If countTotalXML > 0 Then

                    ' A failure in one company is reported as an ERROR step inside
                    ' ImportXMLMultiempresa and does not end this loop.
                    For Each project In ProjectsConfigList
                        ' This call rewrites the global connection settings, so everything after
                        ' it in the loop (the import and the log save) runs against this project's
                        ' databases. It must stay before the import call. A project whose switch
                        ' fails is skipped, unless it is the one already active.
                        If Not ChangeConfig99Connection(project.ProjectId) AndAlso PROCNASA.[GLOBAL].CONFIG.ProjectCode <> project.ProjectId Then Continue For
                        ImportXMLMultiempresa(fInicial, ffinal, project.RFC)
                    Next
                Else
                    If Not IsAutomatic Then
                        MessageBox.Show("No se encontrarón registros para importar", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                End If
                ' Fired once after every company has been visited, whatever the individual
                ' results; the FINISHED handler then shows the completion message or closes the
                ' form.
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})

            Else


                ' The single-company path fires its own START and FINISHED inside ImportXML.
                ImportXML(fInicial, ffinal, CompanyInfo.Rfc)
            End If

        Catch ex As Exception
            ' Only exceptions raised in this method's own statements reach here, because both
            ' import methods catch and report their own errors.
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("Process: {0}", ex.Message)})
        End Try
    End Sub


    Private Sub ImportXML(finicial As String, ffinal As String, RFC As String)

        Try

            ' START makes the handler build a fresh result table and rebind the grid before any
            ' row arrives.
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "START"})
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Por favor espere un momento..", .MssgDet = "Obteniendo numero de comprobantes"})
            ' Rebuilt from the form's ServerInfo on every call, which overwrites whatever a
            ' multi-company run left in the field.
            ExternalConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ServerInfo.Server, ServerInfo.UserName, ServerInfo.Password, ServerInfo.DataBaseName)

            Dim InterfazBAL As New Core.BusinessLayer.CLS_InterfazSql_BAL
            ' Find returns Nothing for a logical name that is not configured. The first property
            ' read on that Nothing throws, and the outer Catch reports it as an ERROR step.
            Dim ProcesadoField = Fields.Find(Function(x) x.FieldName = "Procesado")
            Dim FechaField = Fields.Find(Function(x) x.FieldName = "Fecha")
            Dim XMLField = Fields.Find(Function(x) x.FieldName = "XML")
            Dim XMLFieldName = Fields.Find(Function(x) x.FieldName = "XMLName")
            Dim FechaFieldName = Fields.Find(Function(x) x.FieldName = "Fecha")
            Dim PDFField = Fields.Find(Function(x) x.FieldName = "PDF")
            Dim PDFFieldName = Fields.Find(Function(x) x.FieldName = "PDFName")
            Dim ProcesadoFieldName = Fields.Find(Function(x) x.FieldName = "Procesado")
            Dim CanceladoFieldName = Fields.Find(Function(x) x.FieldName = "Cancelado")
            Dim whereclause As String
            'Se construye el filtro de la tabla externa a obtener que debe de ser todos los registros que todavia no se han procesado
            whereclause = String.Format("ISNULL({0}, 0) = 0 and [XML] is not null and RFC LIKE'{1}'", ProcesadoField.BindingFieldName, If(RFC, String.Empty).Replace("'", "''"))
            If Not String.IsNullOrEmpty(finicial) AndAlso Not String.IsNullOrEmpty(ffinal) Then
                ' DATEADD/DATEDIFF truncates the record date and both limits to midnight, and
                ' BETWEEN includes both ends. So a record stamped late on the final day still
                ' matches.
                whereclause += String.Format(" AND (DATEADD(DD,DATEDIFF(DD,0,{0}),0)) BETWEEN dateadd(dd, datediff(dd, 0, '{1}'), 0) and dateadd(dd, datediff(dd, 0, '{2}'), 0)", FechaFieldName.BindingFieldName, finicial, ffinal)
            End If

            ' maximo is both the total that the progress text counts against and the stopping
            ' point for i.
            Dim maximo As Integer = InterfazBAL.GetTotalCFDI(ServerInfo.TableName, whereclause, ExternalConnectionString)

            Dim i As Integer = 0

            ' With no matching rows the else branch runs, and no bitácora entry is saved.
            If i < maximo Then

                Dim BalImportFromXML As New Core.BusinessLayer.CLS_IoXMLBAL
                Dim ListXMLFilesImport As Dictionary(Of IO.FileInfo, String)
                ' This log object is filled during the run and saved in the Finally below whether
                ' the import succeeds or fails.
                BalImportFromXML.BitacoraInfo = New Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info
                BalImportFromXML.BitacoraInfo.FechaEjecucion = Date.Now
                BalImportFromXML.BitacoraInfo.FechaFin = Date.Now
                BalImportFromXML.BitacoraInfo.FechaInicio = Date.Now
                BalImportFromXML.BitacoraDetails = New List(Of Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.detailsInfo)
                BalImportFromXML.GuardarBitacora = False
                Dim ListFileMarkAsImport As New List(Of String)
                Dim listFileDuplicate As New List(Of String)
                Try
                    ' The loop ends when i reaches maximo or a fetch returns no rows. i grows once
                    ' per fetched row, including rows whose file could not be written.
                    While i < maximo
                        ListXMLFilesImport = New Dictionary(Of IO.FileInfo, String)
                        Dim ListFiles As New List(Of String)
                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Por favor espere un momento..", .MssgDet = "Obteniendo Comprobantes"})

                        ' Builds the select list from bindings. For example, with PDF and
                        ' Cancelado bound it reads the XML column, the name column, the PDF pair
                        ' and the Cancelado column, in that order.
                        Dim fields2Get As String = String.Format("{0}, {1}", XMLField.BindingFieldName, XMLFieldName.BindingFieldName)
                        If Not String.IsNullOrEmpty(PDFField.BindingFieldName) AndAlso Not String.IsNullOrEmpty(PDFFieldName.BindingFieldName) Then
                            fields2Get += String.Format(",{0}, {1}", PDFField.BindingFieldName, PDFFieldName.BindingFieldName)
                        End If

                        If Not String.IsNullOrEmpty(CanceladoFieldName.BindingFieldName) Then
                            fields2Get += String.Format(",{0}", CanceladoFieldName.BindingFieldName)
                        End If

                        ' Every pass asks for the same range, 0 and 500, under the same filter.
                        ' Rows drop out only when UpdateStatuImport below sets their processed
                        ' flag to 1 or -1, since the filter keeps only 0 or NULL.
                        Dim TableData = InterfazBAL.GetXMLCFDIByRange(ServerInfo.TableName, 0, 500, fields2Get, whereclause, FechaField.BindingFieldName, ExternalConnectionString)

                        If TableData IsNot Nothing AndAlso TableData.Rows.Count > 0 Then


                            For Each row As DataRow In TableData.Rows

                                Try
                                    Dim FullFileName As String
                                    Dim FullFileNamePDF As String
                                    ' Temp is relative to the current working directory, the same
                                    ' base that GetFile and IsInsideFolder resolve against.
                                    If Not IO.Directory.Exists("Temp") Then IO.Directory.CreateDirectory("Temp")
                                    ' Only the caption changes here. The detail line set earlier
                                    ' stays, because MESSAGESPLASH ignores empty messages.
                                    CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = String.Format("Obteniendo {0} de {1}", i + 1, maximo)})

                                    ' When the name binding exists, the file name comes from the
                                    ' row's name column; GetFilePDF reuses the same name for the
                                    ' PDF.
                                    Dim FileName As String = IIf(XMLFieldName IsNot Nothing, row(XMLFieldName.BindingFieldName), String.Format("{0}{1}.xml", Date.Now.ToString("yyyyMMddhhmmss"), i))
                                    ' When GetFile's write fails it returns an empty string, which
                                    ' Path.GetFullPath rejects with an exception. The per-row
                                    ' Catch logs that to the console and moves on.
                                    FullFileName = IO.Path.GetFullPath(GetFile(row(XMLField.BindingFieldName), FileName))

                                    ' A PDF is written only when the PDF column came back in this
                                    ' result, which depends on both PDF bindings being set when
                                    ' fields2Get was built.
                                    If TableData.Columns.Contains(PDFField.BindingFieldName) AndAlso Not IsDBNull(PDFField.BindingFieldName) AndAlso Not String.IsNullOrEmpty(PDFField.BindingFieldName) Then

                                        FullFileNamePDF = GetFilePDF(row(PDFField.BindingFieldName), FileName)

                                        If Not String.IsNullOrEmpty(FullFileNamePDF) Then
                                            FullFileNamePDF = IO.Path.GetFullPath(FullFileNamePDF)
                                        Else
                                            FullFileNamePDF = String.Empty
                                        End If
                                    End If

                                    ' Only XML files that exist on disk are queued; for any other
                                    ' row the path goes to the console and the row is still
                                    ' counted.
                                    If IO.File.Exists(FullFileName) Then
                                        ' FileInfo keys compare by reference, so the dictionary
                                        ' alone would accept the same path twice; the per-pass
                                        ' ListFiles check queues each path once.
                                        If Not ListFiles.Exists(Function(Values) Values = FullFileName) Then
                                            ListFiles.Add(FullFileName)
                                            ' The queued value is the row's Cancelado column,
                                            ' paired with the written XML file; empty when that
                                            ' column is not bound or is NULL.
                                            ListXMLFilesImport.Add(New IO.FileInfo(FullFileName), If(TableData.Columns.Contains(CanceladoFieldName.BindingFieldName), row.Item(CanceladoFieldName.BindingFieldName).ToString, String.Empty))

                                        End If
                                    Else
                                        System.Console.WriteLine(FullFileName)
                                    End If
                                Catch ex As Exception
                                    Console.WriteLine(ex.Message)
                                Finally
                                    ' Incremented in Finally so that i counts every row, whether
                                    ' its file was queued, skipped or failed.
                                    i += 1
                                End Try

                            Next

                        Else
                            Exit While
                        End If

                        ' Both result lists are replaced before each batch, so the status updates
                        ' below cover only this batch's files.
                        BalImportFromXML.ListXMLImport = New List(Of String)
                        BalImportFromXML.ListXMLError = New List(Of String)
                        ' CallBack is passed on so the business layer can fire its own steps to
                        ' this form. The outcome comes back in ListXMLImport and ListXMLError.
                        BalImportFromXML.ImportarXMLBULKAndStatus(CallBack, ListXMLFilesImport, True, Not IsAutomatic)
                        ' Cleared after the import so no file from this batch carries into the
                        ' next one.
                        ListXMLFilesImport.Clear()
                        If BalImportFromXML.ListXMLImport IsNot Nothing AndAlso BalImportFromXML.ListXMLImport.Count > 0 Then
                            ' Imported files get 1 in the processed column; the name column is
                            ' passed when configured so the rows can be matched by file name.
                            InterfazBAL.UpdateStatuImport(ServerInfo.TableName, BalImportFromXML.ListXMLImport, ProcesadoFieldName.BindingFieldName, IIf(XMLFieldName IsNot Nothing, XMLFieldName.BindingFieldName, ""), "1", ExternalConnectionString)
                            BalImportFromXML.XMLImportados = String.Empty
                        End If

                        If BalImportFromXML.ListXMLError IsNot Nothing AndAlso BalImportFromXML.ListXMLError.Count > 0 Then
                            ' Failed files get -1. This also takes them out of the filter, so they
                            ' are not fetched again on later passes or later runs.
                            InterfazBAL.UpdateStatuImport(ServerInfo.TableName, BalImportFromXML.ListXMLError, ProcesadoFieldName.BindingFieldName, IIf(XMLFieldName IsNot Nothing, XMLFieldName.BindingFieldName, ""), "-1", ExternalConnectionString)
                            BalImportFromXML.XLMErrorImport = String.Empty
                        End If

                    End While
                Catch ex As Exception
                    ' The cause is rewrapped and then rewrapped again by the outer Catch, so the
                    ' user sees "ImportXML: Error Durante la Importación: ..." followed by the
                    ' original message.
                    Throw New Exception(String.Format("Error Durante la Importación: {0}", ex.Message))
                Finally
                    Dim Bal As New Core.BusinessLayer.Multiempresa.CLS_BitacoraMultiempresa_BAL
                    BalImportFromXML.BitacoraInfo.FechaTerminacion = Date.Now
                    ' Runs even when the import fails, so a log entry with its end time is saved
                    ' before the exception goes up.
                    Bal.Save(BalImportFromXML.BitacoraInfo)
                End Try
                ' FINISHED shows the completion message in manual mode and closes the form in
                ' automatic mode.
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
            Else
                If Not IsAutomatic Then
                    MessageBox.Show("No se encontrarón registros para importar", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
                ' In automatic mode FINISHED closes the form even though nothing was imported; in
                ' manual mode the splash is only hidden.
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = If(IsAutomatic, "FINISHED", "HIDELOADING")})
            End If
        Catch ex As Exception
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("ImportXML: {0}", ex.Message)})
        End Try

    End Sub


    ''' <summary>
    ''' Per-company counterpart of ImportXML, called by Process once per configured project after
    ''' the global connections point at that project. It relies on Process for START, the first
    ''' splash message, ExternalConnectionString and the final FINISHED, and it calls
    ''' ImportarXMLBULKAndStatusMultiEmpresa. The batch loop, file writing and status marking follow
    ''' ImportXML.
    ''' </summary>
    Private Sub ImportXMLMultiempresa(finicial As String, ffinal As String, RFC As String)


        Try
            Dim InterfazBAL As New Core.BusinessLayer.CLS_InterfazSql_BAL

            Dim ProcesadoField = Fields.Find(Function(x) x.FieldName = "Procesado")
            Dim FechaField = Fields.Find(Function(x) x.FieldName = "Fecha")
            Dim XMLField = Fields.Find(Function(x) x.FieldName = "XML")
            Dim XMLFieldName = Fields.Find(Function(x) x.FieldName = "XMLName")
            Dim FechaFieldName = Fields.Find(Function(x) x.FieldName = "Fecha")
            Dim PDFField = Fields.Find(Function(x) x.FieldName = "PDF")
            Dim PDFFieldName = Fields.Find(Function(x) x.FieldName = "PDFName")
            Dim ProcesadoFieldName = Fields.Find(Function(x) x.FieldName = "Procesado")
            Dim CanceladoFieldName = Fields.Find(Function(x) x.FieldName = "Cancelado")
            Dim whereclause As String
            'Se construye el filtro de la tabla externa a obtener que debe de ser todos los registros que todavia no se han procesado
            whereclause = String.Format("ISNULL({0}, 0) = 0 and [XML] is not null  and RFC LIKE'{1}'", ProcesadoField.BindingFieldName, If(RFC, String.Empty).Replace("'", "''"))
            If Not String.IsNullOrEmpty(finicial) AndAlso Not String.IsNullOrEmpty(ffinal) Then
                whereclause += String.Format(" AND (DATEADD(DD,DATEDIFF(DD,0,{0}),0)) BETWEEN dateadd(dd, datediff(dd, 0, '{1}'), 0) and dateadd(dd, datediff(dd, 0, '{2}'), 0)", FechaFieldName.BindingFieldName, finicial, ffinal)
            End If

            ' Uses the ExternalConnectionString that Process built from its own copy of the
            ' connection settings before the loop.
            Dim maximo As Integer = InterfazBAL.GetTotalCFDI(ServerInfo.TableName, whereclause, ExternalConnectionString)

            Dim i As Integer = 0

            If i < maximo Then


                Dim BalImportFromXML As New Core.BusinessLayer.CLS_IoXMLBAL
                BalImportFromXML.BitacoraInfo = New Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info
                BalImportFromXML.BitacoraInfo.FechaEjecucion = Date.Now
                BalImportFromXML.BitacoraInfo.FechaFin = Date.Now
                BalImportFromXML.BitacoraInfo.FechaInicio = Date.Now
                BalImportFromXML.BitacoraDetails = New List(Of Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info.detailsInfo)
                BalImportFromXML.GuardarBitacora = False
                Dim ListFileMarkAsImport As New List(Of String)
                Dim listFileDuplicate As New List(Of String)
                Try
                    While i < maximo
                        Dim ListFiles As New List(Of String)
                        ' A new dictionary for each pass plays the role that ImportXML gives to
                        ' clearing its dictionary.
                        Dim ListXMLFilesImport As New Dictionary(Of IO.FileInfo, String)
                        CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Por favor espere un momento..", .MssgDet = "Obteniendo Comprobantes"})

                        Dim fields2Get As String = String.Format("{0}, {1}", XMLField.BindingFieldName, XMLFieldName.BindingFieldName)
                        If Not String.IsNullOrEmpty(PDFField.BindingFieldName) AndAlso Not String.IsNullOrEmpty(PDFFieldName.BindingFieldName) Then
                            fields2Get += String.Format(",{0}, {1}", PDFField.BindingFieldName, PDFFieldName.BindingFieldName)
                        End If

                        If Not String.IsNullOrEmpty(CanceladoFieldName.BindingFieldName) Then
                            fields2Get += String.Format(",{0}", CanceladoFieldName.BindingFieldName)
                        End If

                        Dim TableData = InterfazBAL.GetXMLCFDIByRange(ServerInfo.TableName, 0, 500, fields2Get, whereclause, FechaField.BindingFieldName, ExternalConnectionString)

                        If TableData IsNot Nothing AndAlso TableData.Rows.Count > 0 Then


                            For Each row As DataRow In TableData.Rows

                                Try
                                    Dim FullFileName As String
                                    Dim FullFileNamePDF As String
                                    If Not IO.Directory.Exists("Temp") Then IO.Directory.CreateDirectory("Temp")
                                    CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = String.Format("Obteniendo {0} de {1}", i + 1, maximo)})

                                    Dim FileName As String = IIf(XMLFieldName IsNot Nothing, row(XMLFieldName.BindingFieldName), String.Format("{0}{1}.xml", Date.Now.ToString("yyyyMMddhhmmss"), i))
                                    FullFileName = IO.Path.GetFullPath(GetFile(row(XMLField.BindingFieldName), FileName))

                                    If TableData.Columns.Contains(PDFField.BindingFieldName) AndAlso Not IsDBNull(PDFField.BindingFieldName) AndAlso Not String.IsNullOrEmpty(PDFField.BindingFieldName) Then

                                        FullFileNamePDF = GetFilePDF(row(PDFField.BindingFieldName), FileName)

                                        If Not String.IsNullOrEmpty(FullFileNamePDF) Then
                                            FullFileNamePDF = IO.Path.GetFullPath(FullFileNamePDF)
                                        Else
                                            FullFileNamePDF = String.Empty
                                        End If
                                    End If

                                    If IO.File.Exists(FullFileName) Then
                                        If Not ListFiles.Exists(Function(Values) Values = FullFileName) Then
                                            ListFiles.Add(FullFileName)
                                            ListXMLFilesImport.Add(New IO.FileInfo(FullFileName), If(TableData.Columns.Contains(CanceladoFieldName.BindingFieldName), row.Item(CanceladoFieldName.BindingFieldName).ToString, String.Empty))

                                        End If
                                    Else
                                        System.Console.WriteLine(FullFileName)
                                    End If
                                Catch ex As Exception
                                    Console.WriteLine(ex.Message)
                                Finally
                                    i += 1
                                End Try

                            Next

                        Else
                            Exit While
                        End If

                        BalImportFromXML.ListXMLImport = New List(Of String)
                        BalImportFromXML.ListXMLError = New List(Of String)
                        ' Runs the multi-company variant of the bulk import while the global
                        ' settings point at the current project.
                        BalImportFromXML.ImportarXMLBULKAndStatusMultiEmpresa(CallBack, ListXMLFilesImport, True, Not IsAutomatic)

                        If BalImportFromXML.ListXMLImport IsNot Nothing AndAlso BalImportFromXML.ListXMLImport.Count > 0 Then
                            InterfazBAL.UpdateStatuImport(ServerInfo.TableName, BalImportFromXML.ListXMLImport, ProcesadoFieldName.BindingFieldName, IIf(XMLFieldName IsNot Nothing, XMLFieldName.BindingFieldName, ""), "1", ExternalConnectionString)
                            BalImportFromXML.XMLImportados = String.Empty
                        End If

                        If BalImportFromXML.ListXMLError IsNot Nothing AndAlso BalImportFromXML.ListXMLError.Count > 0 Then
                            InterfazBAL.UpdateStatuImport(ServerInfo.TableName, BalImportFromXML.ListXMLError, ProcesadoFieldName.BindingFieldName, IIf(XMLFieldName IsNot Nothing, XMLFieldName.BindingFieldName, ""), "-1", ExternalConnectionString)
                            BalImportFromXML.XLMErrorImport = String.Empty
                        End If

                    End While
                Catch ex As Exception
                    Throw New Exception(String.Format("Error Durante la Importación: {0}", ex.Message))
                Finally
                    Dim Bal As New Core.BusinessLayer.Multiempresa.CLS_BitacoraMultiempresa_BAL
                    BalImportFromXML.BitacoraInfo.FechaTerminacion = Date.Now
                    Bal.Save(BalImportFromXML.BitacoraInfo)
                End Try

            Else
                ' HIDELOADING is used rather than FINISHED, since FINISHED would show the
                ' completion message or close the form before the remaining companies run. The
                ' next MESSAGESPLASH shows the splash again.
                CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "HIDELOADING"})
            End If

        Catch ex As Exception
            ' The error is reported but not rethrown, so Process continues with the next company.
            ' The message prefix reads ImportXML here as well.
            CallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("ImportXML: {0}", ex.Message)})
        End Try

    End Sub
    ''' <summary>
    ''' Writes the XML text under Temp relative to the current directory. It returns that relative
    ''' path, or an empty string when the write fails.
    ''' </summary>
    Private Function GetFile(XML As String, FileName As String) As String
        Try
            Dim FullFileName As String = String.Format("Temp/{0}", FileName, Date.Now.ToString("yyyyMMddHHmmss"))
            ' A name that resolves outside Temp, for example one containing ..\, throws here. The
            ' Catch rewraps it as "GetFile: Nombre de archivo no válido: ...", and the caller's
            ' per-row Catch skips that row.
            If Not IsInsideFolder(FullFileName, "Temp") Then
                Throw New Exception(String.Format("Nombre de archivo no válido: {0}", FileName))
            End If
            ' The Boolean result of WriteTextFile decides between returning the path and returning
            ' an empty string.
            If PROCNASA.BusinessLayer.CLS_FileAccess.WriteTextFile(FullFileName, XML) Then

                Return FullFileName
            Else
                Return String.Empty
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("GetFile: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Writes the PDF bytes under Temp and returns the relative path. It returns an empty string
    ''' for DBNull, Nothing, an empty array, a name outside Temp, a failed write or any exception.
    ''' Unlike GetFile, it never throws.
    ''' </summary>
    Private Function GetFilePDF(PDF As Object, FileName As String) As String
        Dim FullFileName As String
        Try

            ' The order of the checks matters: DBNull and Nothing are ruled out before Length is
            ' read late-bound on the Object.
            If Not IsDBNull(PDF) AndAlso PDF IsNot Nothing AndAlso PDF.Length > 0 Then
                ' The PDF name is derived from the XML name by lowercasing it and swapping the
                ' extension. Example: "ABC.XML" becomes "Temp/abc.pdf".
                FullFileName = String.Format("Temp/{0}", FileName.ToLower.Replace(".xml", ".pdf"), Date.Now.ToString("yyyyMMddHHmmss"))
                ' Here a name outside Temp only skips the PDF instead of throwing, so the row's
                ' XML is still queued.
                If Not IsInsideFolder(FullFileName, "Temp") Then
                    Return String.Empty
                End If
                If PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(FullFileName, CType(PDF, Byte())) Then
                    Return FullFileName
                Else
                    Return String.Empty

                End If
            End If
            Return String.Empty

        Catch ex As Exception
            ' In automatic mode the error is dropped silently and the row simply has no PDF.
            If Not IsAutomatic Then
                MessageBox.Show(String.Format("GetFilePDF: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Both paths are made absolute against the current directory before comparing. A separator is
    ''' appended to the base, so a sibling such as "Temp2" cannot pass as "Temp". Example: with
    ''' current directory C:\App the base is "C:\App\Temp\", and "Temp/../x.xml" resolves to
    ''' "C:\App\x.xml", which is rejected. The comparison ignores case, as Windows paths do.
    ''' </summary>
    Private Function IsInsideFolder(path As String, folder As String) As Boolean
        Dim basePath As String = IO.Path.GetFullPath(folder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        ' A path that names the folder itself, such as Temp, fails here because it lacks the
        ' trailing separator.
        Return IO.Path.GetFullPath(path).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Replaces ResultImport with a new table of 31 columns, all created with the default String
    ''' type, and returns it. Column order matters: NEWROW copies ItemArray by position, so the row
    ''' that arrives with that step must follow this order.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        ResultImport = New DataTable
        Dim Fields() As String = {"FechaFacturacion", "FechaTimbrado", "IsValid", "Origen", "uuid", "Serie", "RFCEmisor", "RFCReceptor", "RazonSocialEmisor",
            "RazonSocialReceptor", "Subtotal", "FullFileName", "Iva", "Total", "XML", "Folio", "TipoComprobante", "ResultMessage", "FileName",
            "IdBitacora", "Anio", "Mes", "Moneda", "TipoCambio", "Sucursal", "Version", "FormaDePago", "MetodoDePago", "IdgMaestra", "Cancelado", "RFCEmpresa"}
        For Each Field In Fields
            Dim NewColumn As New DataColumn(Field)
            ResultImport.Columns.Add(NewColumn)
        Next
        Return ResultImport

    End Function


    ''' <summary>
    ''' Handles the UI side of every step fired through CallBack. bEnableEvents is cleared on START
    ''' and set again on FINISHED or ERROR, and ReporteBitacoraBarButtonItem checks it. FOCUSROW,
    ''' SHOWLOADING and UPDATESTATUS are accepted but do nothing, and unknown steps are ignored.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try
            'Se revisa en que paso del thread nos encontramos
            Select Case e.Response.StepCustom

                    'Si es el paso Inicio se prepara la tabla de resultados
                Case "START"
                    bEnableEvents = False
                    ' The grid is rebound to the new table because CreateSourceTable replaces the
                    ' object instead of clearing it.
                    CreateSourceTable()
                    ValidatedFilesGridControl.DataSource = ResultImport

                    'Se llena la fila con el resultado
                Case "NEWROW"
                    Dim CurrentRow As DataRow = CType(e.Response.Obj, DataRow)
                    'Se agrega La fila con la información obtenida con el objeto de respuesta
                    If IsAutomatic AndAlso ResultImport.Rows.Count > 0 Then
                        ResultImport.Rows(0).ItemArray = CurrentRow.ItemArray
                    Else
                        ResultImport.Rows.Add(CurrentRow.ItemArray)
                    End If
                    ResultImport.AcceptChanges()

                    'Actualiza la fila con la información de retorno
                Case "UPDATEROW"
                    'Se Extrae la informacion de respuesta y se actualiza el estatus y resultado de la fila, tambien se cambia el foco de la fila actual
                    ResultImport.Rows(ResultImport.Rows.Count - 1).Item("IsValid") = e.Response.StrValue
                    ' Both updates target the last row, which is the one NEWROW added or the
                    ' single overwritten row. If the table is empty, index -1 throws and the Catch
                    ' below reports it.
                    ResultImport.Rows(ResultImport.Rows.Count - 1).Item("ResultMessage") = e.Response.MssgGral
                    ResultImport.AcceptChanges()

                    'CambiaFocoFila
                    ValidateFilesGridView.FocusedRowHandle = ResultImport.Rows.Count - 1

                Case "FOCUSROW"

                    'Cambia el estado del splash con la respuesta obtenida
                Case "MESSAGESPLASH"
                    'Si aun no esta visible lo mostramos
                    If Not LoadingSplash.Visible Then LoadingSplash.Show()

                    'Si hubo cambio en los mensajes del sistema los actualizamos
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then LoadingSplash.SetCaption(e.Response.MssgGral)
                    ' Each message replaces only its own line, and only when it is not empty. So
                    ' per-row progress that sets just MssgGral keeps the detail text shown
                    ' earlier.
                    If Not String.IsNullOrEmpty(e.Response.MssgDet) Then LoadingSplash.SetDescription(e.Response.MssgDet)

                    'Oculta el splah para que el usuario pueda interectuar con la pantalla
                Case "HIDELOADING"
                    LoadingSplash.Hide()

                Case "SHOWLOADING"


                    'Se actualiza el titulo del formulario en caso de ser necesario
                Case "CAPTIONFORM"
                    Text = e.Response.MssgGral

                    'Se presenta el error en caso de que salga algun mensaje
                Case "ERROR"
                    bEnableEvents = True
                    'Si hubo error, ocultamos el splash para que el usuario pueda interectuar con la pantalla
                    If LoadingSplash.Visible Then LoadingSplash.Hide()

                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' In automatic mode the form closes only after the error box has been
                    ' dismissed.
                    If IsAutomatic Then Me.Close()

                Case "UPDATESTATUS"

                    'En caso de finalizar el Proceso Ocultamos el Splash de carga
                Case "FINISHED"
                    bEnableEvents = True
                    ' The splash is hidden whatever its state, since Hide is called without
                    ' checking visibility.
                    LoadingSplash.Hide()

                    If Not IsAutomatic Then
                        MessageBox.Show("Proceso finalizado correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Me.Close()
                    End If
            End Select

        Catch ex As Exception
            ' Failures inside this handler also hide the splash, so the form does not stay covered
            ' after an exception.
            LoadingSplash.Hide()
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ReporteBitacoraBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReporteBitacoraBarButtonItem.ItemClick

        Try
            ' Acts only while bEnableEvents is set; it is cleared from START until FINISHED or
            ' ERROR, so the report cannot run during an import.
            If bEnableEvents = True Then
                ' The generic bitácora subset is fetched or created, and its Id is passed to
                ' PerformSubSet together with an empty Hashtable.
                Dim bitacoraSubset As CLS_SubsetInfo = New Core.BusinessLayer.Multiempresa.CLS_BitacoraMultiempresa_BAL().GetOrCreateSubsetGenericBitacoraMultiempresa()
                Dim subsetBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
                Dim Subset As New WinForms.eBOOK.CLS_Subset
                Subset.PerformSubSet(bitacoraSubset.Id, New Hashtable, True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every exit, so the cursor is always reset whether the report opened or
            ' failed.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExcelBarButtonItem.ItemClick
        Try
            WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(ValidatedFilesGridControl)
        Catch ex As Exception
            ' Any export failure is reported as there being no imported records, whatever the
            ' actual cause.
            MessageBox.Show("No se encontrarón registros importados", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' One entry per row of the ImportacionZalrevik table: the company RFC and the project whose
    ''' connections are used to import it.
    ''' </summary>
    Public Class EmpresaProjectConfig
        Public Property RFC As String
        Public Property ProjectId As Integer
    End Class

    ''' <summary>
    ''' Shared, so it needs no form instance. It reads MultiEmpresaConfigTablaExterna.xml from the
    ''' current directory into a DataSet and turns each row of its ImportacionZalrevik table into an
    ''' EmpresaProjectConfig.
    ''' </summary>
    Public Shared Function CargarConfiguracionMultiempresa() As List(Of EmpresaProjectConfig)

        Dim ds As DataSet = Nothing
        Try
            Dim file As String = IO.Path.Combine(Environment.CurrentDirectory, "MultiEmpresaConfigTablaExterna.xml")
            'Creamos el dataset que contendra la informacion del archivo xml
            ds = New DataSet("MultiEmpresaConfigTablaExterna")
            ds.ReadXml(file)

            Dim listProjectConfig As New List(Of EmpresaProjectConfig)
            'Si existe la tabla ImportacionZalrevik y tiene registros
            If ds.Tables.Contains("ImportacionZalrevik") AndAlso ds.Tables("ImportacionZalrevik").Rows.Count > 0 Then

                For Each row As DataRow In ds.Tables("ImportacionZalrevik").Rows
                    ' RFC and ProjectId are converted implicitly from the row values; a missing
                    ' column or a non-numeric ProjectId throws and lands in the Catch.
                    listProjectConfig.Add(New EmpresaProjectConfig With {
                                          .RFC = row("RFC"),
                                          .ProjectId = row("ProjectId")
                                          })
                Next
            End If
            Return listProjectConfig
        Catch ex As Exception
            ' The new exception carries only the method name, and Process reports it as "Process:
            ' CargarConfiguracionMultiempresa".
            Throw New Exception(String.Format("CargarConfiguracionMultiempresa"))
        Finally
            'Liberamos la memoria de las tablas
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function
End Class
