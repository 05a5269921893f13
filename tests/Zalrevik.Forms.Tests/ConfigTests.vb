Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

''' <summary>Option GAI: the general configuration screen saves what is typed in it.</summary>
Public Class ConfigTests

    <Fact>
    Public Sub GAI_SavesTheFoldersTyped_AsOneConfiguration()
        StartProgram("FormsConfig" & Date.Now.Ticks)
        Dim dir = Environment.CurrentDirectory
        Dim run = OptionTests.RunClean("GAI", Function(f)
                                                   If f.GetType().Name <> "xGDC140010" Then Return False
                                                   Field(Of Control)(f, "ImportErrorPathButtonEdit").Text = IO.Path.Combine(dir, "E")
                                                   Field(Of Control)(f, "ImportProcesedPathButtonEdit").Text = IO.Path.Combine(dir, "P")
                                                   Field(Of Control)(f, "ImportXmlPathButtonEdit").Text = IO.Path.Combine(dir, "X")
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
        Assert.Equal(IO.Path.Combine(dir, "X") & ",,", saved.ImportXmlPath)

        ' A second save keeps one configuration, updated.
        OptionTests.RunClean("GAI", Function(f)
                                        If f.GetType().Name <> "xGDC140010" Then Return False
                                        Field(Of Control)(f, "ImportErrorPathButtonEdit").Text = IO.Path.Combine(dir, "E2")
                                        f.BeginInvoke(New Action(Sub()
                                                                     Field(Of DevExpress.XtraBars.BarButtonItem)(f, "SaveBarButtonItem").PerformClick()
                                                                     f.Close()
                                                                 End Sub))
                                        Return True
                                    End Function)
        Dim again = New CLS_GeneralConfigBAL().GetGeneralConfig()
        Assert.Equal(saved.Id, again.Id)
        Assert.Equal(IO.Path.Combine(dir, "E2"), again.ImportErrorPath)
        Assert.Equal(IO.Path.Combine(dir, "P"), again.ImportProcesedPath)
    End Sub

End Class
