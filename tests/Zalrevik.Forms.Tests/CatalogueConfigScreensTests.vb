Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Xunit

''' <summary>The configuration the import screens need: the company (GAC), the outside servers (GBI/GBK), the virtual book's mappings (GIWT) and the companies' projects (GCM).</summary>
Public Class CatalogueConfigScreensTests

    <Fact>
    Public Sub GAV2_WithoutACompany_AsksToConfigureIt_AndTheMainWindowStaysUsable()
        StartProgram("FormsNoCompany" & Date.Now.Ticks)
        ' A visible form stands in for the program's main window; the last assertion checks that
        ' it is still enabled after the option has shown its message.
        Using main As New Form
            main.Show()
            ' AndAlso binds tighter than OrElse, so the callback returns True for the main form.
            ' For a message box not yet answered, it sets the result to No through SetResult and
            ' returns False. The DialogResult.None check makes each box get answered once.
            Dim run = RunOption("GAV2", Function(f) f Is main OrElse DialogWatcher.IsMessageBox(f) AndAlso f.DialogResult = DialogResult.None AndAlso SetResult(f, DialogResult.No))
            ' The text seen during the run is joined into the failure message, so a failing run
            ' shows what appeared instead.
            Assert.True(run.Saw("Configure los datos de la compañia"), String.Join(" || ", run.Seen))
            Assert.True(main.Enabled, String.Join(" || ", run.Seen))
        End Using
    End Sub

    ''' <summary>
    ''' Returns False after assigning the result, so the call can sit at the end of an AndAlso chain
    ''' as a side effect without turning the callback's answer to True.
    ''' </summary>
    Private Shared Function SetResult(ByVal f As Form, ByVal Result As DialogResult) As Boolean
        f.DialogResult = Result
        Return False
    End Function

    <Fact>
    Public Sub GBK_KeepsGBJsSettings_AndGBL_FindsItsOwn()
        ' The ticks give a new catalogue per run, and the same name is chosen later as the
        ' screen's database, so the screen reads the table created below.
        Dim catalog = "FormsExternal" & Date.Now.Ticks
        StartProgram(catalog)
        ConfigureImports()
        ' The table's columns Documento and Emision are the external columns that the mapping grid
        ' further down pairs with the program's own columns.
        Using cn As New SqlConnection(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("CREATE TABLE XmlExternos (Documento NVARCHAR(MAX), Emision DATETIME)", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' GBJ's entry, as option GBI saves it, in the settings file both screens share.
        Dim settings As New CLS_ExternalTable_Info
        ' This entry has Id 1 and key ZalrevikLayoutImport, with another server and table. After
        ' GBK saves, the same Id and key must still be found in the file.
        settings.ServerConfig.Add(New CLS_ExternalTable_InfoServerConfig With {.Id = 1, .Key = "ZalrevikLayoutImport", .Server = "otro", .TableName = "Layout"})
        settings.BindingFields.Add(New CLS_ExternalTable_InfoBindingFields With {.ConfigId = 1, .ConfigKey = "ZalrevikLayoutImport"})
        settings.SaveToFile("ExternalServerConfig.xml")

        ' Server, user and password come from the ZALREVIK_TEST_SQL environment variable, so the
        ' screen connects to the same SQL Server the test uses.
        Dim sql As New SqlConnectionStringBuilder(Environment.GetEnvironmentVariable("ZALREVIK_TEST_SQL"))
        Dim run = OptionTests.RunClean("GBK", Function(f)
                                                  ' Only the xGDC460010 screen is filled; every other
                                                  ' form makes the callback return False without being
                                                  ' touched.
                                                  If f.GetType().Name <> "xGDC460010" Then Return False
                                                  Field(Of Control)(f, "ServerTextEdit").Text = sql.DataSource
                                                  Field(Of Control)(f, "UserTextEdit").Text = sql.UserID
                                                  Field(Of Control)(f, "PasswordTextEdit").Text = sql.Password
                                                  Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "DataBaseComboBoxEdit").EditValue = catalog
                                                  Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "TableNameComboBoxEdit").EditValue = "XmlExternos"
                                                  ' Each row pairs a column name with an external
                                                  ' column of XmlExternos: XML with Documento, and
                                                  ' Fecha with Emision.
                                                  Dim fields As New DataTable
                                                  fields.Columns.Add("Columna")
                                                  fields.Columns.Add("ColumnaExterna")
                                                  fields.Rows.Add("XML", "Documento")
                                                  fields.Rows.Add("Fecha", "Emision")
                                                  Field(Of DevExpress.XtraGrid.GridControl)(f, "FieldNameGridControl").DataSource = fields
                                                  ' BeginInvoke queues the click on the form's message
                                                  ' loop, so it runs after this callback has returned
                                                  ' and all the values above are in place.
                                                  f.BeginInvoke(New Action(Sub() Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SaveBarButtonItem").PerformClick()))
                                                  Return True
                                              End Function)
        Assert.True(run.Saw("Configuración guardada correctamente."), String.Join(" || ", run.Seen))
        ' The entry with Id 1 and key ZalrevikLayoutImport must survive GBK's save to the shared
        ' ExternalServerConfig.xml.
        Assert.True(CLS_InterfazSql_BAL.ConfigExists("ExternalServerConfig.xml", 1, "ZalrevikLayoutImport"))

        ' GBL finds its own server and bindings and opens its import screen.
        Dim gbl = OptionTests.RunClean("GBL", Parameters:={"0", "0"})
        ' GBL must reach its import form rather than stop with the message checked on the next
        ' line.
        Assert.True(gbl.Saw("XmlImportForm"), String.Join(" || ", gbl.Seen))
        Assert.False(gbl.Saw("No es posible continuar"), String.Join(" || ", gbl.Seen))
    End Sub

    <Fact>
    Public Sub GIWT_Remover_RemovesEveryCheckedMapping()
        ' The shared FormsTests catalogue is enough here, because the mappings live only in the
        ' form's own DataTable.
        StartProgram("FormsTests")
        Dim left As String() = Nothing
        OptionTests.RunClean("GIWT", Function(f)
                                         If f.GetType().Name <> "ImportConfigEditForm" Then Return False
                                         ' Each added row holds 0, the name, and the name prefixed
                                         ' with C. The name is what the removal check reads back
                                         ' from Destination_Field.
                                         Dim fields = Field(Of DataTable)(f, "dtFields")
                                         For Each name In {"UUID", "RFC", "FOLIO", "SERIE"}
                                             fields.Rows.Add(0, name, "C" & name)
                                         Next
                                         ' The first and the third are checked.
                                         Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "GridViewFields")
                                         ' SelectRow adds to the selection, so rows 0 and 2 (UUID
                                         ' and FOLIO) are both selected when the button is
                                         ' pressed.
                                         view.SelectRow(0)
                                         view.SelectRow(2)
                                         f.BeginInvoke(New Action(Sub()
                                                                      Field(Of DevExpress.XtraEditors.SimpleButton)(f, "SimpleButtonRemover").PerformClick()
                                                                      ' The rows left are read in the same queued action,
                                                                      ' right after the click and before the form closes,
                                                                      ' and are kept in the outer variable.
                                                                      left = fields.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Destination_Field"))).ToArray()
                                                                      f.Close()
                                                                  End Sub))
                                         Return True
                                     End Function)
        ' Removing the first and third of UUID, RFC, FOLIO and SERIE leaves RFC and SERIE, in
        ' their original order.
        Assert.Equal({"RFC", "SERIE"}, left)
    End Sub

    <Fact>
    Public Sub GCM_Eliminar_InASortedList_RemovesTheSelectedCompany()
        StartProgram("FormsTests")
        ' The three RFCs get ProjectId 1, 2 and 3, from the zero-based index plus one.
        LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.WebServiceCredentialsForm.GuardarConfiguracionMultiempresa(
            {"AAA010101AAA", "BBB010101BBB", "CCC010101CCC"}.Select(Function(r, i) New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.EmpresaProjectConfig With {.RFC = r, .ProjectId = i + 1}).ToList())
        OptionTests.RunClean("GCM", Function(f)
                                        If f.GetType().Name <> "WebServiceCredentialsForm" Then Return False
                                        ' On the Multiempresa tab, sorted by RFC descending, the first row shown is CCC.
                                        Field(Of DevExpress.XtraTab.XtraTabControl)(f, "XtraTabControl1").SelectedTabPage = Field(Of DevExpress.XtraTab.XtraTabPage)(f, "MultiempresaXtraTabPage")
                                        Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "ProjectsGridView")
                                        view.Columns("RFC").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                                        ' Row handle 0 is the first row of the sorted view, while
                                        ' index 0 of the saved list is AAA. The delete must
                                        ' therefore act on the focused row as displayed.
                                        view.FocusedRowHandle = 0
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraEditors.SimpleButton)(f, "DeleteSimpleButton").PerformClick()
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        ' Sorting the remaining RFCs makes the check independent of the stored order; only CCC
        ' must be gone.
        Assert.Equal({"AAA010101AAA", "BBB010101BBB"}, LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.WebServiceCredentialsForm.CargarConfiguracionMultiempresa().Select(Function(c) c.RFC).OrderBy(Function(r) r))
    End Sub

End Class
