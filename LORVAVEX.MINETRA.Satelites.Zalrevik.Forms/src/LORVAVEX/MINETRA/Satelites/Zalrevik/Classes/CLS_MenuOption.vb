Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports System.IO
Imports System.IO.Pipes

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
    ''' <summary>
    ''' Turns a menu key plus optional parameters into one action. PerformOption dispatches on the
    ''' key to private helpers, which open dialogs, run reports, export files or start the sibling
    ''' executable in the startup folder. All helpers read the OptionKeys and ParameterList members
    ''' of the base class. Several of them rewrite the process-wide LORVAVEX.PROCNASA.GLOBAL.CONFIG
    ''' before a form is built, so the project and connection strings a form sees depend on what ran
    ''' earlier in the same call.
    ''' </summary>
    Public Class CLS_MenuOption
        Inherits MINETRA.WinForms.Common.BaseMenuOptions

        Public ExistParam As Boolean = False

#Region " Atributos "
        ''' <summary>
        ''' Only ChkAuto creates and connects this stream. SendMessage writes through it, so
        ''' SendMessage works only after ChkAuto has run.
        ''' </summary>
        Private namedPipeClientStream As NamedPipeClientStream
        ''' <summary>
        ''' Pipe name given to the NamedPipeClientStream constructor. With no server argument, the
        ''' client connects on the local machine.
        ''' </summary>
        Private Const Server As String = "ConnectionServer"

