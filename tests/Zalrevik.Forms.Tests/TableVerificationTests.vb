Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports Xunit

''' <summary>Option GAA: the table verification asks first, and only a Yes creates Zalrevik's books.</summary>
Public Class TableVerificationTests

    <Fact>
    Public Sub GAA_NoCreatesNothing_YesCreatesTheBooks()
        ' A new catalog name per run, with Verify off, leaves the system database without
        ' Zalrevik's books, so the refusal is checked against a clean start.
        StartProgram("FormsGaa" & Date.Now.Ticks, Verify:=False)
        Dim refused = RunOption("GAA", Function(f)
                                           ' Returning False lets DialogWatcher finish the box,
                                           ' and because its DialogResult is no longer None, the
                                           ' watcher keeps this No instead of answering Yes.
                                           If DialogWatcher.IsMessageBox(f) Then f.DialogResult = DialogResult.No
                                           Return False
                                       End Function)
        Assert.Contains("verificación de tablas", refused.Seen.Single())
        Assert.False(New CLS_Book().ChkifBookExists("gMaestra"))

        ' With no Act, DialogWatcher answers the same question Yes, which starts the verification.
        Dim accepted = RunOption("GAA")
        Assert.DoesNotContain(accepted.Seen, Function(s) s.Contains("CheckAndPerformAppParams"))
        For Each name In {"gMaestra", "gBitacora", "gAgrupaciones", "gConfiguracionGeneral"}
            Assert.True(New CLS_Book().ChkifBookExists(name), name)
        Next
        Assert.True(accepted.Saw("Proceso terminado."))
    End Sub

End Class
