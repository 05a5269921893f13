Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Xunit

''' <summary>One test a job: each option, run through CLS_MenuOption as the ribbon and the command line run it, reaches its screen without an error
''' (GAA, GAB, GAC, GAI, GAJ, GBD, GBG, GBH, GJR and GKC have tests of their own; GAZ, IMPORTTH and the permission and parameter checks are below).</summary>
Public Class OptionTests

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so this setup runs before every
    ''' test: StartProgram with the "FormsTests" name first, then ConfigureImports.
    ''' </summary>
    Public Sub New()
        StartProgram("FormsTests")
        ConfigureImports()
    End Sub

    ''' <summary>The windows an option showed, with no error message among them.</summary>
    Friend Shared Function RunClean(ByVal Code As String, Optional ByVal Act As Func(Of Form, Boolean) = Nothing, Optional ByVal Parameters As String() = Nothing) As DialogWatcher
        ' Code, Act and Parameters go straight to RunOption, and only the Seen list of its result
        ' is inspected here.
        Dim run = RunOption(Code, Act, Parameters)
        ' The joined list becomes the failure message, so a failed check shows every window the
        ' option produced, in order.
        Dim seen = String.Join(" || ", run.Seen)
        ' An entry counts as an error if it names CheckAndPerformAppParams, mentions Exception,
        ' holds a stack-trace style " at " (spaces on both sides, so words merely containing "at"
        ' don't match) or says "no existe".
        Assert.False(run.Seen.Any(Function(s) s.Contains("CheckAndPerformAppParams") OrElse s.Contains("Exception") OrElse s.Contains(" at ") OrElse s.Contains("no existe")), Code & ": " & seen)
        ' The watcher is returned only after the error check has passed, so callers can assert on
        ' particular windows knowing none of them was an error.
        Return run
    End Function

    ''' <summary>
    ''' Each row pairs an option code with the window it must open; a bare type name accepts any
    ''' title, while a value already holding "|" fixes the start of the title too.
    ''' </summary>
    <Theory>
    <InlineData("GAD", "ZalrevikImportForm")>
    <InlineData("GAE", "xGDC120010")>
    <InlineData("GAG", "xGDC130010")>
    <InlineData("GAK", "AnnualSummaryForm")>
    <InlineData("GAL", "xEBC560013")>
    <InlineData("GAM", "xEBC560013")>
    <InlineData("GAN", "xEBC560013")>
    <InlineData("GAO", "xEBC560013")>
    <InlineData("GAP", "xEBC560013")>
    <InlineData("GAQ", "xEBC560013")>
    <InlineData("GAT", "GroupsListForm")>
    <InlineData("GAU", "xGDC250010")>
    <InlineData("GAV", "InvoiceImportForm")>
    <InlineData("GAV2", "xGDC110113")>
    <InlineData("GBA", "xEBC560013")>
    <InlineData("GBB", "xEBC560013")>
    <InlineData("GBC", "PayrollTxtExportForm")>
    <InlineData("GBI", "LayoutImportConfigForm")>
    <InlineData("GBK", "xGDC460010")>
    <InlineData("GBM", "xGDC360010")>
    <InlineData("GCM", "WebServiceCredentialsForm")>
    <InlineData("GIM", "ComprobanteImportForm")>
    <InlineData("GIWS", "CfdiImportForm2")>
    <InlineData("GIWT", "ImportConfigEditForm")>
    <InlineData("GIWU", "ImportVirtualBookConfigForm")>
    <InlineData("GJB", "xGDC390010")>
    <InlineData("GJI", "xGDC420010")>
    <InlineData("GJK", "xGDC430010")>
    <InlineData("GJL", "xGDC460010")>
    <InlineData("GJM", "DatabaseMigrationForm")>
    <InlineData("GJP", "DiotThirdPartyAccountsForm")>
    <InlineData("GJR2", "DiotReportForm")>
    <InlineData("GJS", "xGDC220010")>
    <InlineData("GJT", "xGDP110010")>
    <InlineData("GJV", "DiotSettingsForm")>
    <InlineData("GJZ", "xGDC450011")>
    <InlineData("GKA", "ExternalTableConfigForm")>
    <InlineData("CONFIGIMPORTTH", "ImportConfigurationForm")>
    <InlineData("GJW", "ImportInvoicesForm")>
    <InlineData("GAX", "ReportGridForm|Recibos de nómina duplicados")>
    <InlineData("GAY", "ReportGridForm|Recibos de nómina")>
    <InlineData("GJ", "ReportGridForm|Ventas por cliente 80-20")>
    <InlineData("GJA", "ReportGridForm|Compras por proveedor 80-20")>
    <InlineData("GJC", "ReportGridForm|Compras por producto 80-20")>
    <InlineData("GJD", "ReportGridForm|Ingresos contra egresos por mes")>
    <InlineData("GJE", "ReportGridForm|Ventas por producto 80-20")>
    <InlineData("GJF", "ReportGridForm|Productos por año")>
    <InlineData("GJG", "XtraForm|Resumen anual de clientes y proveedores")>
    Public Sub Option_OpensItsScreen(ByVal Code As String, ByVal Screen As String)
        Dim run = RunClean(Code)
        ' For example, "GAE" with "xGDC120010" becomes the prefix "xGDC120010|", so a type named
        ' xGDC120010Other won't match; "GAX" with "ReportGridForm|Recibos de nómina duplicados" is
        ' used unchanged.
        Assert.True(run.Seen.Any(Function(s) s.StartsWith(If(Screen.Contains("|"), Screen, Screen & "|"))), Code & ": " & String.Join(" || ", run.Seen))
    End Sub

    <Fact>
    Public Sub PermissionChecks_RefuseTheOptionsToAUserWithoutThem()
        ' The global user is kept so the Finally block can put it back, keeping the permissionless
        ' user swapped in below out of other tests that share this global.
        Dim demo = LORVAVEX.PROCNASA.GLOBAL.gUsuario
        Try
            ' A user with no permissions over Zalrevik, outside the groups and posts that may add users.
            LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.Login = "nobody", .GroupId = 1, .Puesto = 1}
            ' With that user, GAX must show a single refusal message instead of its report grid.
            Dim payroll = RunClean("GAX")
            ' Comparing the whole array proves the refusal is the only window, not one among
            ' several.
            Assert.Equal({"MessageBoxForm|Reportes|No posee permisos para Nóminas"}, payroll.Seen.ToArray())
            ' Single() also fails if the option showed zero or several windows, so each of these
            ' lines proves the refusal took the screen's place.
            Assert.Contains("No posee permisos para Proveedores", RunClean("GBA").Seen.Single())
            Assert.Contains("No posee permisos para Clientes", RunClean("GBB").Seen.Single())
            Assert.Contains("no posee permisos para agregar usuarios", RunClean("GJI").Seen.Single())
        Finally
            ' Restored in Finally so the original user returns even when an assertion above
            ' throws.
            LORVAVEX.PROCNASA.GLOBAL.gUsuario = demo
        End Try
    End Sub

    <Fact>
    Public Sub OptionsThatNeedParameters_SayWhichWhenTheyLackThem()
        ' Each option, run with no parameters, must show exactly one message saying what it
        ' expected: a mode list, a server configuration id placeholder, or a complaint tagged with
        ' the option's own name.
        Assert.Contains("0-Normal, 1-Automático", RunClean("GBJ").Seen.Single())
        Assert.Contains("<ServerConfigId>", RunClean("GBL").Seen.Single())
        Assert.Contains("[SINF_ZALREVIK], no recibí parámetros completos", RunClean("SINF_ZALREVIK").Seen.Single())
    End Sub

    ''' <summary>EXPORTLINEAL with no date and no RFC exports nothing and ends without an error.</summary>
    <Fact>
    Public Sub EXPORTLINEAL_WithoutParameters_EndsWithoutAnError()
        ' An empty Seen means no window at all appeared, not even an informational one, which is
        ' stricter than RunClean's error check.
        Assert.Empty(RunClean("EXPORTLINEAL").Seen)
    End Sub

    <Fact>
    Public Sub GAZ_ListsTheOptionCodes_AndTellsAKnownOneFromAnUnknownOne()
        ' list stays Nothing unless the callback finds a ParametersForm whose grid source is a
        ' DataTable; the NotNull check after the run catches either failure.
        Dim list As DataTable = Nothing
        RunClean("GAZ", Function(f)
                            ' The callback returns False for every form, the value the other tests
                            ' return for windows they leave alone; it only copies the grid's
                            ' source.
                            If f.GetType().Name = "ParametersForm" Then list = TryCast(Field(Of Object)(f, "ParamGridControl").DataSource, DataTable)
                            Return False
                        End Function)
        Assert.NotNull(list)
        ' Trim keeps the comparison free of any padding stored in the Parameter column.
        Dim codes = list.Rows.Cast(Of DataRow).Select(Function(r) r("Parameter").ToString().Trim()).ToList()
        Assert.Contains("GAA", codes)
        Assert.Contains("GAZ", codes)
        ' Only the flag written into exist is checked; the value GetParametrosZalrevik returns is
        ' discarded.
        Dim exist As Boolean
        LORVAVEX.MINETRA.Satelites.Zalrevik.Classes.CLS_MenuOption.GetParametrosZalrevik("GAB", exist)
        Assert.True(exist)
        ' exist is still True from the GAB call, so this check only passes if the call for an
        ' unknown code actively clears it.
        LORVAVEX.MINETRA.Satelites.Zalrevik.Classes.CLS_MenuOption.GetParametrosZalrevik("NOEXISTE", exist)
        Assert.False(exist)
    End Sub

    ''' <summary>GAU runs a group's posting process once: a second click finds the group's vouchers already posted.</summary>
    <Fact>
    Public Sub GAU_PostsAGroupOnce_WhenClickedAgain()
        ' A GUID in "N" format (32 hex digits, no hyphens) makes the group name unique across runs
        ' on the same database; the value Save returns serves as the group id below.
        Dim group = New CLS_AgrupacionesBAL().Save(New CLS_AgrupacionesInfo With {.Nombre = "Gastos " & Guid.NewGuid().ToString("N"), .Origen = "Proveedores", .TipoComprobante = "ingreso"})
        ' One supplier invoice for March 2031 is tied to the group, giving the screen a single
        ' voucher to post for that period.
        Call New CLS_gMaestraBAL().Save(New CLS_gMaestraInfo With {
            .uuid = Guid.NewGuid().ToString().ToUpper, .Origen = "Proveedores", .TipoComprobante = "ingreso", .Año = 2031, .Mes = "Marzo", .Total = 1160, .AgrupacionId = group,
            .RFCEmisor = "AAA010101AAA", .RFCReceptor = "BBB010101BBB", .FechaFacturacion = New Date(2031, 3, 15), .FechaTimbrado = New Date(2031, 3, 15)})
        ' The group gets an enabled report button for GetComprasAnual_Zalrevik; the final
        ' assertion counts the ReportGridForm windows this test expects from it.
        Call New CLS_Button().Save(New CLS_ButtonInfo With {
            .IdConfiguracion = group, .ProgramName = "Zalrevik", .ProgramSectionName = "Reportes", .Prompt = "Póliza", .Enabled = True,
            .ProcessType = CLS_ButtonInfo.eType.PerformElement,
            .MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.Report,
            .OptionTypeId = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL().GetReport("GetComprasAnual_Zalrevik").Id})
        Dim run = RunClean("GAU", Function(f)
                                      ' Only the xGDC250010 screen is driven; every other window
                                      ' gets False.
                                      If f.GetType().Name <> "xGDC250010" Then Return False
                                      Field(Of DevExpress.XtraEditors.SpinEdit)(f, "AnioSpinEdit").EditValue = 2031
                                      ' Index 2 is the third entry of the month list, matching the
                                      ' invoice's March; the year matches its 2031.
                                      Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "MonthComboBoxEdit").SelectedIndex = 2
                                      ' The clicks are queued with BeginInvoke so they run after
                                      ' this callback has returned True.
                                      f.BeginInvoke(New Action(Sub()
                                                                   Field(Of DevExpress.XtraEditors.SimpleButton)(f, "SearchSimpleButton").PerformClick()
                                                                   ' The first click posts the group; the second must
                                                                   ' find its vouchers already posted and show no
                                                                   ' second report.
                                                                   Field(Of DevExpress.XtraBars.BarButtonItem)(f, "BarButtonItem1").PerformClick()
                                                                   Field(Of DevExpress.XtraBars.BarButtonItem)(f, "BarButtonItem1").PerformClick()
                                                                   ' Closing the form ends the run so RunClean can
                                                                   ' return its windows.
                                                                   f.Close()
                                                               End Sub))
                                      Return True
                                  End Function)
        ' Exactly one report window across both clicks shows that the second click didn't post
        ' again.
        Assert.Equal(1, run.Seen.Where(Function(s) s.StartsWith("ReportGridForm|")).Count())
    End Sub

    ''' <summary>GAD's group screen saves a group whose invoices were all deleted from its grid: they leave the group.</summary>
    <Fact>
    Public Sub GAD_GroupScreen_SavesAGroupWithEveryInvoiceDeleted()
        ' The uppercased GUID is the invoice's uuid, and its first eight characters make the group
        ' name unique.
        Dim u = Guid.NewGuid().ToString().ToUpper
        Dim invoice As New CLS_gMaestraInfo With {.uuid = u, .Origen = "Proveedores", .TipoComprobante = "ingreso", .Año = 2031, .Mes = "Marzo", .Total = 1160,
            .RFCEmisor = "AAA010101AAA", .RFCReceptor = "BBB010101BBB", .FechaFacturacion = New Date(2031, 3, 15), .FechaTimbrado = New Date(2031, 3, 15)}
        Call New CLS_gMaestraBAL().Save(invoice)
        ' The group row is inserted directly into gGruposNombre with the system connection string,
        ' and the id it returns is used for the rest of the test.
        Dim groupId = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.Functions.InsertinBook("gGruposNombre",
            New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Nombre", "Grupo " & u.Substring(0, 8))}, Nothing, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        ' Month 3 and year 2031 match the invoice's period and the MesProceso and AnioProceso the
        ' form receives below.
        Call New CLS_GruposNombresBAL().GrabaMesAnioGrupo(groupId, 3, 2031)
        Dim grouped As New CLS_GruposComprobantesBAL
        ' This membership row is what the final assertion expects to be gone after the save.
        grouped.Save(New CLS_GruposComprobantesInfo With {.GruposNombreId = groupId, .gMaestraId = invoice.ID, .UUID = u, .Mes = "Marzo", .Año = 2031, .RFC = invoice.RFCEmisor, .Monto = invoice.Total})
        Dim watcher As New DialogWatcher(Function(f)
                                             If TypeOf f IsNot LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.GroupCreationForm Then Return False
                                             ' Only GroupCreationForm is handled; its name lookup
                                             ' is set to the new group's id.
                                             Field(Of DevExpress.XtraEditors.LookUpEdit)(f, "NombreTextEdit").EditValue = groupId
                                             f.BeginInvoke(New Action(Sub()
                                                                          Dim delete = Field(Of DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit)(f, "DeleteRepositoryItemButtonEdit")
                                                                          ' A repository item has no click of its own, so an
                                                                          ' editor is created from it and its first button is
                                                                          ' pressed to delete the grid row.
                                                                          CType(delete.CreateEditor(), DevExpress.XtraEditors.ButtonEdit).PerformClick(delete.Buttons(0))
                                                                          ' Saving right after the delete stores the group
                                                                          ' with no invoices, which is the case under test.
                                                                          Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SaveBarButtonItem").PerformClick()
                                                                      End Sub))
                                             Return True
                                         End Function)
        ' The watcher's Using surrounds the dialog, so the watcher is live for the whole
        ' ShowDialog call and disposed after it.
        Using watcher
            ' The form is built directly rather than through an option code, with the invoice list
            ' and the March 2031 period it works on.
            Using f As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.GroupCreationForm With {.gMaestraList = New List(Of CLS_gMaestraInfo) From {invoice}, .MesProceso = 3, .AnioProceso = 2031}
                f.ShowDialog()
            End Using
        End Using
        Assert.True(watcher.Saw("Grupo grabado correctamente."), String.Join(" || ", watcher.Seen))
        ' Nothing returned for the group id means no membership row remains after saving it empty.
        Assert.Null(grouped.GetEntityObjectByGroupId(groupId))
    End Sub

    <Fact>
    Public Sub GAZ_ExportsTheList_ToAnXlsxNamedInCapitals()
        ' Ticks make the name unique per run; the upper-case ".XLSX" is both what gets typed into
        ' the dialog and what the final check looks for.
        Dim file = IO.Path.Combine(Environment.CurrentDirectory, "Parametros" & Date.Now.Ticks & ".XLSX")
        Dim run = RunClean("GAZ", Function(f)
                                      Select Case f.GetType().Name
                                          Case "ParametersForm"
                                              ' The export click and the close are queued to run
                                              ' after the callback returns.
                                              f.BeginInvoke(New Action(Sub()
                                                                           Field(Of DevExpress.XtraBars.BarButtonItem)(f, "ExportToExelBarButtonItem").PerformClick()
                                                                           f.Close()
                                                                       End Sub))
                                          Case "DialogForm"
                                              ' The path is typed into whichever control has
                                              ' focus, so this relies on the dialog's file name
                                              ' box being focused when it opens.
                                              f.ActiveControl.Text = file
                                              f.AcceptButton.PerformClick()
                                          Case Else
                                              Return False
                                      End Select
                                      ' Both handled form types return True; any other form falls
                                      ' to False.
                                      Return True
                                  End Function)
        ' The file existing at the exact typed path shows the export wrote where it was told,
        ' under its capitalised extension.
        Assert.True(IO.File.Exists(file), String.Join(" || ", run.Seen))
    End Sub

    <Fact>
    Public Sub IMPORTTH_WithoutImportConfiguration_OffersTheConfigurationScreen()
        Dim run = RunClean("IMPORTTH")
        ' With no import configuration, the first window must be the prompt to configure, and the
        ' second the configuration screen, so the order of Seen is part of the check.
        Assert.Contains("Configure los parametros de importacion", run.Seen.First())
        Assert.StartsWith("ImportConfigurationForm|", run.Seen(1))
    End Sub

End Class
