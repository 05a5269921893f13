Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer
Imports Xunit

''' <summary>
''' Checks how a project and its connection strings are found in a .sys file or through the license
''' service, and how a user without an Estuder row falls back to the general configuration. The
''' project test writes a temporary file and deletes it in Finally. The Estuder test calls
''' UseStandIn first.
''' </summary>
Public Class ProjectAndConfigTests

    <Fact>
    Public Sub ProjectsSys_GivesTheProjectOfTheId_AndItsConnectionStrings()
        ' A GUID file name keeps this file apart from other runs. Before SerializeProjects writes
        ' it, lookup gives Nothing rather than throwing.
        Dim projects As New CLS_Project With {.FileName = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".sys")}
        Try
            Assert.Null(projects.GetProjectFromSys(7))
            projects.SerializeProjects(New List(Of CLS_ProjectInfo) From {
                New CLS_ProjectInfo With {.Id = 3, .ConfigurationName = "Otro"},
                New CLS_ProjectInfo With {.Id = 7, .ConfigurationName = "Demo", .EbookServer = "127.0.0.1", .EbookDatabase = "ZalrevikSys", .EbookUser = "sa", .EbookPassword = "x"}})

            Dim p = projects.GetProjectFromSys(7)
            Assert.Equal("Demo", p.ConfigurationName)
            ' Lookup is by Id: 7 gives Demo, while 8 matches no entry and gives Nothing.
            Assert.Null(projects.GetProjectFromSys(8))
            Dim cfg = projects.GetConnectionStringsObject(p)
            ' The system database name and connection string are built from the project's Ebook
            ' fields.
            Assert.Equal("ZalrevikSys", cfg.DbSystem)
            Assert.Contains("ZalrevikSys", cfg.SystemConnectionString)
        Finally
            IO.File.Delete(projects.FileName)
        End Try
    End Sub

    <Fact>
    Public Sub LicenseService_ThatDoesNotAccept_GivesNoProject()
        ' Nothing accepts connections on port 1 of the loopback address, so the service reads as
        ' inactive and GetProject gives Nothing. A Nothing Url gives Nothing as well.
        Dim proxy As New CLS_LicenseServiceProxy With {.Url = "http://127.0.0.1:1/license"}
        Assert.False(proxy.LicenseServiceActive())
        Assert.Null(proxy.GetProject(7))
        Assert.Null(New CLS_LicenseServiceProxy With {.Url = Nothing}.GetProject(7))
    End Sub

    <Fact>
    Public Sub EstuderConfig_OfAnUserWithoutRow_IsTheGeneralOne()
        UseStandIn()
        ' A login with no row of its own gets the general configuration: culture es-MX and an
        ' empty Login.
        Dim cfg = New CLS_CONFIG99().GetConfig("usuario_sin_configuracion")
        Assert.NotNull(cfg)
        Assert.Equal("es-MX", cfg.CultureFormat)
        Assert.Equal(String.Empty, cfg.Login)
    End Sub

End Class

''' <summary>
''' Each new CLS_SESS_VARS opens a session with its own id. Another instance built from that id,
''' passed as a string, reads and can close the same session.
''' </summary>
Public Class SessionTests

    <Fact>
    Public Sub SessionVariables_AreSeenByAnotherProgramOfTheSameSession_AndGoneWhenClosed()
        UseStandIn()
        Dim first As New LORVAVEX.MINETRA.CoreFoundation.eBook.CLS_SESS_VARS
        Dim id = first.getSessionId()
        Assert.True(id > 0)
        Assert.NotEqual(id, New LORVAVEX.MINETRA.CoreFoundation.eBook.CLS_SESS_VARS().getSessionId())

        first.putVar("xGDC490010.FOLIO_POLIZA", "15")
        ' Writing the same key twice keeps the last value, "16".
        first.putVar("xGDC490010.FOLIO_POLIZA", "16")
        Dim other As New LORVAVEX.MINETRA.CoreFoundation.eBook.CLS_SESS_VARS(CStr(id))
        Dim found As Boolean
        Assert.Equal("16", other.getVar("xGDC490010.FOLIO_POLIZA", found))
        Assert.True(found)

        ' Closing from the second instance removes the variables for the first as well: getVar
        ' then returns an empty string and sets found to False.
        other.closeSession()
        Assert.Equal(String.Empty, first.getVar("xGDC490010.FOLIO_POLIZA", found))
        Assert.False(found)
    End Sub

End Class
