' Loads the company and multi-company project settings, then batch-imports XML receipts, switching
' the global CONFIG from project to project. LoadCompanyConfig_ and LoadProjectsConfig fill
' CompanyInfo and EmpresasProjectsConfig. GetDirectoryAllFiles reads those, lists each folder
' through OrganizeFiles, and for each project calls SwitchToProject before ImportListFiles. The
' code reads ListFiles and DictionaryFiles right after the OrganizeFiles calls, and reports
' progress through CallBack step events (LOAD, START, CAPTIONFORM, MESSAGESPLASH, FINISHED). Its
' Finally block switches back to OriginalProjectId, so later code and saveLog file names see the
' project the form started with.
Imports System.ServiceModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils
Imports LORVAVEX.MINETRA.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Multiempresa
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.CoreFoundation.BusinessLayer
Imports LORVAVEX.PROCNASA.CoreFoundation.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.EXCEPTIONS
Imports LORVAVEX.PROCNASA.ShellObject

Partial Public Class ComprobanteImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


#Region " Objetos "


#End Region

#Region " Metodos "
    ''' <summary>
    ''' Reads the company record. When it is missing, an interactive user may open the company-info
    ''' book editor, and the form is then closed in every case; in automatic mode no question is
    ''' asked. When the record exists it only fills the company label.
    ''' </summary>
    Private Sub LoadCompanyConfig_()
        Try
            Dim oCompaniaBal As New CLS_CompaniaBAL
            CompanyInfo = oCompaniaBal.GetCompaniaInfo
            If CompanyInfo Is Nothing Then
                If Not IsAutomatic AndAlso MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbCrLf), _
                                    "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Dim book As New CLS_BookInfo
                    book = (New CLS_Book).GetBook("eFact_CompanyInfo")
                    Using form As New CompanyInfoForm
                        form.BookId = book.Id
                        form.ShowDialog()
                    End Using
                End If
                ' Runs whether the user answered Yes, answered No or no dialog was shown
                ' (automatic mode), so a form without company data does not stay open.
                Me.Close()
                Me.Dispose()
            Else
                ' A label text that is already set is kept; only an empty label gets "RFC -
                ' RazonSocial".
                If String.IsNullOrEmpty(EmpresaLabelControl.Text) Then
                    EmpresaLabelControl.Text = String.Format("{0} - {1}", CompanyInfo.Rfc, CompanyInfo.RazonSocial)
                End If
            End If
        Catch ex As Exception
            ' In automatic mode errors go to the import log so that no dialog blocks the
            ' run.
            If Not IsAutomatic Then MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information) Else saveLog(ex.Message, "ERROR")
        End Try
    End Sub


    ''' <summary>
    ''' Points CONFIG at another project. The project is looked up in the local system first and in
    ''' the license service only when that returns Nothing. Three connection strings are built from
    ''' its server, user, password and database fields. Returns True only when a project with Id
    ''' &gt; 0 was found and all assignments finished; a missing project, ProjectId &lt;= 0 or any
    ''' exception gives False.
    ''' </summary>
    Public Function ChangeConfig99Connection(ProjectId As Integer) As Boolean
        Try
            If ProjectId > 0 Then
                Dim oLicServ = New CLS_LicenseServiceProxy
                ' The license service is activated before the local lookup, so this call runs even
                ' when the project is found locally.
                oLicServ.LicenseServiceActive()


                Dim oProjectInfo As CLS_ProjectInfo
                oProjectInfo = (New CLS_Project).GetProjectFromSys(ProjectId)
                If oProjectInfo Is Nothing Then
                    oProjectInfo = oLicServ.GetProject(ProjectId)
                End If

                Dim module1Caption As String = String.Empty

                If Not oProjectInfo Is Nothing AndAlso oProjectInfo.Id > 0 Then
                    With CONFIG
                        .ProjectName = oProjectInfo.ConfigurationName
                        .LicenseSerial = oProjectInfo.LicenseSerial
                        .LicenseObjectId = oProjectInfo.LicenseObjectId
                        .ProjectCode = oProjectInfo.Id
                        .SystemConnectionString = SqlHelper.BuildSQLConnectionString(oProjectInfo.EbookServer, oProjectInfo.EbookUser, oProjectInfo.EbookPassword, oProjectInfo.EbookDatabase)
                        .EstuderConnectionString = SqlHelper.BuildSQLConnectionString(oProjectInfo.EstuderServer, oProjectInfo.EstuderUser, oProjectInfo.EstuderPassword, oProjectInfo.EstuderDatabase)
                        .PassConnectionString = SqlHelper.BuildSQLConnectionString(oProjectInfo.PasswordServer, oProjectInfo.PasswordUser, oProjectInfo.PasswordPassword, oProjectInfo.PasswordDatabase)
                        ' The legacy aliases are not matched by name: CONN_STRING_SIST takes the
                        ' Estuder connection and CONN_STRING_BOOK takes the eBook (System)
                        ' connection.
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString
                        SelectedConnectionString = [GLOBAL].CONFIG.SystemConnectionString

                        Return True
                    End With
                End If
            End If
        Catch
            ' Every exception is turned into False, so callers only see a failed switch and must
            ' log or throw it themselves.
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' True when CONFIG holds the project afterwards: the switch succeeded, or it returned False
    ''' but that project was already the active one. Otherwise CONFIG may still hold the previous
    ''' project's settings, and nothing may be imported into them.
    ''' </summary>
    Private Function SwitchToProject(ProjectId As Integer) As Boolean
        ' Example: with project 5 active, a failed ChangeConfig99Connection(5) still yields True
        ' because CONFIG.ProjectCode is already 5. A failed switch to 7 from 5 yields False, and
        ' the callers then skip or throw.
        Return ChangeConfig99Connection(ProjectId) OrElse CONFIG.ProjectCode = ProjectId
    End Function
    Public Sub LoadProjectsConfig()
        Try
            '::Carga las configuraciones
            EmpresasProjectsConfig = WebServiceCredentialsForm.CargarConfiguracionMultiempresa().Select(Function(x) New CLS_gConfigMultiempresa_Info With {.RFC = x.RFC, .IdProject = x.ProjectId}).ToList()
            If Not EmpresasProjectsConfig Is Nothing AndAlso EmpresasProjectsConfig.Count > 0 Then
                EmpresasProjectsConfig.Add(New CLS_gConfigMultiempresa_Info With {.Id = 0, .IdProject = 0, .RFC = "Todos"})
                Me.IsNormal = False
                Me.SucursalLookUpEdit.Properties.DataSource = EmpresasProjectsConfig.OrderBy(Function(x) x.IdProject).ToList()
            Else
                Me.EmpresasLayoutControlItem.Visibility = LayoutVisibility.Never
                EmpresasProjectsConfig = New List(Of CLS_gConfigMultiempresa_Info)
                ' CompanyInfo must already be loaded by LoadCompanyConfig_, because its Rfc and
                ' RazonSocial are read here. IsNormal is not changed in this branch.
                EmpresasProjectsConfig.Add(New CLS_gConfigMultiempresa_Info With {.RFC = CompanyInfo.Rfc, .IdProject = OriginalProjectId, .RazonSocial = CompanyInfo.RazonSocial})
                Me.SucursalLookUpEdit.Properties.DataSource = EmpresasProjectsConfig.OrderBy(Function(x) x.IdProject).ToList()
            End If
            ' The lookup shows the RFC and returns IdProject as its value, so a selection maps
            ' straight to the ProjectId of GetDirectoryAllFiles.
            Me.SucursalLookUpEdit.Properties.DisplayMember = "RFC"
            Me.SucursalLookUpEdit.Properties.ValueMember = "IdProject"

        Catch ex As Exception
            ' Callers receive only the message, prefixed with the method name, for example
            ' "LoadProjectsConfig: <original message>".
            Throw New Exception(String.Format("LoadProjectsConfig: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Appends one line, formatted "timestamp [type]:message", to a daily file under a Temp folder
    ''' relative to the working directory. The file is named ImportacionXML-&lt;user
    ''' initials&gt;-&lt;current project code&gt;-&lt;yyyyMMdd&gt;.txt. Because the project code is
    ''' read at call time, entries written after a switch go to that project's file. Any exception
    ''' is swallowed, so logging cannot interrupt an import.
    ''' </summary>
    Public Sub saveLog(ByVal Message As String, ByVal type As String)
        Try
            Dim ruta As String = String.Format("Temp/ImportacionXML-{1}-{2}-{0}.txt", Date.Now.ToString("yyyyMMdd"), [GLOBAL].gUsuario.Iniciales, [GLOBAL].CONFIG.ProjectCode)
            If (Not System.IO.Directory.Exists("Temp")) Then
                System.IO.Directory.CreateDirectory("Temp")
            End If
            If (System.IO.File.Exists(ruta) = False) Then
                ' File.Create returns an open stream; disposing it at once releases the file
                ' before AppendText opens it.
                System.IO.File.Create(ruta).Dispose()
            End If

            Dim sw As System.IO.StreamWriter = System.IO.File.AppendText(ruta)
            sw.Write(String.Format("{0} [{1}]:{2}", Date.Now, type, Message))
            sw.WriteLine()
            sw.Flush()
            sw.Close()

        Catch ex As Exception

        End Try
    End Sub

    Public Sub GetDirectoryAllFiles(ByVal Emitidas As String, ByVal Recibidas As String, ByVal Recibos As String, _
                                    ByVal ProcessedPath As String, ByVal ErrorPath As String, _
                                   ProjectId As Integer, strRFC As String, fechaInicio As Date, _
                                        fechaFin As Date, MoveXML As Boolean)
        Try
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})

            ' After LoadProjectsConfig this list always has a row, so the fallback below is
            ' reached only when that method was not called or failed.
            If Not EmpresasProjectsConfig Is Nothing AndAlso EmpresasProjectsConfig.Count > 0 Then
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "START"})
                If ProjectId > 0 Then
                    ' In single-project mode a failed switch aborts the whole run, unlike the
                    ' loops below, which log and skip.
                    If Not SwitchToProject(ProjectId) Then
                        Throw New Exception(String.Format("No se pudo cambiar al proyecto {0}", ProjectId))
                    End If
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "CAPTIONFORM", .MssgGral = String.Format("{0} - {1}", strRFC, [GLOBAL].CONFIG.ProjectName)})

                    Me.OrganizeFiles.GetFiles(Me.CallBack, Emitidas, fechaInicio, fechaFin)
                    System.Threading.Thread.Sleep(2000)
                    ' Only strRFC is grouped. If no file matches it, DictionaryFiles has no such
                    ' key and nothing is imported or logged.
                    Me.OrganizeFiles.GroupFilesByRFC(Me.CallBack, {strRFC}, Me.ListFiles, ErrorPath)

                    If Not Me.DictionaryFiles Is Nothing AndAlso Me.DictionaryFiles.ContainsKey(strRFC) Then
                        ' An unset fechaInicio (Date's default, year 1) is stored as year 2001 (1
                        ' + 2000) in the log record; any other start date is kept.
                        Dim logInfo As New CLS_BitacoraMultiempresa_Info With {.FechaEjecucion = Date.Now, .FechaInicio = IIf(fechaInicio = Nothing, fechaInicio.AddYears(2000), fechaInicio), _
                                    .FechaFin = fechaFin, .RFC = strRFC}
                        ImportListFiles(Me.DictionaryFiles(strRFC), strRFC, ErrorPath, ProcessedPath, False, logInfo)
                    End If
                Else


                    Dim arrRFCs() As String = EmpresasProjectsConfig.Select(Function(x) x.RFC).ToArray()
                    If Not String.IsNullOrEmpty(Emitidas) Then
                        If IO.Directory.Exists(Emitidas) Then
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "START"})

                            Me.OrganizeFiles.GetFiles(Me.CallBack, Emitidas, fechaInicio, fechaFin)
                            System.Threading.Thread.Sleep(2000)
                            ' In normal mode there is no grouping: each project later receives the
                            ' whole ListFiles together with its RFC.
                            If Not Me.IsNormal Then Me.OrganizeFiles.GroupFilesByRFC(Me.CallBack, arrRFCs, Me.ListFiles, ErrorPath)

                            For Each itemEstate As CLS_gConfigMultiempresa_Info In EmpresasProjectsConfig
                                If itemEstate.IdProject > 0 Then
                                    ' A project whose switch fails is logged as ERROR and skipped;
                                    ' the remaining projects still import.
                                    If Not SwitchToProject(itemEstate.IdProject) Then
                                        saveLog(String.Format("Proyecto: {0} - No se pudo cambiar la conexión", itemEstate.IdProject), "ERROR")
                                        Continue For
                                    End If
                                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "CAPTIONFORM", .MssgGral = String.Format("{0} - {1}", itemEstate.RFC, [GLOBAL].CONFIG.ProjectName)})
                                    Dim logInfo As New CLS_BitacoraMultiempresa_Info With {.FechaEjecucion = Date.Now, .FechaInicio = IIf(fechaInicio = Nothing, fechaInicio.AddYears(2000), fechaInicio), _
                                .FechaFin = fechaFin, .RFC = itemEstate.RFC}
                                    If Not Me.IsNormal Then
                                        If Me.DictionaryFiles.ContainsKey(itemEstate.RFC) Then
                                            ImportListFiles(Me.DictionaryFiles(itemEstate.RFC), itemEstate.RFC, ErrorPath, ProcessedPath, False, logInfo)
                                        End If
                                    Else
                                        ImportListFiles(Me.ListFiles, itemEstate.RFC, ErrorPath, ProcessedPath, False, logInfo)
                                    End If
                                End If
                            Next

                        Else
                            ' A missing folder is logged as INFO and shown as a splash message;
                            ' the received and receipts folders are still processed.
                            saveLog(String.Format("Directorio: {0} - No exite el directorio", Emitidas), "INFO")
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Directorio: Emitidos", .MssgDet = "No existe el directorio"})
                        End If
                    End If


                    ' A received folder that is the same path as the issued folder is skipped, so
                    ' the same files are not listed and imported twice.
                    If Not String.IsNullOrEmpty(Recibidas) AndAlso (Not Recibidas = Emitidas) Then
                        If IO.Directory.Exists(Recibidas) Then
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "START"})

                            Me.OrganizeFiles.GetFiles(Me.CallBack, Recibidas, fechaInicio, fechaFin)
                            System.Threading.Thread.Sleep(2000)
                            If Not Me.IsNormal Then Me.OrganizeFiles.GroupFilesByRFC(Me.CallBack, arrRFCs, Me.ListFiles, ErrorPath)

                            For Each itemEstate As CLS_gConfigMultiempresa_Info In EmpresasProjectsConfig
                                If itemEstate.IdProject > 0 Then
                                    If Not SwitchToProject(itemEstate.IdProject) Then
                                        saveLog(String.Format("Proyecto: {0} - No se pudo cambiar la conexión", itemEstate.IdProject), "ERROR")
                                        Continue For
                                    End If
                                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "CAPTIONFORM", .MssgGral = String.Format("{0} - {1}", itemEstate.RFC, [GLOBAL].CONFIG.ProjectName)})
                                    Dim logInfo As New CLS_BitacoraMultiempresa_Info With {.FechaEjecucion = Date.Now, .FechaInicio = IIf(fechaInicio = Nothing, fechaInicio.AddYears(2000), fechaInicio), _
                                .FechaFin = fechaFin, .RFC = itemEstate.RFC}
                                    If Not Me.IsNormal Then
                                        If Me.DictionaryFiles.ContainsKey(itemEstate.RFC) Then
                                            ImportListFiles(Me.DictionaryFiles(itemEstate.RFC), itemEstate.RFC, ErrorPath, ProcessedPath, False, logInfo)
                                        End If
                                    Else
                                        ImportListFiles(Me.ListFiles, itemEstate.RFC, ErrorPath, ProcessedPath, False, logInfo)
                                    End If
                                End If
                            Next

                        Else
                            saveLog(String.Format("Directorio: {0} - No exite el directorio", Recibidas), "INFO")
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Directorio: Recibidos", .MssgDet = "No existe el directorio"})
                        End If
                    End If

                    ' The receipts folder is skipped when it equals either earlier folder.
                    If Not String.IsNullOrEmpty(Recibos) AndAlso Not Recibos = Emitidas AndAlso Not Recibos = Recibidas Then
                        If IO.Directory.Exists(Recibos) Then
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "START"})

                            Me.OrganizeFiles.GetFiles(Me.CallBack, Recibos, fechaInicio, fechaFin)
                            System.Threading.Thread.Sleep(2000)
                            If Not Me.IsNormal Then Me.OrganizeFiles.GroupFilesByRFC(Me.CallBack, arrRFCs, Me.ListFiles, ErrorPath)

                            For Each itemEstate As CLS_gConfigMultiempresa_Info In EmpresasProjectsConfig
                                If itemEstate.IdProject > 0 Then
                                    If Not SwitchToProject(itemEstate.IdProject) Then
                                        saveLog(String.Format("Proyecto: {0} - No se pudo cambiar la conexión", itemEstate.IdProject), "ERROR")
                                        Continue For
                                    End If
                                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "CAPTIONFORM", .MssgGral = String.Format("{0} - {1}", itemEstate.RFC, [GLOBAL].CONFIG.ProjectName)})
                                    Dim logInfo As New CLS_BitacoraMultiempresa_Info With {.FechaEjecucion = Date.Now, .FechaInicio = IIf(fechaInicio = Nothing, fechaInicio.AddYears(2000), fechaInicio), _
                                .FechaFin = fechaFin, .RFC = itemEstate.RFC}
                                    If Not Me.IsNormal Then
                                        If Me.DictionaryFiles.ContainsKey(itemEstate.RFC) Then
                                            ImportListFiles(Me.DictionaryFiles(itemEstate.RFC), itemEstate.RFC, ErrorPath, ProcessedPath, False, logInfo)
                                        End If
                                    Else
                                        ImportListFiles(Me.ListFiles, itemEstate.RFC, ErrorPath, ProcessedPath, False, logInfo)
                                    End If
                                End If
                            Next

                        Else
                            saveLog(String.Format("Directorio: {0} - No exite el directorio", Recibos), "INFO")
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Directorio: Recibos", .MssgDet = "No existe el directorio"})
                        End If
                    End If


                End If

            Else
                GetDirectoryFiles_(Emitidas, MoveXML, "")
            End If

        Catch ex As Exception
            ' Any exception ends the remaining folders and projects. It is rethrown with the
            ' method name prefixed, and the Finally block still runs.
            Throw New Exception(String.Format("GetDirectoryAllFiles: {0}", ex.Message))
        Finally
            ' Switches back to the starting project after success or failure, so CONFIG and later
            ' log file names point at it again. The result of this switch is not checked.
            If CONFIG.ProjectCode <> OriginalProjectId Then ChangeConfig99Connection(OriginalProjectId)
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "CAPTIONFORM", .MssgGral = ""})
            ' FINISHED is sent in every outcome, after the caption is cleared.
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
        End Try
    End Sub


#End Region

End Class
