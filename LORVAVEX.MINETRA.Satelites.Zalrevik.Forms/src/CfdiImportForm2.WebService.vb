Imports System.ComponentModel
Imports System.Configuration
Imports System.IO
Imports System.ServiceModel
Imports System.Text
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer

Partial Public Class CfdiImportForm2
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Public Function getComprobantesXMLTest() As ServiceReference1_LANTERO.ZW08_ST_LIST_XML()
        Try
            ' Each file in the relative "xmlTest" folder becomes one element whose XML field holds
            ' the file's text as UTF-8 bytes, so an empty folder yields a zero-length array and a
            ' missing folder raises an error that is rethrown below.
            Dim filePaths As String() = Directory.GetFiles("xmlTest")
            ' The upper bound is Count - 1, so the array has exactly one slot per file path,
            ' filled in order by the running index.
            Dim Lista(filePaths.Count() - 1) As ServiceReference1_LANTERO.ZW08_ST_LIST_XML

            Dim index As Integer = 0
            For Each path In filePaths
                Dim ZW08 As New ServiceReference1_LANTERO.ZW08_ST_LIST_XML
                ZW08.XML = Encoding.UTF8.GetBytes(File.ReadAllText(path))
                Lista(index) = ZW08
                index += 1
            Next
            ' The interpolated text becomes "0.00:00:10", which parses as zero days and ten
            ' seconds.
            Dim timeMs As TimeSpan = TimeSpan.Parse($"0.00:00:{"10"}")
            Dim timeout As Date = DateTime.Now.Add(timeMs)
            Dim dtCurrent As DateTime = DateTime.Now
            ' Spins on the clock, holding the calling thread for about ten seconds before the list
            ' is returned.
            While dtCurrent < timeout
                dtCurrent = DateTime.Now
            End While
            Return Lista
        Catch ex As Exception
            ' Failures are rethrown with the method name prefixed to the original message.
            Throw New Exception($"getComprobantesXMLTest: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Appends one timestamped line to a per-day, per-user log file, and any failure is swallowed
    ''' by the empty Catch so that logging never interrupts the caller.
    ''' </summary>
    Public Sub saveLog(Message As String, type As String)
        Try
            ' The path is PathLog, then a project-code folder, then FileLog followed by the date
            ' as yyyyMMdd, the user's initials and the project code, so each user gets a new file
            ' each day.
            Dim NameFile As String = $"{PathLog}/{[GLOBAL].CONFIG.ProjectCode}/{FileLog}{DateTime.Now.ToString("yyyyMMdd")}-{[GLOBAL].gUsuario.Iniciales}{[GLOBAL].CONFIG.ProjectCode}.txt"
            ' Both folder levels are created before the file, because the file path sits inside
            ' the project-code subfolder.
            If (Not Directory.Exists(PathLog)) Then
                Directory.CreateDirectory(PathLog)
            End If
            If Not Directory.Exists($"{PathLog}/{[GLOBAL].CONFIG.ProjectCode}") Then
                Directory.CreateDirectory($"{PathLog}/{[GLOBAL].CONFIG.ProjectCode}")
            End If

            If (Not File.Exists(NameFile)) Then
                ' Dispose releases the handle from File.Create before AppendText opens the same
                ' file again.
                File.Create(NameFile).Dispose()
            End If
            Dim sw As StreamWriter = File.AppendText(NameFile)
            sw.Write($"{DateTime.Now} [{type}]:{Message}")
            sw.WriteLine()
            sw.Flush()
            sw.Close()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and queries the web service once per day from the start date to
    ''' the end date, collecting results in XMLALEN for RunWorkerCompleted to import.
    ''' </summary>
    Private Sub WSBackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles WSBackgroundWorker.DoWork
        Try
            ' Both lists are replaced on each run, so results from an earlier run are never
            ' imported again.
            Me.XMLALEN = New List(Of ListaXML)

            Me.ErrorQuery = New List(Of Date)
            Dim Fini As Date
            Dim Ffin As Date
            ' Invoke is synchronous, so the button states and both dates are set on the UI thread
            ' before the loop reads Fini and Ffin.
            Me.Invoke(New MethodInvoker(Sub()
                                            Me.CancelBarButtonItem.Enabled = True
                                            Me.ImportDayBarButtonItem.Enabled = False
                                            Fini = Convert.ToDateTime(Me.FiniTextEdit.EditValue)
                                            Ffin = Convert.ToDateTime(Me.FfinTextEdit.EditValue)
                                        End Sub))
            Me.SplashScreenManager2.ShowWaitForm()
            Me.SplashScreenManager2.SetWaitFormCaption($"Obteniendo información")
            Me.gConfiguracionWSBAL = New CLS_gConfiguracionWS_BAL
            Dim gConfiguracionWS As CLS_gConfiguracionWS_Info = Me.gConfiguracionWSBAL.GetEntityObject
            ' Missing configuration ends the run through the outer Catch, which shows a message
            ' only outside automatic mode.
            If (gConfiguracionWS Is Nothing) Then Throw New Exception($"No se ha encontrado la configuración del Web service")
            Dim tryQuery As Integer = 0
            ' Stops when the day passes the end date or when a cancel is requested, either through
            ' CancelImport or through CancelAsync.
            While Fini <= Ffin AndAlso Not CancelImport AndAlso Not WSBackgroundWorker.CancellationPending
                ' A new client is built for every day and aborted at the bottom of the loop.
                Dim SI_ListaXML_OB As ServiceReference1_LANTERO.SI_ListaXML_OBClient = ConnectionWS()
                ' ConnectionWS returns Nothing after showing its own error, which stops the
                ' remaining days.
                If SI_ListaXML_OB Is Nothing Then Exit While
                If Me.TipoDocumentoLookUpEdit.EditValue = "ALL" Then
                    Try
                        For Each item As System.Data.DataRow In dsTiposDocumentos.HeaderTable.Rows
                            If CancelImport OrElse WSBackgroundWorker.CancellationPending Then Exit For
                            Try
                                ' The "ALL" row only stands for every type, so it is skipped
                                ' rather than queried.
                                If (Not item("TypeDocument").Equals("ALL")) Then
                                    Dim rsdsselopt As New List(Of ServiceReference1_LANTERO.RSDSSELOPT)
                                    ' LOW and HIGH are the same day, so each call asks for one day
                                    ' only; "yyy" pads the year to at least three digits, so a
                                    ' four-digit year still prints in full.
                                    rsdsselopt.Add(New ServiceReference1_LANTERO.RSDSSELOPT With {
                                        .SIGN = gConfiguracionWS.wsSing,
                                        .OPTION = gConfiguracionWS.wsOption,
                                        .LOW = Fini.ToString("yyyMMdd"),
                                        .HIGH = Fini.ToString("yyyMMdd")
                                    })
                                    ' MessagePercentage is the text that ProgressChanged last
                                    ' stored on the UI thread.
                                    Me.SplashScreenManager2.SetWaitFormCaption($"Obteniendo información ({Me.MessagePercentage})")
                                    Dim Msg As String = $"Verificando {item("Description")}[{item("TypeDocument")}] - [{Fini.ToShortDateString}]"
                                    Me.SplashScreenManager2.SetWaitFormDescription(Msg)
                                    Me.saveLog($"Mensaje: {Msg}", "INFO")
                                    Dim ZW08_STs As ServiceReference1_LANTERO.ZW08_ST_LIST_XML() = SI_ListaXML_OB.SI_ListaXML_OB("", rsdsselopt.ToArray, Me.RFCTextEdit.Text, item("TypeDocument"))
                                    ' Nothing results are skipped in this branch, so only days and
                                    ' types that returned data are imported.
                                    If ZW08_STs IsNot Nothing Then
                                        Dim ZW08_STs_XML As New ListaXML With {.Fecha = Fini, .Tipo = item("Description"), .Lista = ZW08_STs}
                                        XMLALEN.Add(ZW08_STs_XML)
                                    End If

                                End If
                            Catch ex As Exception
                                ' A failure for one type is logged and the loop goes on to the
                                ' next type on the same day.
                                Me.saveLog($"WSBackgroundWorker_DoWork: {ex.Message}", "ERROR")
                            Finally

                                ' Counted in Finally, so failed queries and the skipped "ALL" row
                                ' still advance the progress.
                                tryQuery += 1
                                ' Total is days times rows; for example, 3 days and 4 rows give
                                ' 12, and after 6 rows the percentage is 50.
                                Dim total As Integer = (DateDiff(DateInterval.Day, Me.FiniTextEdit.DateTime, Me.FfinTextEdit.DateTime) + 1) * dsTiposDocumentos.HeaderTable.Rows.Count
                                Dim percentage As Double = (100 * tryQuery) / total
                                ' The Double is converted to Integer when passed to
                                ' ReportProgress.
                                Me.WSBackgroundWorker.ReportProgress(percentage)

                            End Try
                        Next
                    Catch ex As Exception
                        Me.saveLog($"WSBackgroundWorker_DoWork: {ex.Message}", "ERROR")
                    Finally
                        ' The day advances even if enumerating the rows fails, so the loop cannot
                        ' repeat the same day forever.
                        Fini = Fini.AddDays(1)
                    End Try

                Else
                    Try

                        ' CancelAsync sets CancellationPending, so the While condition ends the
                        ' loop after this day's query finishes.
                        If CancelImport Then
                            WSBackgroundWorker.CancelAsync()
                        End If

                        Dim rsdsselopt As New List(Of ServiceReference1_LANTERO.RSDSSELOPT)
                        rsdsselopt.Add(New ServiceReference1_LANTERO.RSDSSELOPT With {
                                        .SIGN = gConfiguracionWS.wsSing,
                                        .OPTION = gConfiguracionWS.wsOption,
                                        .LOW = Fini.ToString("yyyMMdd"),
                                        .HIGH = Fini.ToString("yyyMMdd")
                                    })
                        Me.SplashScreenManager2.SetWaitFormCaption($"Obteniendo información ({Me.MessagePercentage})")
                        Dim Msg As String = $"Verificando {Me.TipoDocumentoLookUpEdit.Text}[{Me.TipoDocumentoLookUpEdit.EditValue}] - [{Fini.ToShortDateString}]"
                        Me.SplashScreenManager2.SetWaitFormDescription(Msg)
                        Me.saveLog($"Mensaje: {Msg}", "INFO")
                        Dim ZW08_STs As ServiceReference1_LANTERO.ZW08_ST_LIST_XML() = SI_ListaXML_OB.SI_ListaXML_OB("", rsdsselopt.ToArray, Me.RFCTextEdit.Text, Me.TipoDocumentoLookUpEdit.EditValue)
                        ' Unlike the branch for all types, the entry is added even when the
                        ' service returns Nothing, so ImportResults can receive a Nothing list.
                        Dim ZW08_STs_XML As New ListaXML With {.Fecha = Fini, .Tipo = Me.TipoDocumentoLookUpEdit.Text, .Lista = ZW08_STs}
                        XMLALEN.Add(ZW08_STs_XML)

                    Catch ex As Exception
                        Me.saveLog($"WSBackgroundWorker_DoWork: TipoDocumento: {ex.Message}", "ERROR")
                    Finally
                        Fini = Fini.AddDays(1)
                        tryQuery += 1
                        ' Total here is only the day count; for example, 5 days give a total of 5,
                        ' and after 2 queries the percentage is 40.
                        Dim total As Integer = DateDiff(DateInterval.Day, Me.FiniTextEdit.DateTime, Me.FfinTextEdit.DateTime) + 1
                        Dim percentage As Integer = Convert.ToInt32((100 * tryQuery) / total)
                        Me.WSBackgroundWorker.ReportProgress(percentage)
                    End Try

                End If
                ' The client is aborted rather than closed after every day, whatever the day's
                ' outcome.
                If SI_ListaXML_OB IsNot Nothing Then SI_ListaXML_OB.Abort()
            End While

        Catch ex As System.Threading.ThreadAbortException
            Exit Sub
        Catch ex As Exception
            ' In automatic mode the error is not shown, so the form can still close without user
            ' input.
            If Not Me.ImportXML Then
                MessageBox.Show($"WSBackgroundWorker_DoWork: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        Finally
            ' This cleanup runs on every exit path, and resetting CancelImport lets the next run
            ' start uncancelled.
            Me.MessagePercentage = "0%"

            If Me.SplashScreenManager2.IsSplashFormVisible Then
                Me.SplashScreenManager2.CloseWaitForm()
            End If
            Me.SetProgramMessage("")
            Me.CancelImport = False
        End Try
    End Sub

    Private Sub WSBackgroundWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles WSBackgroundWorker.ProgressChanged
        ' Runs on the UI thread; DoWork reads this text for its splash caption.
        Me.MessagePercentage = $"{e.ProgressPercentage.ToString}%"
    End Sub

    ''' <summary>
    ''' Imports each collected day and type in order, logging a failure for one list without
    ''' stopping the others, and then either closes the form in automatic mode or unlocks the
    ''' controls for another run.
    ''' </summary>
    Private Sub WSBackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WSBackgroundWorker.RunWorkerCompleted
        Try
            Me.SplashScreenManager2.ShowWaitForm()
            If Me.XMLALEN IsNot Nothing AndAlso Me.XMLALEN.Count > 0 Then
                For Each xmlList As ListaXML In Me.XMLALEN
                    Try
                        ImportResults(xmlList)
                    Catch ex As Exception
                        Me.saveLog($"WSBackgroundWorker_RunWorkerCompleted Import: {ex.Message}", "ERROR")
                    End Try
                Next
            End If
            Me.SplashScreenManager2.CloseWaitForm()
            If Me.ImportXML Then
                Me.Close()
            Else
                MessageBox.Show("Proceso completo", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.MessagePercentage = "0%"
                Me.CancelBarButtonItem.Enabled = False
                Me.ImportDayBarButtonItem.Enabled = True
                Me.FiniTextEdit.ReadOnly = False
                Me.FfinTextEdit.ReadOnly = False
                Me.TipoDocumentoLookUpEdit.ReadOnly = False
            End If

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' In automatic mode, reads the date range from the XML file named by FileName and starts the
    ''' worker for all document types; if a required column or row is missing, nothing starts.
    ''' </summary>
    Public Sub TaskImportXML()
        Try
            If Me.ImportXML Then
                If Not File.Exists(FileName) Then
                    MessageBox.Show("No se encontro el archivo de configuración", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                End If
                Dim dsConfig As New DataSet
                dsConfig.ReadXml(FileName)
                ' The first table must have at least one row and both FechaInicio and FechaFin
                ' columns, even when Automatico decides the range.
                If dsConfig IsNot Nothing And dsConfig.Tables.Count > 0 AndAlso dsConfig.Tables(0).Rows.Count > 0 AndAlso dsConfig.Tables(0).Columns.Contains("FechaInicio") AndAlso dsConfig.Tables(0).Columns.Contains("FechaFin") Then
                    If dsConfig.Tables(0).Columns.Contains("Automatico") AndAlso Boolean.Parse(dsConfig.Tables(0).Rows(0).Item("Automatico")) Then
                        ' With Automatico true, Dias counts back from today; for example, Dias = 7
                        ' starts seven days before today and ends now.
                        Me.FiniTextEdit.EditValue = DateTime.Today.AddDays(Integer.Parse((dsConfig.Tables(0).Rows(0).Item("Dias") * -1)))
                        Me.FfinTextEdit.EditValue = DateTime.Now
                    Else
                        Me.FiniTextEdit.EditValue = If(Not dsConfig.Tables(0).Rows(0).IsNull("FechaInicio"), CObj(Date.Parse(dsConfig.Tables(0).Rows(0).Item("FechaInicio"))), Nothing)
                        ' A null FechaFin defaults to now, while a null FechaInicio leaves the
                        ' start empty.
                        Me.FfinTextEdit.EditValue = If(Not dsConfig.Tables(0).Rows(0).IsNull("FechaFin"), CObj(Date.Parse(dsConfig.Tables(0).Rows(0).Item("FechaFin"))), CObj(DateTime.Now))
                    End If
                    Me.TipoDocumentoLookUpEdit.EditValue = "ALL"
                    Me.ChkEValidaEstatusSAT.EditValue = False
                    Me.CancelBarButtonItem.Enabled = True
                    ' Both flags are set before RunWorkerAsync, because DoWork calls
                    ' ReportProgress and CancelAsync, which need them enabled.
                    Me.WSBackgroundWorker.WorkerSupportsCancellation = True
                    Me.WSBackgroundWorker.WorkerReportsProgress = True
                    Me.WSBackgroundWorker.RunWorkerAsync()
                End If


            End If

        Catch ex As Exception
            Throw New Exception($"TaskImportXML: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a service client from the stored web-service configuration and the appSettings
    ''' entries "maxSize" and "timeOut"; any failure shows a message and returns Nothing.
    ''' </summary>
    Public Function ConnectionWS() As ServiceReference1_LANTERO.SI_ListaXML_OBClient
        Try

            Me.gConfiguracionWSBAL = New CLS_gConfiguracionWS_BAL
            Dim gConfiguracionWS As CLS_gConfiguracionWS_Info = Me.gConfiguracionWSBAL.GetEntityObject
            If (gConfiguracionWS Is Nothing) Then Throw New Exception($"No se ha encontrado la configuración del Web service")

            Dim myBinding As New BasicHttpBinding
            ' HTTP Basic authentication is applied at the transport level, and no message security
            ' is used.
            myBinding.Security.Mode = BasicHttpSecurityMode.TransportCredentialOnly
            myBinding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
            myBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Basic
            ' A missing or non-numeric "maxSize" or "timeOut" setting throws here, which is caught
            ' below so the method returns Nothing; "timeOut" is read as whole minutes.
            Dim maxSize As Integer = Integer.Parse(ConfigurationManager.AppSettings("maxSize").ToString)
            Dim timeOut As TimeSpan = TimeSpan.FromMinutes(Integer.Parse(ConfigurationManager.AppSettings("timeOut").ToString))

            myBinding.CloseTimeout = timeOut
            myBinding.OpenTimeout = timeOut
            myBinding.ReceiveTimeout = timeOut
            myBinding.SendTimeout = timeOut
            ' The single maxSize value sets every buffer, message and reader quota, including
            ' MaxDepth.
            myBinding.MaxBufferSize = maxSize
            myBinding.MaxReceivedMessageSize = maxSize
            myBinding.MaxBufferPoolSize = maxSize
            myBinding.ReaderQuotas.MaxDepth = maxSize
            myBinding.ReaderQuotas.MaxStringContentLength = maxSize
            myBinding.ReaderQuotas.MaxArrayLength = maxSize
            myBinding.ReaderQuotas.MaxBytesPerRead = maxSize
            myBinding.ReaderQuotas.MaxNameTableCharCount = maxSize

            Dim myEndpoint As New EndpointAddress(gConfiguracionWS.URL)
            Dim SI_ListaXML_OB As New ServiceReference1_LANTERO.SI_ListaXML_OBClient(myBinding, myEndpoint)
            ' Credentials come from the same configuration record as the endpoint URL.
            SI_ListaXML_OB.ClientCredentials.UserName.UserName = gConfiguracionWS.UserName
            SI_ListaXML_OB.ClientCredentials.UserName.Password = gConfiguracionWS.Password
            Return SI_ListaXML_OB

        Catch ex As Exception
            MessageBox.Show($"ConnectionWS: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Nothing
    End Function
End Class

''' <summary>
''' Holds one day's service result for one document type, as collected by DoWork and passed to
''' ImportResults.
''' </summary>
Public Class ListaXML
    Public Property Fecha As Date
    Public Property Tipo As String
    Public Property Lista As ServiceReference1_LANTERO.ZW08_ST_LIST_XML()
End Class
