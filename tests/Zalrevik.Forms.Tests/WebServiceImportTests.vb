Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports Xunit

''' <summary>GIWS gets the CFDI from the SAP XML list service, at the address and with the credentials its "WebService" screen (xGDC330010) saves.</summary>
Public Class WebServiceImportTests

    ''' <summary>
    ''' Editors holds the WebService screen's editor names in the order the tests fill them and read
    ''' them back, and the first test's expected array follows this order, so reordering here
    ''' changes what it compares.
    ''' </summary>
    Private Shared ReadOnly Editors As String() = {"URLTextEdit", "UserNameTextEdit", "PasswordTextEdit", "SINGTextEdit", "OptionTextEdit"}

    ''' <summary>Runs GIWS and opens its WebService screen, which Act sees (True keeps it open).</summary>
    Private Shared Function OnWebServiceScreen(ByVal Act As Func(Of Form, Boolean)) As DialogWatcher
        Return RunOption("GIWS", Function(f)
                                     ' For a form other than the import form, True comes back only
                                     ' when it is the settings screen and Act asks to keep it, and
                                     ' AndAlso means Act is never called for any other form.
                                     If f.GetType().Name <> "CfdiImportForm2" Then Return f.GetType().Name = "xGDC330010" AndAlso Act(f)
                                     ' BeginInvoke queues the WebService click and the Close to
                                     ' run after this callback has already returned True, not
                                     ' inside it.
                                     f.BeginInvoke(New Action(Sub()
                                                                  Field(Of DevExpress.XtraBars.BarButtonItem)(f, "WSBarButtonItem").PerformClick()
                                                                  f.Close()
                                                              End Sub))
                                     Return True
                                 End Function)
    End Function

    ''' <summary>
    ''' Fills, as a user does, the fields the WebService screen shows, with Guardar before and after the password; OnScreen
    ''' sees the screen first. The dates are the service's invoices', Automatico off; Automatic clears the dates and ticks it.
    ''' </summary>
    Private Shared Function SaveSettings(ByVal Url As String, Optional ByVal OnScreen As Action(Of Form) = Nothing, Optional ByVal Automatic As Boolean = False) As DialogWatcher
        Return OnWebServiceScreen(Function(f)
                                      OnScreen?.Invoke(f)
                                      ' Only visible editors are filled and later checked, so a
                                      ' hidden editor keeps whatever it loaded.
                                      Dim shown = Editors.Select(Function(n) Field(Of Control)(f, n)).Where(Function(c) c.Visible).ToList()
                                      For Each c In shown.Where(Function(e) e.Name <> "PasswordTextEdit")
                                          ' Each non-password editor gets its own name without
                                          ' "TextEdit", upper-cased, so "UserNameTextEdit" becomes
                                          ' "USERNAME". The URL editor takes the given address
                                          ' instead, and these are the texts the first test
                                          ' expects back.
                                          c.Text = If(c.Name = "URLTextEdit", Url, c.Name.Replace("TextEdit", "").ToUpper)
                                      Next
                                      Field(Of DevExpress.XtraEditors.DateEdit)(f, "StartDateDateEdit").EditValue = #3/15/2026#
                                      Field(Of DevExpress.XtraEditors.DateEdit)(f, "EndDateDateEdit").EditValue = #3/15/2026#
                                      ' With Automatic, the dates just set are cleared again and
                                      ' the check box is ticked, so the saved run has no date
                                      ' range, which the second test reads back as Nothing.
                                      If Automatic Then
                                          Field(Of DevExpress.XtraEditors.DateEdit)(f, "StartDateDateEdit").EditValue = Nothing
                                          Field(Of DevExpress.XtraEditors.DateEdit)(f, "EndDateDateEdit").EditValue = Nothing
                                          Field(Of DevExpress.XtraEditors.CheckEdit)(f, "AutomaticoCheckEdit").Checked = True
                                      End If
                                      Field(Of DevExpress.XtraEditors.BaseEdit)(f, "HoraTimeEdit").EditValue = #3/15/2026 8:00:00 AM#
                                      Field(Of DevExpress.XtraEditors.BaseEdit)(f, "DiasSpinEdit").EditValue = 1
                                      ' The queued steps run after Act returns. The first Guardar
                                      ' click comes while the password is still empty, and only
                                      ' then is the password typed and Guardar clicked again. This
                                      ' order is why the missing-password warning is expected
                                      ' before the confirmation.
                                      f.BeginInvoke(New Action(Sub()
                                                                   Dim save = Field(Of DevExpress.XtraBars.BarButtonItem)(f, "GuardarBarButtonItem")
                                                                   save.PerformClick()
                                                                   For Each c In shown.Where(Function(e) e.Name = "PasswordTextEdit")
                                                                       c.Text = "secreta"
                                                                       save.PerformClick()
                                                                   Next
                                                               End Sub))
                                      ' True keeps the screen open so the queued clicks still find
                                      ' it.
                                      Return True
                                  End Function)
    End Function

    <Fact>
    Public Sub WebServiceScreen_ShowsThePassword_RequiresIt_AndKeepsWhatItSaved()
        StartProgram("FormsWebService")
        ConfigureImports()
        Dim bounds As List(Of Rectangle) = Nothing
        ' OnScreen runs before any editor is filled, so the bounds are taken as the screen first
        ' lays them out.
        Dim run = SaveSettings("http://127.0.0.1:1/sap", Sub(f) bounds = Editors.Select(Function(n) Field(Of Control)(f, n)).Where(Function(c) c.Visible).Select(Function(c) c.Bounds).ToList())
        ' Each field in its own place, the password among them.
        Assert.Equal(Editors.Length, bounds.Count)
        ' Every pair of different rectangles is tested for overlap, and all the bounds go into the
        ' failure message.
        Assert.False(bounds.Any(Function(a) bounds.Any(Function(b) a <> b AndAlso a.IntersectsWith(b))), String.Join(" ", bounds))
        Dim seen = String.Join(" || ", run.Seen)
        ' IndexOf on the joined messages checks their order: the missing-password warning must
        ' come before the save confirmation.
        Assert.True(run.Saw("Debe ingresar la Contraseña") AndAlso seen.IndexOf("Debe ingresar la Contraseña") < seen.IndexOf("Se ha guardado la información correctamente"), seen)

        ' Opened again, the screen shows what was saved.
        Dim shown As String() = Nothing
        ' Here the callback returns False and does nothing else, so the texts read are the ones
        ' the screen loaded when opened.
        OnWebServiceScreen(Function(f)
                               shown = Editors.Select(Function(n) Field(Of Control)(f, n).Text).ToArray()
                               Return False
                           End Function)
        ' The expected values are in Editors order, and the password is the one typed on the
        ' second Guardar.
        Assert.Equal({"http://127.0.0.1:1/sap", "USERNAME", "secreta", "SING", "OPTION"}, shown)
    End Sub

    <Fact>
    Public Sub WebServiceScreen_SavesAnAutomaticRunWithoutDates_AndOpensWithIt()
        StartProgram("FormsWebServiceAutomatic")
        ConfigureImports()
        ' The settings file is deleted first, so the reopened screen can only show values that
        ' this save wrote.
        IO.File.Delete("MonitorWebServiceAlen.xml")
        Dim run = SaveSettings("http://127.0.0.1:1/sap", Automatic:=True)
        Assert.True(run.Saw("Se ha guardado la información correctamente"), String.Join(" || ", run.Seen))
        Dim shown As Object() = Nothing
        OnWebServiceScreen(Function(f)
                               shown = {Field(Of DevExpress.XtraEditors.CheckEdit)(f, "AutomaticoCheckEdit").Checked, Field(Of DevExpress.XtraEditors.DateEdit)(f, "StartDateDateEdit").EditValue}
                               Return False
                           End Function)
        Assert.Equal(New Object() {True, Nothing}, shown)
    End Sub

    <Fact>
    Public Sub GIWS_Automatic_ReadsTheSavedSettings_AndImportsTheServicesInvoices()
        StartProgram("FormsWebService")
        ConfigureImports()
        IO.File.Delete("MonitorWebServiceAlen.xml")
        ' With the settings file deleted, GIWS run with "True" must report the missing
        ' configuration file, and the callback keeps no form open.
        Assert.True(RunOption("GIWS", Function(f) False, {"True"}).Saw("No se encontro el archivo de configuración"))

        ' The SAP list service's stand-in, on a port of its own, holding two invoices of the company.
        Dim data = IO.Path.Combine(Environment.CurrentDirectory, "Sap" & Date.Now.Ticks)
        ' Fresh upper-case GUIDs act as the invoice UUIDs, so each run's invoices are new and can
        ' be found by UUID below.
        Dim uuids = {Guid.NewGuid().ToString().ToUpper, Guid.NewGuid().ToString().ToUpper}
        WriteCfdi(IO.Path.Combine(data, "sap"), uuids(0), "201")
        ' The second invoice is written with Issued set and the first without it, so both kinds go
        ' through the import.
        WriteCfdi(IO.Path.Combine(data, "sap"), uuids(1), "202", Issued:=True)
        ' Port 0 makes the system pick a free loopback port. The listener is stopped at once so
        ' the service process can bind that port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        ' The service DLL is started through dotnet with the port and the data folder as
        ' arguments. UseShellExecute False launches it directly.
        Using services = Process.Start(New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} ""{2}""", IO.Path.Combine(RepositoryRoot(), "stubs", "Services", "bin", "Release", "net10.0", "Services.dll"), port, data)) With {.UseShellExecute = False})
            Try
                ' The loop tries to connect up to 60 times, 500 ms apart, about 30 seconds in all.
                ' It leaves on the first connection that succeeds, and if none does, the loop just
                ' ends.
                For i = 1 To 60
                    Try
                        Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                        End Using
                        Exit For
                    Catch ex As Net.Sockets.SocketException
                        Threading.Thread.Sleep(500)
                    End Try
                Next
                ' The saved URL points at the service's own port, so the import that follows reads
                ' from it.
                Assert.True(SaveSettings("http://127.0.0.1:" & port & "/sap").Saw("Se ha guardado la información correctamente"))
                OptionTests.RunClean("GIWS", Function(f) f.GetType().Name = "CfdiImportForm2", {"True"})
            Finally
                ' Finally kills the service even when a step above throws.
                services.Kill()
            End Try
        End Using
        ' The detail table's name is looked up for gComprobante so the raw query below can address
        ' it.
        Dim detail = New LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.CLS_MAESTRA().GetDetailTableName("gComprobante")
        For Each uuid In uuids
            Dim m = New CLS_gMaestraBAL().GetEntityObjectsByUUID(uuid)
            Assert.NotNull(m)
            ' The query finds detail lines by NUM_DOC, which is the Id of the comprobante reached
            ' through the master record's ID.
            Dim lines = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable("SELECT Descripcion FROM " & detail & " WHERE NUM_DOC = @n",
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, New SqlClient.SqlParameter("@n", New CLS_gComprobanteBAL().GetEntityObject(m.ID).Id))
            ' Each imported invoice must end up with exactly one detail line, described as
            ' "Pieza".
            Assert.Equal({"Pieza"}, lines.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        Next
    End Sub

End Class