#End Region

        Sub New(ByVal MenuOptionKeys As String)
            ' The raw key string goes to the base class. OptionKeys and ParameterList, which every
            ' helper below reads, are members of that base class.
            MyBase.New(MenuOptionKeys)
        End Sub

        Public Overrides Sub PerformOption()

            ' Any exception from a branch ends in the single message box of the Catch below, which
            ' shows the message and the stack trace. That includes exceptions a helper rethrows or
            ' wraps with a prefix, so PerformOption itself does not throw to its caller.
            Try
                ' Keys are trimmed and upper-cased before matching, so "gab " and "GAB" select the
                ' same branch. A key that matches no Case falls through to the Case Else message
                ' box.
                Select Case Me.OptionKeys.Trim.ToUpper
                    Case "GAA"
                        Me.ExecuteZalrevikCHK()
                    Case "GAB"
                        ' The parameter count selects the import variant. With none the form opens
                        ' with its default branch, and with one the parameter is passed as the
                        ' branch. With two, the second is a project id to switch to first. Three
                        ' or more parameters open nothing at all.
                        If Me.ParameterList.Count = 0 Then
                            Me.GeneralImport()
                        ElseIf Me.ParameterList.Count = 1 Then
                            Me.GeneralImport(ParameterList(0))
                        ElseIf Me.ParameterList.Count = 2 Then
                            ' The project switch must run before GeneralImport, because it
                            ' replaces the global configuration that the import form reads when it
                            ' is built. CInt throws on a non-numeric second parameter, and that
                            ' exception lands in the outer Catch.
                            Me.VerifySelectedProject(CInt(ParameterList(1)))
                            Me.GeneralImport(ParameterList(0))
                        End If
                    Case "GIM"
                        Me.GeneralImportMultiEmpresa()
                    Case "GAC"
                        Me.PerformCompanyConfig()
                    Case "GAD"
                        Me.PerformComprobantesImportados()
                    Case "GAE"
                        Me.PerformCatalagodeClasificaciones()
                    Case "GAG"
                        Me.PerformFormatosDeImpresion()
                    Case "GAI"
                        Me.PerformGeneralConfig()
                    Case "GAJ"
                        Me.PerformBitacoraSubset()
                    Case "GAK"
                        Me.PerformChartForm()
                    Case "GAL"
                        Me.PerformeClientSubset()
                    Case "GAM"
                        Me.PerformeSupplierSubset()
                    Case "GAN"
                        Me.PerformeProductSubset()
                    Case "GAO"
                        Me.PerformeProductSupplierSubset()
                    Case "GAP"
                        Me.PerformeTrabajadorSubset()
                    Case "GAQ"
                        Me.PerformeTrabajadorProductSubset()
                    Case "GAR"
                        Me.FillMissingInformation()
                    Case "HELP"
                        Me.PerformHELP()
                    Case "GAS"
                        Me.FillgMaestraWithRecibo()
                    Case "GAT"
                        Me.PerformGroupComprobantes()
                    Case "GAU"
                        Me.PerformNoContabilizadas()
                    Case "XANC220010"
                        Me.PerformMenuRestricciones()
                    Case "GAV"
                        ' The form opened here depends on the stored LayoutToUse setting. GAV2
                        ' below always opens the layout-1 form, whatever that setting holds.
                        PerformLayoutImportTXT()
                    Case "GAV2"
                        ' With no parameter the form keeps its default branch. Otherwise only the
                        ' first parameter is used, as the branch value.
                        If Me.ParameterList.Count = 0 Then
                            LayoutImportTXT2()
                        Else
                            LayoutImportTXT2(ParameterList(0))
                        End If
                    Case "IMPORTTH"
                        Me.ImportFromViewTH()
                    Case "CONFIGIMPORTTH"
                        Me.ConfigImportFromViewTH()
                    Case "GAW"
                        ' Starts the sibling executable from the startup folder. Its arguments are
                        ' the current user's login and password, each wrapped by QuoteArgument,
                        ' then the option key and a 0. The working directory is set to the current
                        ' one and the window is hidden. This thread blocks until that process
                        ' exits.
                        Dim ps As New Process()
                        ps.StartInfo.FileName = Path.Combine(System.Windows.Forms.Application.StartupPath, "AuditaNET.exe")
                        ps.StartInfo.Arguments = QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login) + " " + QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Password) + " ANFD 0"
                        ps.StartInfo.WorkingDirectory = Environment.CurrentDirectory
                        ps.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                        ps.Start()
                        ps.WaitForExit()
                    Case "GAX"
                        ' Each permission-gated branch fetches a fresh CLS_PERMISOS. When it comes
                        ' back Nothing, the branch does nothing and shows no message. When the
                        ' indexed flag is False, the refusal text is shown instead of the report.
                        ' Index 4 gates the two payroll reports, index 3 the supplier subset and
                        ' index 2 the client subset.
                        Dim ObjPermissionsAudita As PROCNASA.Classes.CLS_PERMISOS = (New Core.BusinessLayer.CLS_PermissionBAL()).GetUserPermissionsOverZalrevik
                        If ObjPermissionsAudita Is Nothing = False Then
                            If ObjPermissionsAudita.Item(4) Then
                                Me.PerformReport("Zalrevik_RecibosDuplicados")
                            Else
                                MessageBox.Show("No posee permisos para Nóminas", "Reportes", MessageBoxButtons.OK)
                            End If
                        End If
                    Case "GAY"
                        Dim ObjPermissionsAudita As PROCNASA.Classes.CLS_PERMISOS = (New Core.BusinessLayer.CLS_PermissionBAL()).GetUserPermissionsOverZalrevik
                        If ObjPermissionsAudita Is Nothing = False Then
                            If ObjPermissionsAudita.Item(4) Then
                                Me.PerformReport("Zalrevik_NomiExcel")
                            Else
                                MessageBox.Show("No posee permisos para Nóminas", "Reportes", MessageBoxButtons.OK)
                            End If
                        End If

                    Case "GAZ"
                        ' OptionKeys is passed as received, not the trimmed upper-case copy used
                        ' for matching. GetParametrosZalrevik compares it exactly against the
                        ' trimmed Parameter column, so surrounding spaces or a different case
                        ' leave Exist False.
                        PerformParamZalrevik(OptionKeys)
                    Case "GBA"
                        Dim ObjPermissionsAudita As PROCNASA.Classes.CLS_PERMISOS = (New Core.BusinessLayer.CLS_PermissionBAL()).GetUserPermissionsOverZalrevik
                        If ObjPermissionsAudita Is Nothing = False Then
                            ' Index 3 is the flag the refusal text ties to suppliers.
                            If ObjPermissionsAudita.Item(3) Then
                                Me.PerformePagosProveedoresSubset()
                            Else
                                MessageBox.Show("No posee permisos para Proveedores", "Reportes", MessageBoxButtons.OK)
                            End If
                        End If
                    Case "GBB"
                        Dim ObjPermissionsAudita As PROCNASA.Classes.CLS_PERMISOS = (New Core.BusinessLayer.CLS_PermissionBAL()).GetUserPermissionsOverZalrevik
                        If ObjPermissionsAudita Is Nothing = False Then
                            ' Index 2 is the flag the refusal text ties to clients.
                            If ObjPermissionsAudita.Item(2) Then
                                Me.PerformePagosClientesSubset()
                            Else
                                MessageBox.Show("No posee permisos para Clientes", "Reportes", MessageBoxButtons.OK)
                            End If
                        End If

                    Case "SINF_ZALREVIK"
                        ' The SINF branches need an exact parameter count and name the option in
                        ' their message otherwise. Here the first parameter is converted
                        ' implicitly to Integer, so a non-numeric session id throws into the outer
                        ' Catch.
                        If Me.ParameterList.Count = 2 Then
                            Dim SessionId As Integer = ParameterList(0)
                            Dim SINFConexionstring As String = ParameterList(1)
                            Me.PerformFormZalrevikSINF(SessionId, SINFConexionstring)
                        Else
                            MessageBox.Show("ZALREVIK.EXE: Opción [SINF_ZALREVIK], no recibí parámetros completos.")
                        End If
                    Case "SINF_VISOR"
                        If Me.ParameterList.Count = 2 Then
                            Dim StringZalrevikId As String = Me.ParameterList(0)
                            Dim SINFConexionstring As String = ParameterList(1)
                            ' Both global connection strings are overwritten with the passed
                            ' string before the viewer is built. The record lookups the helper
                            ' makes, and any later use in this process, run against that database.
                            LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_BOOK = SINFConexionstring
                            LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = SINFConexionstring
                            Me.PerformFormZalrevikSINFVisor(StringZalrevikId)
                        Else
                            MessageBox.Show("ZALREVIK.EXE: Opción [SINF_VISOR], no recibí parámetros completos.")
                        End If
                    Case "SINF_VISORRPT"
                        If Me.ParameterList.Count = 2 Then
                            Dim StringZalrevikId As String = Me.ParameterList(0)
                            Dim SINFConexionstring As String = ParameterList(1)
                            ' Same overwrite as SINF_VISOR. PerformFormZalrevikSINFVisorRPT later
                            ' hands SystemConnectionString to the report engine, so the report
                            ' runs on the database named here.
                            LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_BOOK = SINFConexionstring
                            LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = SINFConexionstring
                            Me.PerformFormZalrevikSINFVisorRPT(StringZalrevikId)
                        Else
                            MessageBox.Show("ZALREVIK.EXE: Opción [SINF_VISORRPT], no recibí parámetros completos.")
                        End If
                    Case "SINF_GRUPOS"
                        ' This branch takes only the connection string, which is why exactly one
                        ' parameter is expected.
                        If Me.ParameterList.Count = 1 Then
                            Dim SINFConexionstring As String = ParameterList(0)
                            LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_BOOK = SINFConexionstring
                            LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = SINFConexionstring
                            Me.PerformFormZalrevikSINFgrupos()
                        Else
                            MessageBox.Show("ZALREVIK.EXE: Opción [SINF_GRUPOS], no recibí parámetros completos.")
                        End If
                    Case "VERPAGO"
                        ' These viewing and export branches do nothing, and show nothing, when no
                        ' parameter arrives. Only the first parameter is used. It may carry
                        ' several comma-separated values, which the helper splits.
                        If Me.ParameterList.Count > 0 Then
                            Me.PerformVerPDFPago(ParameterList(0))
                        End If
                    Case "VERXMLPAGOS"
                        If Me.ParameterList.Count > 0 Then
                            Me.PerformVerXMLPago(Me.ParameterList(0))
                        End If
                    Case "EXPORTARXMLPAGOS"
                        If Me.ParameterList.Count > 0 Then
                            ' An empty session id makes PeformDescargarXML use the passed UUID
                            ' list as it is.
                            Me.PeformDescargarXML(Me.ParameterList(0), "")
                        End If
                    Case "EXPORTARXMLPAGOS_SID"
                        If Me.ParameterList.Count > 0 Then
                            ' Here the parameter is a session id. PeformDescargarXML reads the
                            ' UUID list from that session's variables instead of taking it from
                            ' the arguments.
                            Me.PeformDescargarXML("", Me.ParameterList(0))
                        End If
                    Case "EXPORTARPDFPAGOS"
                        If Me.ParameterList.Count > 0 Then
                            Me.PeformDescargarPDF(Me.ParameterList(0))
                        End If
                    Case "VERFACTURA"
                        ' Two parameters are required, a UUID list and a satellite number; with
                        ' fewer the key is ignored.
                        If Me.ParameterList.Count > 1 Then
                            Me.PerformVerPDFfactura(Me.ParameterList(0), Me.ParameterList(1))
                        End If
                    Case "EXPORTARXML"
                        If Me.ParameterList.Count > 0 Then
                            Me.performExportarXML(Me.ParameterList(0))
                        End If
                    Case "EXPORTARPDF"
                        If Me.ParameterList.Count > 0 Then
                            Me.performExportarPDF(Me.ParameterList(0))
                        End If
                    Case "GBC"
                        Me.PerformeGenerarTXTNomina()
                    Case "GBD"
                        ' Mirrors the first two GAB cases but opens the bulk import form. Any
                        ' parameter count above zero uses the first parameter as the branch and
                        ' ignores the rest.
                        If Me.ParameterList.Count = 0 Then
                            Me.GeneralImportBULK()
                        Else
                            Me.GeneralImportBULK(ParameterList(0))
                        End If
                    Case "GBE"
                        PerformReporteComprobantes(ParameterList(0))
                    Case "GBG"
                        PerformReport("GetVentasAnual_Zalrevik")
                    Case "GBH"
                        PerformReport("GetComprasAnual_Zalrevik")
                    Case "GIWS"
                        Dim form As New Forms.CfdiImportForm2
                        ' An optional first parameter is handed to the form's ImportXML property
                        ' before it is shown.
                        If Me.ParameterList.Count > 0 Then
                            form.ImportXML = Me.ParameterList(0)
                        End If
                        form.ShowDialog()
                    Case "GBI"
                        PerformServerConfig()
                    Case "GBJ"
                        PerformBDtoBDImport()
                    Case "GBK"
                        PerformServerConfigXml()
                    Case "GBL"
                        Me.PerformImportFromBdXml()
                    Case "GBM"
                        PerformImportFail()
                    Case "GCM" 'Configuración Multiempresa
                        PerformConfigMultiEmpresa()
                    Case "GIWT" 'importacion virtual
                        Me.PerformImportVirtual()
                    Case "GIWU"
                        Me.PerformCatalogoImportVirtual()
                    Case "GIWV" 'ImportafenreVik
                        ' The first parameter is converted implicitly to Integer for the form's
                        ' m_MultiEmpresa value.
                        Me.PerforImport_FenreVik(Me.ParameterList(0))
                    Case "GJ"
                        PerformReport("GetVentasCliente80-20_Zalrevik")
                    Case "GJA"
                        PerformReport("GetComprasProveedor80-20_Zalrevik")
                    Case "GJB"
                        PerformListaConexionesFenreVik()
                    Case "GJC"
                        PerformReport("GetComprasProducto80-20_Zalrevik")
                    Case "GJD"
                        PerformReport("IngresoVsEgresoAnual_Zalrevik")
                    Case "GJE"
                        PerformReport("GetVentasProducto80-20_Zalrevik")
                    Case "GJF"
                        PerformReport("GetProductosAnual2_Zalrevik")
                    Case "GJG"
                        ' Opens an OLAP cube by name rather than a report; see performCube for how
                        ' one cube is chosen among matches.
                        performCube("ResumenAnualClientSupplier_Zalrevik")
                    Case "EXPORTLINEAL"
                        ' The first parameter is the date and the last is the issuer RFC. With one
                        ' parameter only the date is set and the RFC stays empty, and with three
                        ' or more the middle ones are ignored. A Nothing list shows the "no
                        ' document selected" message.
                        Dim dFechaAlta As String = ""
                        Dim strRFCEMISOR As String = ""
                        If Me.ParameterList IsNot Nothing Then
                            If Me.ParameterList.Count > 0 Then
                                dFechaAlta = Me.ParameterList.Item(0)
                            End If

                            If Me.ParameterList.Count > 1 Then
                                strRFCEMISOR = Me.ParameterList.Last
                            End If
                            Me.ExportLineal(dFechaAlta, strRFCEMISOR)
                        Else
                            MsgBox("No ha seleccionado ningún documento")
                        End If
                    Case "GJH"
                        Me.performDashBoardEmpresaVsSATAnual()
                    Case "GJI"
                        Dim CurrentUser As LORVAVEX.PROCNASA.Classes.CLS_USUARIO = PROCNASA.GLOBAL.gUsuario
                        Dim frm As New Forms.FenreVik.xGDC420010
                        frm.IdGrupo = CurrentUser.GroupId
                        ' Adding users requires both a GroupId from 2 to 5 and a Puesto from 3 to
                        ' 5. GroupId 3 with Puesto 4 opens the form, while GroupId 6, or Puesto 2,
                        ' gets the message. The form is created and given the group before the
                        ' check in either case.
                        If CurrentUser.GroupId >= 2 And CurrentUser.GroupId <= 5 And (CurrentUser.Puesto >= 3 And CurrentUser.Puesto <= 5) Then
                            frm.ShowDialog()
                        Else
                            MessageBox.Show("El Usuario no posee permisos para agregar usuarios", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    Case "GJK"
                        PerformImportScript()
                    Case "GJL"
                        Dim frm As New Forms.xGDC460010
                        frm.ShowDialog()
                    Case "GJM"
                        Dim frm As New Forms.DatabaseMigrationForm

                        ' The project token may sit in any parameter, because
                        ' VerifySelectedProject(List) searches for "[ProjectId=". Separately, a
                        ' first parameter of exactly "1" switches the form to automatic mode.
                        If Me.ParameterList IsNot Nothing Then
                            If Me.m_ParameterList.Count > 0 Then
                                Me.VerifySelectedProject(Me.ParameterList)
                                If Me.ParameterList(0) = "1" Then
                                    frm.IsAutomatic = True
                                End If
                            End If
                        End If
                        frm.ShowDialog()
                    Case "GJP"
                        Dim frm As New Forms.DIOT.DiotThirdPartyAccountsForm
                        frm.ShowDialog()
                    Case "GJS"
                        Dim frm As New Forms.xGDC220010
                        frm.ShowDialog()
                    Case "GJR"
                        Dim frm As New Forms.DIOT.DiotForm
                        frm.ShowDialog()
                    Case "GJR2"
                        Dim frm As New Forms.DIOT.DiotReportForm
                        frm.ShowDialog()
                    Case "GJT"
                        Dim frm As New Forms.DIOT.xGDP110010
                        frm.ShowDialog()
                    Case "GJV"
                        Dim frm As New Forms.DIOT.DiotSettingsForm
                        frm.ShowDialog()
                    Case "GJW"
                        LayoutImportTXTBrinoTix()
                    Case "CHKAUTO"
                        ChkAuto()
                    Case "COMP_IMP_MISATIX"
                        Me.PerformComprobantesImportados_Misatix()
                    Case "GJZ"
                        Dim frm As New Forms.xGDC450011

                        ' Same handling as GJM: a project token anywhere in the list switches
                        ' projects, and a first parameter of "1" sets automatic mode.
                        If Me.ParameterList IsNot Nothing Then
                            If Me.m_ParameterList.Count > 0 Then
                                Me.VerifySelectedProject(Me.ParameterList)
                                If Me.ParameterList(0) = "1" Then
                                    frm.IsAutomatic = True
                                End If
                            End If
                        End If

                        ' A second parameter of "1" turns on multi-company mode. With two or more
                        ' parameters this block repeats the project lookup and configuration swap
                        ' done just above.
                        If Me.ParameterList IsNot Nothing Then
                            If Me.m_ParameterList.Count > 1 Then
                                Me.VerifySelectedProject(Me.ParameterList)
                                If Me.ParameterList(1) = "1" Then
                                    frm.Multiempresa = True
                                End If
                            End If
                        End If


                        frm.ShowDialog()
                    Case "GKA"
                        Dim frm As New Forms.ExternalTableConfigForm
                        frm.ShowDialog()
                    Case "GKB"
                        Dim frm As New Forms.DIOT.DiotSettingsForm
                        frm.ShowDialog()
                    Case "GKC"
                        ImportarArchivoCSV()

                    Case Else
                        ' Reached for every key not listed above; the message is the only effect.
                        MessageBox.Show("Zalrevik.EXE Opción seleccionada no existe.", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Select
            Catch ex As Exception
                MessageBox.Show("CheckAndPerformAppParams :" + ex.Message + Chr(13) + Chr(10) + ex.StackTrace)
            End Try
        End Sub

        Private Sub ChkAuto()
            ' Runs the table-structure check with no window and reports to a listening process
            ' over a named pipe. ExecuteZalrevikCHK runs the same check but reports to a progress
            ' form.
            Try
                'Second, we create the NamedPipeClientStream with the name of the pipe. 
                'Since we are going to be talking locally, no need to pass the standard "." as server name.
                Me.namedPipeClientStream = New NamedPipeClientStream(Server)

                ' The business object is created before the pipe connects, but its work starts
                ' only after both the connection and the handler are in place.
                Dim clsZalrevik As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_Zalrevik

                'Third, we connect to the pipe.
                Me.namedPipeClientStream.Connect()

                ' Progress events are wired after Connect, so every ProgressPerce call writes to
                ' an open stream. The handler has to be attached before
                ' ExecuteAssemblyBookStructure starts, or its percentages never reach the pipe.
                AddHandler clsZalrevik.ProgressPercent, AddressOf ProgressPerce

                ' The count this returns is not sent. Only progress percentages and an error
                ' message, if one occurs, go over the pipe.
                clsZalrevik.ExecuteAssemblyBookStructure()

            Catch ex As Exception
                ' Errors are sent as "[ERROR]:" followed by the exception message, for example
                ' "[ERROR]:Timeout expired".
                Me.SendMessage(String.Format("[ERROR]:{0}", ex.Message))
            Finally
                ' The process ends here on every path, with exit code 0 after success and after an
                ' error alike. A caller therefore cannot tell the outcome from the exit code and
                ' has to read the pipe messages. Nothing after this helper in PerformOption runs.
                Environment.Exit(0)
            End Try

        End Sub

        Private Sub ProgressPerce(ByVal porcentaje As Integer)
            ' Each percentage becomes "[PROGRESS]" followed by the number, with no separator or
            ' terminator; 45 is sent as "[PROGRESS]45".
            Me.SendMessage("[PROGRESS]" + porcentaje.ToString)
        End Sub

        'Sends a message to the server through the pipe using a simple protocol.
        Private Sub SendMessage(ByVal Message As String)
            ' ASCII encoding turns any non-ASCII character, such as an accented letter in an
            ' exception message, into a '?' byte. The whole buffer is written in one call.
            Dim messageBuffer As Byte() = System.Text.Encoding.ASCII.GetBytes(Message)
            Me.namedPipeClientStream.Write(messageBuffer, 0, messageBuffer.Length)
        End Sub

        Public Sub ExportLineal(ByVal FechaAlta As String, ByVal RFCEMISOR As String)

            ' An empty or Nothing date skips the export silently; the user sees nothing.
            If String.IsNullOrEmpty(FechaAlta) = False Then
                Dim dFechaHasta As Date

                ' When the current date format is not dd/MM/yyyy, the string is parsed with the
                ' current culture, rendered in that format and parsed again. With dd/MM/yyyy it is
                ' parsed only once. Unparseable input makes CDate throw an InvalidCastException,
                ' which reaches the caller.
                Dim dateFormat As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.GetCurrentDateFormatsCustom()

                ' A comma-separated value keeps only its first element, so "a,b" is handled as
                ' "a".
                If FechaAlta.Contains(",") Then
                    Dim mSplit() As String = FechaAlta.Split(",")
                    If dateFormat <> "dd/MM/yyyy" Then
                        dFechaHasta = CDate(CDate(mSplit(0)).ToString(dateFormat))
                    Else
                        dFechaHasta = CDate(mSplit(0))
                    End If
                Else
                    If dateFormat <> "dd/MM/yyyy" Then
                        dFechaHasta = CDate(CDate(FechaAlta).ToString(dateFormat))
                    Else
                        dFechaHasta = CDate(FechaAlta)
                    End If
                End If

                Dim ObjectsClient As New CLS_InvoicesPagos
                ' The parsed date and the RFC, which may be empty, are passed on unchanged.
                ObjectsClient.ExportToExcelLinealZalrevik(dFechaHasta, RFCEMISOR)
            End If
        End Sub

        ''' <summary>One command-line argument in quotes, so that a space, quote or backslash in it reaches the program as typed.</summary>
        Friend Shared Function QuoteArgument(ByVal Value As String) As String
            ' The first replacement doubles any backslashes that precede a quote and escapes the
            ' quote itself. The second doubles a trailing run of backslashes so that it cannot
            ' escape the closing quote. For example, a"b becomes "a\"b", x\"y becomes "x\\\"y",
            ' and C:\dir\ becomes "C:\dir\\". These are the escaping rules of the standard Windows
            ' command-line parser.
            Return """" & Text.RegularExpressions.Regex.Replace(Text.RegularExpressions.Regex.Replace(Value, "(\\*)""", "$1$1\"""), "(\\+)$", "$1$1") & """"
        End Function

        Private Sub PerformMenuRestricciones()
            ' Shell receives the whole command line as one string, with the login and password
            ' wrapped by QuoteArgument and the option key appended. Wait set to True with timeout
            ' -1 blocks this thread until the child exits, and vbHide keeps its window hidden.
            Dim AppPath As String = Path.Combine(Application.StartupPath, "AuditaNET.exe") + " " + QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login) + " " + QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Password) + " xANC220010 "
            Shell(AppPath, vbHide, True, -1)
        End Sub

        Private Sub PerformGeneralConfig()
            ' PerformForm disposes the form once its dialog closes.
            PerformForm(New Forms.xGDC140010)
        End Sub

        Private Function ExecuteZalrevikCHK() As Boolean
            Dim FrmPrg As LORVAVEX.MINETRA.WinForms.xFrmProgress = Nothing

            Try
                ' Nothing happens unless the user answers Yes to the confirmation.
                If MessageBox.Show("Con este proceso verificará la estructura de las tablas que usa el Módulo de Zalrevik. El proceso puede tardar un par de minutos. ¿Confirma que desea ejecutar el proceso de verificación de tablas?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim ClsZalrevik As New MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_Zalrevik
                    ' The progress window is bound to the business object's ProgressTable before
                    ' the run starts, so the structure check can update it while it works.
                    FrmPrg = New MINETRA.WinForms.xFrmProgress(ClsZalrevik.ProgressTable)
                    FrmPrg.Show()
                    Dim RecordsCreated As Integer = 0
                    RecordsCreated = ClsZalrevik.ExecuteAssemblyBookStructure()
                    ' The completion message appears only when at least one record was created; a
                    ' run that creates none ends without a message.
                    If RecordsCreated > 0 Then
                        MessageBox.Show("Proceso terminado.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                ' The exception is rethrown as a plain Exception that carries only the original
                ' message. The stack trace the outer handler shows therefore starts here.
                Throw New Exception(ex.Message)
            Finally
                ' Disposal runs on every path. FrmPrg stays Nothing when the user declines, and is
                ' disposed when the check finishes or throws.
                If FrmPrg Is Nothing = False Then
                    FrmPrg.Dispose()
                End If
            End Try

        End Function

        Private Sub GeneralImport(Optional ByVal Sucursal As String = "")
            Dim FrmImportaComprobantes As New MINETRA.Satelites.Zalrevik.Forms.XmlImportForm
            ' An empty branch leaves SucursalParam at the form's own default.
            If Sucursal <> "" Then
                FrmImportaComprobantes.SucursalParam = Sucursal
            End If
            PerformForm(FrmImportaComprobantes)
        End Sub


        Private Sub GeneralImportMultiEmpresa()
            Dim FrmImportaComprobantes As New MINETRA.Satelites.Zalrevik.Forms.ComprobanteImportForm

            If Me.ParameterList.Count > 0 Then
                ' The first parameter goes through CBool, so "True", "False" or a numeric string
                ' such as "1" or "0" is accepted, and anything else throws into PerformOption's
                ' Catch. A second parameter, if present, becomes PastDays through CInt.
                FrmImportaComprobantes.IsAutomatic = CBool(Me.ParameterList(0))
            End If

            If Me.ParameterList.Count > 1 Then
                FrmImportaComprobantes.PastDays = CInt(Me.ParameterList(1))
            End If

            PerformForm(FrmImportaComprobantes)
        End Sub

        Private Sub PerformLayoutImportTXT()
            Dim objClient As New Core.BusinessLayer.CLS_GeneralConfigBAL()

            ' Without a stored general configuration the layout id stays 0, and the default branch
            ' opens InvoiceImportForm.
            Dim objGeneralConfig As Core.EntityObjects.CLS_GeneralConfigInfo = objClient.GetGeneralConfig()
            Dim intLayoutId As Integer = 0
            If objGeneralConfig IsNot Nothing Then
                intLayoutId = objGeneralConfig.LayoutToUse
            End If

            ' Layout 1 opens the xGDC110113 form. Layout 2 picks between the two ImportInvoices
            ' forms using a marker file. Any other value opens InvoiceImportForm. In every case a
            ' first parameter, if present, is passed as the branch.
            Select Case intLayoutId
                Case 1
                    If Me.ParameterList.Count = 0 Then
                        LayoutImportTXT2()
                    Else
                        LayoutImportTXT2(ParameterList(0))
                    End If
                Case 2
                    ' The marker folder lives under the current directory, not the startup folder,
                    ' so its location depends on where the process was started from.
                    Dim strModificationDir As String = System.IO.Path.Combine(Environment.CurrentDirectory, "ZalrevikTMP", "ExtraValidation")
                    If System.IO.Directory.Exists(strModificationDir) = False Then
                        System.IO.Directory.CreateDirectory(strModificationDir)
                    End If
                    Dim strPathExtraValidation As String = System.IO.Path.Combine(strModificationDir, "xGDC110215.txt")
                    Dim strDataTXT As String = "ABCD-EFGH-IJ00-0000"

                    ' The fixed marker text is kept only when the license serial contains it;
                    ' otherwise an empty string is written.
                    Dim strSerial As String = If(LORVAVEX.PROCNASA.GLOBAL.CONFIG.LicenseSerial.Contains(strDataTXT), strDataTXT, String.Empty)

                    ' The marker file is written only once. After that its content stays as it is
                    ' even if the license serial changes, so only deleting or editing the file
                    ' changes the choice below.
                    If Not File.Exists(strPathExtraValidation) Then
                        System.IO.File.WriteAllText(strPathExtraValidation, strSerial)
                    End If

                    Dim strValidation As String = System.IO.File.ReadAllText(strPathExtraValidation)

                    ' Non-blank marker content selects ImportInvoicesForm2, while blank or
                    ' whitespace-only content selects ImportInvoicesForm. The same rule applies
                    ' with and without a branch parameter.
                    If Me.ParameterList.Count = 0 Then
                        If File.Exists(strPathExtraValidation) AndAlso Not String.IsNullOrWhiteSpace(strValidation) Then
                            LayoutImportTXTBrinoTixVigia()
                        Else
                            LayoutImportTXTBrinoTix()
                        End If

                    Else
                        If File.Exists(strPathExtraValidation) AndAlso Not String.IsNullOrWhiteSpace(strValidation) Then
                            LayoutImportTXTBrinoTixVigia(ParameterList(0))
                        Else
                            LayoutImportTXTBrinoTix(ParameterList(0))
                        End If
                    End If
                Case Else
                    If Me.ParameterList.Count = 0 Then
                        LayoutImportTXT()
                    Else
                        LayoutImportTXT(ParameterList(0))
                    End If
            End Select
        End Sub

        Private Sub LayoutImportTXT(Optional ByVal Sucursal As String = "")
            Dim lyt As New MINETRA.Satelites.Zalrevik.Forms.InvoiceImportForm
            ' Only an empty string counts as "no branch"; a value made only of spaces is still
            ' assigned.
            If Sucursal <> "" Then
                lyt.SucursalParam = Sucursal
            End If
            PerformForm(lyt)
        End Sub

        Private Sub LayoutImportTXTCancelacionUUID(Optional ByVal Sucursal As String = "")
            Dim lyt As New MINETRA.Satelites.Zalrevik.Forms.ImportForm
            If Sucursal <> "" Then
                lyt.SucursalParam = Sucursal
            End If
            PerformForm(lyt)
        End Sub

        Private Sub LayoutImportTXTBrinoTix(Optional ByVal Sucursal As String = "")
            Dim lyt As New MINETRA.Satelites.Zalrevik.Forms.ImportInvoicesForm
            If Sucursal <> "" Then
                lyt.SucursalParam = Sucursal
            End If
            PerformForm(lyt)
        End Sub


        Private Sub LayoutImportTXTBrinoTixVigia(Optional ByVal Sucursal As String = "")
            Dim lyt As New MINETRA.Satelites.Zalrevik.Forms.ImportInvoicesForm2
            If Sucursal <> "" Then
                lyt.SucursalParam = Sucursal
            End If
            PerformForm(lyt)
        End Sub

        Private Sub LayoutImportTXT2(Optional ByVal Sucursal As String = "")
            Dim lyt As New Forms.xGDC110113
            ' Unlike the other layout helpers, this one also ignores a branch made only of spaces.
            If String.IsNullOrWhiteSpace(Sucursal) = False Then
                lyt.SucursalParam = Sucursal
            End If
            PerformForm(lyt)
        End Sub

        Private Sub ConfigImportFromViewTH()
            Dim frm As New Forms.ImportConfigurationForm
            PerformForm(frm)
        End Sub

        Private Sub ImportFromViewTH()
            Dim frm As New Forms.xGDC410010
            PerformForm(frm)
        End Sub

        Private Sub PerformForm(ByVal frm As Form)
            ' The Using block takes ownership: every form passed in is disposed when its dialog
            ' closes, so a caller must not show or read it afterwards.
            Using frm
                frm.ShowDialog()
            End Using
        End Sub

        Private Sub PerformCompanyConfig()
            Dim CompanyBook As New MINETRA.CoreFoundation.eBook.EntityObjects.CLS_BookInfo
            ' The company book is looked up by its fixed name. DocumentNumber is set to one less
            ' than ActualFolio, so an ActualFolio of 5 opens document 4.
            CompanyBook = (New MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetBook("eFact_CompanyInfo")

            ' The registration form is disposed by Using once its dialog closes.
            Using FrmRegistro As New MINETRA.WinForms.eBook.CompanyInfoForm
                FrmRegistro.BookId = CompanyBook.Id
                FrmRegistro.DocumentNumber = CompanyBook.ActualFolio - 1
                FrmRegistro.ShowDialog()
            End Using

        End Sub

        Private Sub PerformBitacoraSubset()

            ' The bitácora subset for id 0 is fetched or created. Its process list is loaded only
            ' when the returned subset has none, and then the subset opens with layout editing
            ' enabled. Every subset helper below follows this same fetch, lazy-load and show
            ' sequence with a different source.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.CLS_BitacoraBAL).GetOrCreateBitacoraSubset(0)

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            ' A process list that is already populated is kept as returned and not reloaded.
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If


            Dim formSubs As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)

            formSubs.AllowEditLayout = True
            formSubs.ShowDialog()

        End Sub

        Private Sub PerformeClientSubset()

            ' Uses the default subset of the eClient component.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.CLS_AdditionalComponentsBAL.eClient).GetOrCreateDefaultSubset

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()
        End Sub

        Private Sub PerformeSupplierSubset()

            ' Uses the default subset of the eSupplier component.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.CLS_AdditionalComponentsBAL.eSupplier).GetOrCreateDefaultSubset

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()

        End Sub

        Private Sub PerformeProductSubset()

            ' Uses the default subset of the eProduct component.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.CLS_AdditionalComponentsBAL.eProduct).GetOrCreateDefaultSubset

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()

        End Sub

        Private Sub PerformeProductSupplierSubset()

            ' Uses the default subset of the eProductSupplier component.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.CLS_AdditionalComponentsBAL.eProductSupplier).GetOrCreateDefaultSubset

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()

        End Sub

        Private Sub PerformeTrabajadorSubset()

            ' Uses the default subset of the eTrabajador component.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.CLS_AdditionalComponentsBAL.eTrabajador).GetOrCreateDefaultSubset

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()

        End Sub

        Private Sub PerformeTrabajadorProductSubset()

            ' Uses the default subset of the eProductTrabajador component.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.CLS_AdditionalComponentsBAL.eProductTrabajador).GetOrCreateDefaultSubset

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()

        End Sub

        Private Sub PerformFormatosDeImpresion()

            ' The dialog is disposed by Using after it closes.
            Using FrmFormato As New Forms.xGDC130010
                FrmFormato.ShowDialog()
            End Using

        End Sub

        Private Sub PerformComprobantesImportados()

            Try
                Dim FrmComproImportados As New ZalrevikImportForm
                FrmComproImportados.ShowDialog()
            Catch ex As Exception
                ' A bare Throw keeps the original stack trace, which PerformOption's handler then
                ' shows.
                Throw
            End Try

        End Sub

        Private Sub PerformComprobantesImportados_Misatix()

            ' Delegates to the sibling executable under the key COMP_IMP_MISATIX. The launch
            ' pattern matches GAW: quoted credentials, current working directory, hidden window,
            ' and a blocking wait for exit.
            Dim ps As New Process()
            ps.StartInfo.FileName = Path.Combine(System.Windows.Forms.Application.StartupPath, "AuditaNET.exe")
            ps.StartInfo.Arguments = QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login) + " " + QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Password) + " COMP_IMP_MISATIX 0"
            ps.StartInfo.WorkingDirectory = Environment.CurrentDirectory
            ps.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ps.Start()

            ps.WaitForExit()

        End Sub

        Private Sub PerformCatalagodeClasificaciones()

            PerformForm(New MINETRA.Satelites.Zalrevik.Forms.xGDC120010)
        End Sub

        Private Sub PerformImportXML()
            Dim frm As New MINETRA.Satelites.Zalrevik.Forms.CfdiImportForm2
            frm.ShowDialog()

        End Sub

        Private Sub PerformConf_FenreVik()
            Dim frm As New MINETRA.Satelites.Zalrevik.Forms.xGDC370010
            frm.ShowDialog()
        End Sub

        Private Sub PerforImport_FenreVik(ByVal MultiEmpresa As Integer)
            Dim xfrm As New MINETRA.Satelites.Zalrevik.Forms.xGDC390010
            ' The GIWV parameter sets the form's m_MultiEmpresa value before it is shown.
            ' PerformListaConexionesFenreVik opens the same form type without setting that value.
            xfrm.m_MultiEmpresa = MultiEmpresa
            xfrm.ShowDialog()
        End Sub

        Private Sub PerformListaConexionesFenreVik()
            Dim frm As New MINETRA.Satelites.Zalrevik.Forms.xGDC390010
            frm.ShowDialog()
        End Sub

        Private Sub PerformFormZalrevikSINF(ByVal SessionId As Integer, ByVal stringConexionSINF As String)

            Try
                Dim frm As New MINETRA.Satelites.Zalrevik.Forms.CfdiImportForm
                ' The form receives the session id and connection string before it is shown.
                frm.SessionId = SessionId
                frm.stringConexionSINF = stringConexionSINF
                frm.ShowDialog()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub PerformFormZalrevikSINFVisor(ByVal IdZalrevikFiles As String)

            Dim m_gMaestra As New List(Of MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo)
            Dim gm As MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo
            Dim gmBal As New MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_gMaestraBAL
            Dim x As Integer = 0

            Try
                ' Ids are separated by "|" and blank entries are skipped, so "12|15|" loads
                ' records 12 and 15. A non-numeric entry makes CInt throw. The records are fetched
                ' one at a time and handed to the viewer in the order given.
                Dim aId As Array = IdZalrevikFiles.Split("|")
                For x = 0 To aId.Length - 1
                    If aId(x).ToString.Trim <> "" Then
                        Dim id As Integer = CInt(aId(x))
                        gm = gmBal.GetEntityObjects(id)
                        m_gMaestra.Add(gm)
                    End If
                Next

                Dim frm As New Forms.xGDR100010(m_gMaestra)
                frm.ShowDialog()

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub PerformFormZalrevikSINFVisorRPT(ByVal IdZalrevikFiles As String)

            Try
                ' Only the first id decides which report runs and which attachment is used. A
                ' first entry that is blank or non-numeric makes CInt throw.
                Dim aId As Array = IdZalrevikFiles.Split("|")
                If Not aId Is Nothing AndAlso aId.Length > 0 Then
                    Dim idgmaestra As Integer = CInt(aId(0))
                    Dim gmBal As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_gMaestraBAL
                    Dim gObj As Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo = gmBal.GetEntityObjects(idgmaestra)

                    ' The attachment is looked up under "ZalrevikRPT" for the first record's
                    ' AgrupacionId. When one exists with a positive Id, it is passed to
                    ' PerformReport as a fourth argument.
                    Dim ObjFile As MINETRA.CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo = (New MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_FileAttach).GetFileAttach("ZalrevikRPT", gObj.AgrupacionId, False)
                    Dim ObjReportBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                    Dim oReportResult As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
                    ' An exact, case-sensitive comparison with "Recibos de Nómina" selects
                    ' GetRecibos. Any other origin, including Nothing, selects GetComprobantes.
                    If String.Compare(gObj.Origen, "Recibos de Nómina") = 0 Then
                        oReportResult = ObjReportBAL.GetReport("GetRecibos")
                    Else
                        oReportResult = ObjReportBAL.GetReport("GetComprobantes")
                    End If

                    Dim Hash As New System.Collections.ArrayList
                    Dim Ids As String = String.Empty
                    ' Every non-blank id is re-fetched, and the record ids are joined with commas
                    ' into one string. "7|9" thus becomes the single ArrayList item "7,9", which
                    ' is the report's one argument.
                    For x As Integer = 0 To aId.Length - 1
                        If aId(x).ToString.Trim <> "" Then
                            Dim id As Integer = CInt(aId(x))
                            Dim gm As MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo = gmBal.GetEntityObjects(id)
                            If String.IsNullOrEmpty(Ids) Then
                                Ids = gm.ID.ToString
                            Else
                                Ids = String.Format("{0},{1}", Ids, gm.ID.ToString)
                            End If
                        End If
                    Next
                    Hash.Add(Ids)


                    Dim ReportBook As New LORVAVEX.MINETRA.WinForms.eBook.CLS_Report
                    ' The report runs on SystemConnectionString, which SINF_VISORRPT overwrote
                    ' with the passed string just before calling this helper.
                    ReportBook.connectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString

                    If Not ObjFile Is Nothing AndAlso ObjFile.Id > 0 Then
                        ReportBook.PerformReport(oReportResult.Id, Hash, 0, ObjFile.Id)
                    Else
                        ReportBook.PerformReport(oReportResult.Id, Hash, 0)
                    End If
                End If

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub PerformFormZalrevikSINFgrupos()

            Try
                ' Opens the same import form as PerformFormZalrevikSINF but leaves its session id
                ' and connection string unset; SINF_GRUPOS sets only the global connection
                ' strings.
                Dim frm As New MINETRA.Satelites.Zalrevik.Forms.CfdiImportForm
                frm.ShowDialog()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub PerformChartForm()

            ' PerformForm disposes the chart form once it closes.
            PerformForm(New Forms.AnnualSummaryForm)

        End Sub

        Private Sub FillMissingInformation()

            ' The fill runs only after the user answers Yes. CLS_AdditionalComponentsBAL does the
            ' work, and no completion message follows.
            If MessageBox.Show("Este proceso llena los books de clientes, proveedores, productos, recibos con la informacion de la tabla gMaestra. Esto puede tardar uno par de minutos de acuerdo al tamaño de la base de datos.  ", "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                Dim ComponentBAL As New Core.BusinessLayer.CLS_AdditionalComponentsBAL
                ComponentBAL.FillMissingInformation()
            End If

        End Sub


        Private Sub PerformHELP()

            ' Opens the same form type as GJS, but inside Using, so it is disposed after closing.
            Using FrmAyuda As New Forms.xGDC220010
                FrmAyuda.ShowDialog()
            End Using

        End Sub

        Private Sub FillgMaestraWithRecibo()

            Try
                Dim gBal As New Core.BusinessLayer.CLS_gMaestraBAL
                ' Loads every record whose source is "Recibos de Nómina"; a Nothing or empty list
                ' does nothing.
                Dim gList As List(Of Core.EntityObjects.CLS_gMaestraInfo) = gBal.GetEntityObjects("Recibos de Nómina")

                If Not gList Is Nothing AndAlso gList.Count > 0 Then
                    Dim GeneralConfig As Core.EntityObjects.CLS_GeneralConfigInfo = (New Core.BusinessLayer.CLS_GeneralConfigBAL).GetGeneralConfig
                    For Each gm As Core.EntityObjects.CLS_gMaestraInfo In gList
                        Dim rBal As New Core.BusinessLayer.CLS_ReciboBAL
                        ' Each record's XML is downloaded to a file, which the DataSet then reads.
                        ' ReadXml infers tables from elements and columns from attributes, so a
                        ' Nomina element with a Version attribute becomes a "Nomina" table with a
                        ' "Version" column.
                        Dim XMLPath As String = gBal.DownloadXml(gm.XML)
                        Dim DataS As New DataSet
                        DataS.ReadXml(XMLPath)

                        If Not DataS Is Nothing AndAlso DataS.Tables.Contains("Nomina") _
                            AndAlso DataS.Tables("Nomina").Rows.Count > 0 _
                            AndAlso DataS.Tables("Nomina").Columns.Contains("Version") Then

                            ' A Version of "1.2" in the first Nomina row selects
                            ' FillgMaestraObjectWithRecibo12; any other version text uses
                            ' FillgMaestraObjectWithRecibo.
                            If DataS.Tables("Nomina").Rows(0).Item("Version").ToString = "1.2" Then
                                rBal.FillgMaestraObjectWithRecibo12(gm, XMLPath)
                            Else
                                rBal.FillgMaestraObjectWithRecibo(gm, XMLPath)
                            End If


                        End If

                        ' Save runs for every record, including those whose XML had no Nomina
                        ' table or Version column and so were not filled.
                        gBal.Save(gm)
                    Next
                End If
            Catch ex As Exception
                ' One failing record stops the loop. Records saved before it stay saved, and only
                ' the message is kept in the rethrown exception.
                Throw New Exception(ex.Message)
            End Try

        End Sub

        Private Sub PerformGroupComprobantes()
            PerformForm(New Forms.GroupsListForm)
        End Sub

        Private Sub PerformNoContabilizadas()
            PerformForm(New Forms.xGDC250010)
        End Sub

        Private Sub PerformRecibosNomina(ByVal Satellite As Integer)

            Try

                Dim PermissionBAL As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_PermissionBAL
                Dim ObjPermissions As PROCNASA.Classes.CLS_PERMISOS = Nothing
                Dim EnableOption As Boolean = False
                ' The satellite value selects both the permission source and the flag index: index
                ' 4 of the Zalrevik permissions, or index 2 of the AuditaNET ones. Any other value
                ' leaves EnableOption False and ends in the permission exception.
                Select Case Satellite
                    Case Forms.xGDC260010.SatelliteId.Zalrevik
                        ObjPermissions = PermissionBAL.GetUserPermissionsOverZalrevik()
                        EnableOption = ObjPermissions IsNot Nothing AndAlso ObjPermissions.Item(4)
                    Case Forms.xGDC260010.SatelliteId.AuditaNET
                        ObjPermissions = PermissionBAL.GetUserPermissionsOverAuditaNet()
                        EnableOption = ObjPermissions IsNot Nothing AndAlso ObjPermissions.Item(2)
                End Select

                If EnableOption Then

                    ' The dialog is told which satellite it serves before it is shown, and Using
                    ' disposes it afterwards.
                    Using FrmComproImportados As New Forms.xGDC260010

                        FrmComproImportados.Satellite = Satellite

                        FrmComproImportados.ShowDialog()
                    End Using
                Else
                    Throw New Exception("No tiene permisos para poder ver esta opción. Permiso Recibos de nómina del usuario.")
                End If

            Catch ex As Exception
                ' The refusal thrown above is also wrapped here, so callers see it prefixed with
                ' "PerformRecibosNomina: ".
                Throw New Exception(String.Format("PerformRecibosNomina: {0}", ex.Message))
            End Try

        End Sub

        Public Sub PerformReport(ByVal reportName As String)
            Try
                Dim ReportBAL = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim EntityReport = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

                ' The report is found by name and run with no argument list. A lookup that returns
                ' Nothing makes the Id read throw, and that exception is rewrapped with the
                ' "PerformReport: " prefix.
                EntityReport = ReportBAL.GetReport(reportName)
                Dim ReportBook As New LORVAVEX.MINETRA.WinForms.eBook.CLS_Report

                ReportBook.PerformReport(EntityReport.Id, Nothing, 0)

            Catch ex As Exception
                Throw New Exception(String.Format("PerformReport: {0}", ex.Message))
            End Try
        End Sub

        Public Sub PerformParamZalrevik(ByVal Param As String)

            Try

                Using FrmParams As New Forms.ParametersForm

                    Dim Exist As Boolean = False
                    ' The whole parameter table is shown, not just the row for Param. Errors are
                    ' shown in a warning box here instead of reaching PerformOption's handler.
                    Dim tDT As DataTable = GetParametrosZalrevik(Param, Exist)
                    FrmParams.SetDataSource(tDT)
                    FrmParams.ShowDialog()
                End Using

            Catch ex As Exception
                MessageBox.Show(String.Format("PerformParamZalrevik: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

        Public Shared Function GetParametrosZalrevik(ByVal Param As String, ByRef Exist As Boolean) As DataTable

            Dim tDT As New DataTable
            Exist = False

            Dim pathFile As String = String.Empty
            Try
                ' The file sits in the current directory and is rewritten from the embedded
                ' resource on every call, with any existing copy deleted first. Edits made to it
                ' on disk never survive the next call.
                pathFile = String.Format("{0}\ParametrosZalrevik.xml", Environment.CurrentDirectory)

                If Not IO.File.Exists(pathFile) Then
                    Dim OpenFile As New IO.StreamWriter(pathFile)
                    OpenFile.Write(My.Resources.ParametrosZalrevik)
                    OpenFile.Close()
                Else

                    IO.File.Delete(pathFile)
                    Dim OpenFile As New IO.StreamWriter(pathFile)
                    OpenFile.Write(My.Resources.ParametrosZalrevik)
                    OpenFile.Close()

                End If

                Dim tDS As New DataSet
                ' ReadXml infers the schema from the file. Only the first table is used, and a
                ' file that yields no tables throws the "no tiene registros" exception.
                tDS.ReadXml(pathFile)

                If Not tDS Is Nothing AndAlso tDS.Tables.Count > 0 Then
                    tDT = tDS.Tables.Item(0)

                    For Each tDR As DataRow In tDT.Rows
                        ' Exist becomes True only for a row whose trimmed Parameter equals Param
                        ' exactly, case included, and whose Description is not blank. Param itself
                        ' is not trimmed, so " GAZ" does not match "GAZ". Rows without Parameter
                        ' or Description columns make the lookup throw.
                        If Param.Equals(tDR("Parameter").ToString.Trim) AndAlso Not String.IsNullOrEmpty(tDR("Description").ToString.Trim) Then
                            Exist = True
                            Exit For
                        End If
                    Next


                    ' The first table is returned whether or not it has rows; the final Return
                    ' covers the empty case.
                    If tDT.Rows.Count > 0 Then
                        Return tDT
                    End If
                Else
                    Throw New Exception("El archivo ParametrosZalrevik.xml no tiene registros.")
                End If
            Catch ex As Exception
                Throw
            End Try

            Return tDT


        End Function

        Private Sub PerformVerXMLPago(ByVal ID As String)
            ' Only a single id is accepted, because a comma means several records were selected
            ' and the user is told to pick one. The id is turned into a UUID, and the XML fetched
            ' by that UUID goes into a fresh info object for the viewer.
            If Not ID.Contains(",") Then

                Using XMLFrm As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.XmlViewForm
                    Dim infoMaestra As New Core.EntityObjects.CLS_gMaestraInfo
                    Dim gMaestraBal As New Core.BusinessLayer.CLS_gMaestraBAL
                    Dim uuid As String = gMaestraBal.GetUUIDLByID(ID)
                    infoMaestra.XML = gMaestraBal.GetGenericXML(uuid)

                    XMLFrm.gMaestraInfo = infoMaestra
                    XMLFrm.ShowDialog()
                End Using
            Else
                MessageBox.Show("Solo debe seleccionar un xml para poder visualizarlo.", "VerXML", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub

        Private Sub PerformVerPDFPago(ByVal UUID As String)
            Try

                Dim LUuid() As String
                ' The copy loop yields the same array String.Split would: "u1,u2" gives two
                ' entries, and a value without a comma gives one.
                If UUID.Contains(",") Then
                    Dim splitUuids As String() = UUID.Split(",")
                    ReDim LUuid(splitUuids.Length - 1)
                    For i As Integer = 0 To splitUuids.Length - 1
                        LUuid(i) = splitUuids(i)
                    Next
                Else
                    ReDim LUuid(0)
                    LUuid(0) = UUID
                End If

                Dim gMaestraBal As New Core.BusinessLayer.CLS_gMaestraBAL
                ' The first UUID alone picks the report and the attachment, so a mixed selection
                ' prints every record with the first record's report.
                Dim infoMaestra As Core.EntityObjects.CLS_gMaestraInfo = gMaestraBal.GetEntityObjectsByUUID(LUuid(0))
                Dim ObjFile As MINETRA.CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo = (New MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_FileAttach).GetFileAttach("ZalrevikRPT", infoMaestra.AgrupacionId, False)
                Dim ObjReportBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim oReportResult As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
                If String.Compare(infoMaestra.Origen, "Recibos de Nómina") = 0 Then
                    oReportResult = ObjReportBAL.GetReport("GetRecibos")
                Else
                    oReportResult = ObjReportBAL.GetReport("GetComprobantes")
                End If

                Dim Hash As New System.Collections.ArrayList
                Dim Ids As String = String.Empty
                ' Each UUID is resolved to its record id, and the ids are joined; records 3 and 8
                ' give "3,8" as the single report argument. An unknown UUID returns Nothing, so
                ' reading its ID throws, and the Catch shows that error with its stack trace.
                For i As Integer = 0 To LUuid.Length - 1
                    Dim gm As Core.EntityObjects.CLS_gMaestraInfo = gMaestraBal.GetEntityObjectsByUUID(LUuid(i))
                    If String.IsNullOrEmpty(Ids) Then
                        Ids = gm.ID.ToString
                    Else
                        Ids = String.Format("{0},{1}", Ids, gm.ID.ToString)
                    End If
                Next
                Hash.Add(Ids)


                Dim ReportBook As New LORVAVEX.MINETRA.WinForms.eBook.CLS_Report
                If Not ObjFile Is Nothing AndAlso ObjFile.Id > 0 Then
                    ReportBook.PerformReport(oReportResult.Id, Hash, 0, ObjFile.Id)
                Else
                    ReportBook.PerformReport(oReportResult.Id, Hash, 0)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message + Chr(13) + Chr(10) + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        Public Sub PeformDescargarXML(ByVal UUID As String, ByVal SessionID As String)
            Try
                ' Nothing happens unless the user confirms the export.
                If MessageBox.Show("¿Desea exportar los XMLs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim strCadena = String.Empty

                    ' A session id overrides the UUID argument with the session variable
                    ' "EXE.&UUID".
                    If SessionID <> "" Then
                        Dim SessionVars = New MINETRA.CoreFoundation.eBook.CLS_SESS_VARS(SessionID)
                        UUID = SessionVars.getVar("EXE.&UUID", True)
                    End If

                    ' ExportNameFormat is the naming pattern that GetMaestraOutputFileName applies
                    ' to each saved file.
                    strCadena = (New Core.BusinessLayer.CLS_GeneralConfigBAL).GetGeneralConfig.ExportNameFormat

                    Dim SaveFileDirectory As String = String.Empty
                    Dim SFDialog As New SaveFileDialog()
                    Dim aUUIDS() As String

                    ' The dialog only chooses a folder. Its file name is a placeholder, and only
                    ' the directory of the chosen path is used.
                    SFDialog.FileName = "Save Here"
                    If SFDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        SaveFileDirectory = Path.GetDirectoryName(SFDialog.FileName)

                        ' Same split as in PerformVerPDFPago: comma-separated UUIDs become
                        ' separate entries, and a value without a comma stays a single entry.
                        If UUID.Contains(",") Then
                            Dim luid As String() = UUID.Split(",")
                            ReDim aUUIDS(luid.Length - 1)
                            For i As Integer = 0 To luid.Length - 1
                                aUUIDS(i) = luid(i)
                            Next
                        Else
                            ReDim aUUIDS(0)
                            aUUIDS(0) = UUID
                        End If


                        Dim ReporteBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                        Dim PagosBAL As New Core.BusinessLayer.Complementos.CLS_RecepcionPagosBAL

                        For intCont As Integer = 0 To aUUIDS.Length - 1
                            Dim gmaestraBAL = New Core.BusinessLayer.CLS_gMaestraBAL

                            Dim gmaestra As Core.EntityObjects.CLS_gMaestraInfo = gmaestraBAL.GetEntityObjectsByUUID(aUUIDS(intCont))

                            ' UUIDs with no record are skipped silently, and the closing message
                            ' still reports success.
                            If gmaestra IsNot Nothing Then
                                gmaestra.XML = gmaestraBAL.GetGenericXML(gmaestra.uuid)

                                Dim xmlDocument = New Xml.XmlDocument()
                                ' LoadXml on the trimmed text throws on malformed XML, which ends
                                ' the loop; files already saved stay on disk. Two records that
                                ' produce the same output name overwrite each other in the chosen
                                ' folder.
                                xmlDocument.LoadXml(gmaestra.XML.Trim())
                                Dim nameFileXML As String = String.Format("{0}.xml", gmaestraBAL.GetMaestraOutputFileName(gmaestra, strCadena))

                                xmlDocument.Save(Path.Combine(SaveFileDirectory, nameFileXML))

                            End If
                        Next

                        MessageBox.Show(String.Concat("Archivo(s) xml guardado(s) correctamente en: ", SaveFileDirectory), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Descarga de XML cancelado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Concat(ex.Message, vbCrLf, ex.StackTrace), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        Private Sub PeformDescargarPDF(ByVal UUID As String)

            Try
                If MessageBox.Show("¿Desea exportar los PDFs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    Dim aUUIDS() As String
                    Dim SaveFileDirectory As String = String.Empty
                    Dim SFDialog As New SaveFileDialog()

                    Dim strCadena As String = String.Empty
                    ' The naming pattern is read once, before the loop, and applied to every file.
                    strCadena = (New Core.BusinessLayer.CLS_GeneralConfigBAL).GetGeneralConfig.ExportNameFormat

                    SFDialog.FileName = "Save Here"
                    If SFDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        SaveFileDirectory = Path.GetDirectoryName(SFDialog.FileName)

                        ' Comma-separated UUIDs become separate entries, as in PeformDescargarXML.
                        If UUID.Contains(",") Then
                            Dim luid As String() = UUID.Split(",")
                            ReDim aUUIDS(luid.Length - 1)
                            For i As Integer = 0 To luid.Length - 1
                                aUUIDS(i) = luid(i)
                            Next
                        Else
                            ReDim aUUIDS(0)
                            aUUIDS(0) = UUID
                        End If


                        For contador As Integer = 0 To aUUIDS.Length - 1
                            Dim gMaestraBal As New Core.BusinessLayer.CLS_gMaestraBAL
                            ' Each record chooses its own report by origin, unlike the PDF viewer,
                            ' which uses the first record's report for all. An unknown UUID makes
                            ' the Origen read throw, which ends the loop in the Catch.
                            Dim infoMaestra As Core.EntityObjects.CLS_gMaestraInfo = gMaestraBal.GetEntityObjectsByUUID(aUUIDS(contador))
                            Dim ReportBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                            Dim oReportResult As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

                            If String.Compare(infoMaestra.Origen, "Recibos de Nómina") = 0 Then
                                oReportResult = ReportBal.GetReport("GetRecibos")
                            Else
                                oReportResult = ReportBal.GetReport("GetComprobantes")
                            End If
                            Dim gmInfo As Core.EntityObjects.CLS_gMaestraInfo = gMaestraBal.GetEntityObjectsByUUID(aUUIDS(contador))

                            Dim FileNamePDF As String
                            ' An empty naming pattern uses the default overload of
                            ' GetMaestraOutputFileName; otherwise the pattern is applied. Either
                            ' way ".PDF" is appended.
                            If String.IsNullOrEmpty(strCadena) Then
                                FileNamePDF = String.Concat(gMaestraBal.GetMaestraOutputFileName(infoMaestra), ".PDF")
                            Else
                                FileNamePDF = String.Concat(gMaestraBal.GetMaestraOutputFileName(infoMaestra, strCadena), ".PDF")
                            End If

                            Dim rlpath As String = IO.Path.Combine(SaveFileDirectory, FileNamePDF)

                            If Not oReportResult Is Nothing AndAlso oReportResult.Id > 0 Then
                                ' The .rpt file is resolved under the RPT folder of the current
                                ' directory. The report receives one record id as @gMaestraIds, is
                                ' exported to PDF at the chosen path, and is disposed by Using. A
                                ' report without a positive Id writes no file, but the success
                                ' message still follows.
                                Dim rptPath As String = ReportBal.GetRPTFilePath(IO.Path.Combine(Environment.CurrentDirectory, "RPT"), oReportResult.Id)
                                Dim Params As New System.Collections.Hashtable
                                Params.Add("@gMaestraIds", gmInfo.ID.ToString)
                                Using rptReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = LORVAVEX.MINETRA.WinForms.eBook.CLS_Report.LoadRPT(rptPath, Params, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                                    rptReport.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, rlpath)
                                End Using
                            End If

                        Next

                        MessageBox.Show(String.Concat("Archivo(s) PDF guardado(s) correctamente en: ", SaveFileDirectory), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Descargar PDF Cancelado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Concat(ex.Message, vbCrLf, ex.StackTrace), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        Private Sub PerformePagosProveedoresSubset()

            ' Fetches or creates the generic payments subset for id 0 and type "Proveedores", then
            ' follows the same lazy-load and show steps as the other subsets.
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.Complementos.CLS_RecepcionPagosBAL).GetOrCreateSubsetGenericPagosProveedoresClientes(0, "Proveedores")

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()

        End Sub


        Private Sub PerformePagosClientesSubset()

            ' Same as the supplier payments subset, but for type "Clientes".
            Dim Subset As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = (New Core.BusinessLayer.Complementos.CLS_RecepcionPagosBAL).GetOrCreateSubsetGenericPagosProveedoresClientes(0, "Clientes")

            Dim SubsetBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            If IsNothing(Subset.Processes) Then
                Subset.Processes = SubsetBAL.GetSubsetProcessList(Subset.Id)
            End If

            Dim FrmPrint As New MINETRA.WinForms.eBOOK.Forms.xEBC560013(Subset)
            FrmPrint.AllowEditLayout = True
            FrmPrint.ShowDialog()

        End Sub

        Private Sub PerformeGenerarTXTNomina()

            Dim FrmGenerarTXT As New MINETRA.Satelites.Zalrevik.Forms.PayrollTxtExportForm
            ' PerformForm disposes the export form once it closes.
            PerformForm(FrmGenerarTXT)

        End Sub

        Private Sub GeneralImportBULK(Optional ByVal Sucursal As String = "")

            Dim ImportForm = New MINETRA.Satelites.Zalrevik.Forms.BulkXmlImportForm
            ' An empty branch leaves SucursalParam at the form's default.
            If Sucursal <> "" Then
                ImportForm.SucursalParam = Sucursal
            End If


            PerformForm(ImportForm)
        End Sub

        Private Sub PerformReporteComprobantes(ByVal Satellite As String)
            If String.IsNullOrEmpty(Satellite) = False Then
                Dim Frm As New MINETRA.Satelites.Zalrevik.Forms.xGDC300010
                ' "0" selects the Zalrevik satellite and "1" AuditaNET. Any other non-empty value
                ' leaves CurrentSatellite at the form's default.
                If Satellite = "0" Then
                    Frm.CurrentSatellite = Forms.xGDC300010.SatelliteType.Zalrevik
                End If
                If Satellite = "1" Then
                    Frm.CurrentSatellite = Forms.xGDC300010.SatelliteType.AuditaNET
                End If
                PerformForm(Frm)
            Else
                MessageBox.Show("No se recibieron todos los parámetros necesarios", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub

        Private Sub VerifySelectedProject(ByVal IdProject As Integer)
            ' Ids of zero or below are ignored and leave the current configuration in place.
            If IdProject > 0 Then
                If String.IsNullOrEmpty(IdProject) = False Then
                    Dim ProjectBAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    ' The project is looked up by id in Projects.sys. When none is found, a
                    ' message names the id and the configuration stays unchanged.
                    Dim ProjectInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = ProjectBAL.GetProjectFromSys(IdProject)

                    If ProjectInfo Is Nothing Then
                        MessageBox.Show(String.Format("No fue posible encontrar al proyecto [{0}] especificado en el Projects.sys", IdProject))
                        Exit Sub
                    Else
                        ' The whole global CONFIG object is replaced, so values set on it earlier,
                        ' such as the SINF connection strings, are lost. The CONN_STRING fields
                        ' are then copied from the new object's connection strings, and
                        ' CLAVE_SISTEMA comes from the SystemName resource.
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG = ProjectBAL.GetConnectionStringsObject(ProjectInfo)
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_SIST = LORVAVEX.PROCNASA.GLOBAL.CONFIG.EstuderConnectionString
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_PASS = LORVAVEX.PROCNASA.GLOBAL.CONFIG.PassConnectionString
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_BOOK = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CLAVE_SISTEMA = My.Resources.SystemName
                        ' A failed connection test only shows a message. The new configuration
                        ' stays in place, and the caller goes on to open its form.
                        Dim VALIDA As Boolean = PROCNASA.DataAccess.SqlHelper.VerifyDatabaseConnection(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                        If VALIDA = False Then
                            MessageBox.Show(String.Format("No fue posible contectarse al proyecto especificado: {0}", IdProject))
                        End If
                    End If
                End If
            End If
        End Sub

        Private Sub VerifySelectedProject(ByVal paramList As List(Of String))
            If Not paramList Is Nothing AndAlso paramList.Count > 0 Then
                ' Only the first parameter containing "[ProjectId=" counts, and the id is its
                ' first run of digits: "[ProjectId=12]" gives 12. With no such parameter, nothing
                ' changes.
                Dim projectIdParam As String = paramList.Find(Function(x) x.Contains("[ProjectId="))
                Dim IdProject As String = String.Empty
                If Not String.IsNullOrEmpty(projectIdParam) Then
                    IdProject = Text.RegularExpressions.Regex.Match(projectIdParam, "\d+").Value
                End If
                ' IsNumeric also accepts digit runs too large for Int32, and Convert.ToInt32 then
                ' throws an OverflowException to the caller; eleven nines is one example.
                If Not String.IsNullOrEmpty(IdProject) AndAlso IsNumeric(IdProject) AndAlso Convert.ToInt32(IdProject) > 0 Then
                    Dim ProjectBAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                    Dim ProjectInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = ProjectBAL.GetProjectFromSys(CInt(IdProject))

                    If ProjectInfo Is Nothing Then
                        MessageBox.Show(String.Format("No fue posible encontrar al proyecto [{0}] especificado en el Projects.sys", IdProject))
                        Exit Sub
                    Else
                        ' Same configuration swap and connection test as the Integer overload.
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG = ProjectBAL.GetConnectionStringsObject(ProjectInfo)
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_SIST = LORVAVEX.PROCNASA.GLOBAL.CONFIG.EstuderConnectionString
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_PASS = LORVAVEX.PROCNASA.GLOBAL.CONFIG.PassConnectionString
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_BOOK = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                        LORVAVEX.PROCNASA.GLOBAL.CONFIG.CLAVE_SISTEMA = My.Resources.SystemName
                        Dim VALIDA As Boolean = PROCNASA.DataAccess.SqlHelper.VerifyDatabaseConnection(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                        If VALIDA = False Then
                            MessageBox.Show(String.Format("No fue posible contectarse al proyecto especificado: {0}", IdProject))
                        End If
                    End If
                End If
            End If
        End Sub

        Private Sub PerformServerConfig()

            Try

                ' Any error while opening the form is shown as a warning here rather than passed
                ' on.
                Dim oFrmImport As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.LayoutImportConfigForm
                oFrmImport.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(String.Format(String.Format("PerformServerConfig: {0}", ex.Message)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

        Private Sub PerformBDtoBDImport()

            Try
                ' At least one parameter is required. Only exactly 1 means automatic, so "2" runs
                ' in normal mode. A non-numeric value throws in CInt, and the Catch shows it.
                If (Me.ParameterList Is Nothing OrElse Me.ParameterList.Count <= 0) Then
                    MessageBox.Show("No se recibió el parámetro correcto: 0-Normal, 1-Automático", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim IsAutomatic As Boolean = False
                If Not Me.ParameterList Is Nothing Then
                    IsAutomatic = CInt(Me.ParameterList(0)) = 1
                End If

                Dim oFrmImport As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.InvoiceImportForm2
                oFrmImport.IsAutomatic = IsAutomatic
                oFrmImport.ShowDialog()

            Catch ex As Exception
                MessageBox.Show(String.Format(String.Format("PerformBDtoBDImport: {0}", ex.Message)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        End Sub


        Private Sub PerformServerConfigXml()

            Try

                Dim oFrmImport As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.xGDC460010
                oFrmImport.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(String.Format(String.Format("PerformServerConfigXml: {0}", ex.Message)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

        Private Sub PerformImportFromBdXml()
            Try

                ' Two parameters are required: the mode and ServerConfigId. Here any non-zero mode
                ' counts as automatic, unlike PerformBDtoBDImport, so "2 5" runs automatically
                ' against server configuration 5.
                If (Me.ParameterList Is Nothing OrElse Me.ParameterList.Count <= 1) Then
                    MessageBox.Show("No se recibieron los parámetro correcto: <0-Normal, 1-Automático> <ServerConfigId>", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim oFrmImport As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.XmlImportForm
                oFrmImport.GetXmlFromBD = True
                ' Both CInt calls throw on non-numeric text, and the Catch below shows that error
                ' as a warning.
                oFrmImport.IsAutomatic = CInt(Me.ParameterList(0)) <> 0
                oFrmImport.ServerConfigId = CInt(Me.ParameterList(1))
                oFrmImport.ShowDialog()

            Catch ex As Exception
                MessageBox.Show(String.Format(String.Format("PerformBDtoBDImport: {0}", ex.Message)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub


        Private Sub PerformImportFail()
            Try

                ' Errors are shown in a warning box instead of reaching PerformOption's handler.
                Dim FrmComproImportadosFAIL As New Forms.xGDC360010
                FrmComproImportadosFAIL.ShowDialog()

            Catch ex As Exception
                MessageBox.Show(String.Format(String.Format("PerformImportFail: {0}", ex.Message)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub
        Private Sub PerformImportVirtual()

            Dim xform As New Forms.ImportConfigEditForm
            xform.IdConf = 0
            xform.ShowDialog()

        End Sub
        Private Sub PerformCatalogoImportVirtual()

            Dim frm As New Forms.ImportVirtualBookConfigForm
            frm.ShowDialog()

        End Sub


        Public Sub performCube(ByVal CuboName As String)

            Dim CubeWinform As New MINETRA.WinForms.eBook.CLS_OLAPCube
            Dim o_Cube As New MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_OLAPCubeInfo
            o_Cube.Name = CuboName

            Dim CubeBAL As New MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_OLAPCube
            Dim l_Cube As New List(Of MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_OLAPCubeInfo)
            ' Cubes are found by name, and the first one with a positive Id is opened. If none has
            ' a positive Id, the search object itself stays in o_Cube and its Id is what gets
            ' passed. A Nothing or empty result opens nothing.
            l_Cube = CubeBAL.FindBy(o_Cube)

            If Not l_Cube Is Nothing AndAlso l_Cube.Count > 0 Then
                For Each I As MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_OLAPCubeInfo In l_Cube
                    If I.Id > 0 Then
                        o_Cube = I
                        Exit For
                    End If
                Next
                CubeWinform.OlapCubeId = o_Cube.Id
                CubeWinform.PerformOlapCube()
            End If
        End Sub

        Public Sub performDashBoardEmpresaVsSATAnual()

            Dim strTypesVouchers As String = String.Empty

            Dim PermissionBAL As New MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_PermissionBAL
            Dim ObjPermissionsAudita As PROCNASA.Classes.CLS_PERMISOS = PermissionBAL.GetUserPermissionsOverZalrevik
            ' Permission flags 2, 3 and 4 add Clientes, Proveedores and Recibos de Nómina, in that
            ' order and comma-separated; flags 2 and 4 give "Clientes,Recibos de Nómina". With no
            ' flag set, or no permissions object, the user is told and nothing opens.
            If ObjPermissionsAudita IsNot Nothing Then
                If ObjPermissionsAudita.Item(2) Then
                    strTypesVouchers += If(Not String.IsNullOrEmpty(strTypesVouchers), ",Clientes", "Clientes")
                End If
                If ObjPermissionsAudita.Item(3) Then
                    strTypesVouchers += If(Not String.IsNullOrEmpty(strTypesVouchers), ",Proveedores", "Proveedores")
                End If
                If ObjPermissionsAudita.Item(4) Then
                    strTypesVouchers += If(Not String.IsNullOrEmpty(strTypesVouchers), ",Recibos de Nómina", "Recibos de Nómina")
                End If
            End If

            If String.IsNullOrEmpty(strTypesVouchers) Then
                MessageBox.Show("No tiene permisos para ver algún tipo de comprobante.", "Inforamción", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim parameters As New DevExpress.XtraEditors.XtraInputBoxArgs()
            parameters.Caption = "Parámetros"
            parameters.Prompt = "Seleccione el año a mostrar"

            Dim DEditor As New DevExpress.XtraEditors.DateEdit
            ' The editor is masked to show only the year. The chosen value is converted to a date,
            ' and only its Year is used.
            DEditor.Properties.Mask.EditMask = "yyyy"
            DEditor.Properties.VistaCalendarViewStyle = CType(8, DevExpress.XtraEditors.VistaCalendarViewStyle)

            parameters.Editor = DEditor
            Dim result As Object = DevExpress.XtraEditors.XtraInputBox.Show(parameters)
            Dim Param As New Hashtable
            Dim Y_list As New ArrayList

            ' Cancelling the input box returns Nothing, and the dashboard is skipped.
            If Not result Is Nothing Then
                Dim year As Integer = Convert.ToDateTime(result).Year

                ' The dashboard reads its arguments by position: the year, then the voucher types,
                ' then the user's initials.
                Y_list.Add(year.ToString)
                Y_list.Add(strTypesVouchers)
                Y_list.Add(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Iniciales)

                Dim dashBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_DashboardBAL
                Dim dash As New LORVAVEX.MINETRA.WinForms.eBOOK.CLS_DashboardReal
                dash.PerformDashboard(dashBal.GetId("eDash_EmpresaVsSATAnual"), Y_list)
            End If

        End Sub

        Private Sub PerformVerPDFfactura(ByVal UUID As String, ByVal satellite As Integer)
            Dim ps As New Process()
            ps.StartInfo.FileName = Path.Combine(System.Windows.Forms.Application.StartupPath, "AuditaNET.exe")
            ' The UUID and satellite are inserted as they are, unquoted, after the VERFACTURA key.
            ' This launch sets no working directory, unlike GAW; the window is hidden and the call
            ' waits for exit.
            ps.StartInfo.Arguments = String.Format("{0} {1} VERFACTURA {2} {3}", QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login), QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Password), UUID, satellite)
            ps.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ps.Start()
            ps.WaitForExit()
        End Sub

        Private Sub PerformImportScript()

            Try

                Using FrmImportScript As New Forms.xGDC430010
                    FrmImportScript.ShowDialog()
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format(String.Format("PerformImportScript: {0}", ex.Message)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub


        Private Sub PerformConfigMultiEmpresa()

            Try

                Dim oFrmconfigMultiEmpresa As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.WebServiceCredentialsForm
                oFrmconfigMultiEmpresa.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(String.Format(String.Format("PerformServerConfigXml: {0}", ex.Message)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

        Private Sub performExportarXML(ByVal UUID As String)
            Dim ps As New Process()
            ps.StartInfo.FileName = Path.Combine(System.Windows.Forms.Application.StartupPath, "AuditaNET.exe")
            ' Delegates to the sibling executable with the EXPORTARXMLPAGOS key, which is also a
            ' key this class dispatches. The UUID list goes in unquoted, and this thread waits for
            ' the child to exit.
            ps.StartInfo.Arguments = String.Format("{0} {1} EXPORTARXMLPAGOS {2}", QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login), QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Password), UUID)
            ps.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ps.Start()
            ps.WaitForExit()
        End Sub

        Private Sub performExportarPDF(ByVal UUID As String)
            Dim ps As New Process()
            ps.StartInfo.FileName = Path.Combine(System.Windows.Forms.Application.StartupPath, "AuditaNET.exe")
            ' Same delegation as performExportarXML, but with the EXPORTARPDFPAGOS key.
            ps.StartInfo.Arguments = String.Format("{0} {1} EXPORTARPDFPAGOS {2}", QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login), QuoteArgument(LORVAVEX.PROCNASA.GLOBAL.gUsuario.Password), UUID)
            ps.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ps.Start()
            ps.WaitForExit()
        End Sub


        Private Sub ImportarArchivoCSV()
            ' The importer is built with an empty string argument.
            Dim objFields As New Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL("")

            Try
                ' The success message appears only when ImportarCSV returns without throwing.
                ' Failures are shown as a warning and are not passed on.
                objFields.ImportarCSV()
                MessageBox.Show("Proceso Finalizado Correctamente", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception

                MessageBox.Show(String.Format("ImportarArchivoCSV: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End Try

        End Sub


    End Class


End Namespace
