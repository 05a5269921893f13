Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

''' <summary>Options GAI and GAC: the configuration screens save what is typed in them and show it again.</summary>
Public Class ConfigTests

    <Fact>
    Public Sub GAI_SavesTheFoldersTyped_AsOneConfiguration()
        ' The ticks give a catalogue with no configuration stored yet, which the default checks
        ' below rely on.
        StartProgram("FormsConfig" & Date.Now.Ticks)
        Dim dir = Environment.CurrentDirectory
        Dim run = OptionTests.RunClean("GAI", Function(f)
                                                   If f.GetType().Name <> "xGDC140010" Then Return False
                                                   ' The three folders, under the current directory,
                                                   ' are typed into the screen's path editors before
                                                   ' saving.
                                                   Field(Of Control)(f, "ImportErrorPathButtonEdit").Text = IO.Path.Combine(dir, "E")
                                                   Field(Of Control)(f, "ImportProcesedPathButtonEdit").Text = IO.Path.Combine(dir, "P")
                                                   Field(Of Control)(f, "ImportXmlPathButtonEdit").Text = IO.Path.Combine(dir, "X")
                                                   ' Save and Close are queued together with
                                                   ' BeginInvoke, so they run from the form's message
                                                   ' loop after this callback has returned.
                                                   f.BeginInvoke(New Action(Sub()
                                                                                Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SaveBarButtonItem").PerformClick()
                                                                                f.Close()
                                                                            End Sub))
                                                   Return True
                                               End Function)
        Assert.True(run.Saw("Configuración actualizada."), String.Join(" || ", run.Seen))
        Dim saved = New CLS_GeneralConfigBAL().GetGeneralConfig()
        Assert.Equal(IO.Path.Combine(dir, "E"), saved.ImportErrorPath)
        Assert.Equal(IO.Path.Combine(dir, "P"), saved.ImportProcesedPath)
        ' The XML folder is stored as the first of three comma-separated entries, the other two
        ' empty: dir\X is saved as dir\X,,.
        Assert.Equal(IO.Path.Combine(dir, "X") & ",,", saved.ImportXmlPath)
        ' The first save, with no configuration stored before, takes the screen's defaults.
        Assert.Equal({"Fecha de Timbrado", "0"}, {saved.TipoFecha, saved.ImportSource.ToString()})

        ' A second save keeps one configuration, updated.
        OptionTests.RunClean("GAI", Function(f)
                                        If f.GetType().Name <> "xGDC140010" Then Return False
                                        ' Only the error folder changes. The processed folder must
                                        ' keep its earlier value, because the screen loads the
                                        ' stored configuration when it opens.
                                        Field(Of Control)(f, "ImportErrorPathButtonEdit").Text = IO.Path.Combine(dir, "E2")
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SaveBarButtonItem").PerformClick()
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        Dim again = New CLS_GeneralConfigBAL().GetGeneralConfig()
        ' The same Id shows that the second save updated the stored configuration instead of
        ' adding another.
        Assert.Equal(saved.Id, again.Id)
        Assert.Equal(IO.Path.Combine(dir, "E2"), again.ImportErrorPath)
        Assert.Equal(IO.Path.Combine(dir, "P"), again.ImportProcesedPath)
    End Sub

    ''' <summary>
    ''' Walks the control tree depth first and returns the first control with that Name in child
    ''' order, or Nothing when none matches.
    ''' </summary>
    Private Shared Function Find(ByVal Parent As Control, ByVal Name As String) As Control
        For Each c As Control In Parent.Controls
            If c.Name = Name Then Return c
            Dim inner = Find(c, Name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub GAC_SavesTheCompany_AndOpensItAgainAsTheLastDocument()
        StartProgram("FormsCompany" & Date.Now.Ticks, Verify:=False)
        ' No company is stored in the new catalogue before the screen saves one.
        Assert.Null(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo())
        OptionTests.RunClean("GAC", Function(f)
                                        If f.GetType().Name <> "CompanyInfoForm" Then Return False
                                        ' The editors are looked up by control name in the form's
                                        ' tree rather than through the form's fields.
                                        Find(f, "RfcTextEdit").Text = "CCC010101CCC"
                                        Find(f, "RazonSocialTextEdit").Text = "Compañía de prueba"
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SaveBarButtonItem").PerformClick()
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        Dim company = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()
        ' A positive Id shows that the company was stored.
        Assert.True(company.Id > 0)
        Assert.Equal("CCC010101CCC", company.Rfc)
        Assert.Equal("Compañía de prueba", company.RazonSocial)

        Dim shown As String = Nothing
        OptionTests.RunClean("GAC", Function(f)
                                        ' This second run only reads the RFC the screen shows when
                                        ' it opens, and returns False without typing or saving.
                                        If f.GetType().Name = "CompanyInfoForm" Then shown = Find(f, "RfcTextEdit").Text
                                        Return False
                                    End Function)
        ' The RFC saved by the first run must come back on the reopened screen.
        Assert.Equal("CCC010101CCC", shown)
    End Sub

End Class
