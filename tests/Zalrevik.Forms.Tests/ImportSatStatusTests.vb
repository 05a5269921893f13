Imports Xunit

''' <summary>
''' GAB with the general configuration's "Validar Estatus en SAT" (option GAI) asks the SAT for each voucher it imports;
''' the vouchers screen (SINF_GRUPOS) cancels the stored vouchers checked in its grid.
''' </summary>
Public Class ImportSatStatusTests

    ''' <summary>
    ''' The test runs the whole path from a fresh program start: it loads the field equivalences,
    ''' writes one voucher to a new folder, configures the imports on that folder with the SAT check
    ''' switched on and saved, then runs GAB and looks through what it saw.
    ''' </summary>
    <Fact>
    Public Sub GAB_WithTheSatCheckSaved_SendsTheStatusQueryForTheImportedVoucher()
        StartProgram("FormsSatStatus")
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion.CLS_FieldsImport_BAL(
            IO.Path.Combine(RepositoryRoot(), "LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion", "src", "gFieldsImport.csv")) With {
            .ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString}.ImportarCSV()
        ' The tick count makes the folder new on every run, so GAB finds only the file written
        ' here.
        Dim folder = IO.Path.Combine(Environment.CurrentDirectory, "Sat" & Date.Now.Ticks)
        WriteCfdi(folder, Guid.NewGuid().ToString().ToUpper)
        Dim info = ConfigureImports(folder)
        ' The flag is switched on in the configuration that ConfigureImports gave back, and the
        ' next line stores it before GAB is run.
        info.ValidarEstatusSAT = True
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_GeneralConfigBAL().Save(info)

        ' The test host has no address for the SAT's status service, so the query the setting asks for ends in that notice.
        Dim run = RunOption("GAB", Function(f) False)
        ' On failure the message lists every text the run saw, joined by " || ".
        Assert.True(run.Seen.Any(Function(s) s.Contains("servicio de consulta del SAT")), String.Join(" || ", run.Seen))
    End Sub

    ''' <summary>Two issued vouchers stored and listed in SINF_GRUPOS's grid; the user Login checks the first and clicks Cancelar (answering Yes). Returns its UUID.</summary>
    Private Shared Function CancelFirstVoucher(ByVal Login As String) As String
        ' Each call starts the program anew, so each of the test's two calls stores and cancels
        ' its own pair of vouchers.
        StartProgram("FormsVoucherStatus")
        ConfigureImports()
        ' A web-service user and password are stored in the configuration before the vouchers
        ' screen is opened.
        Call New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_gConfiguracionWS_BAL().Save(New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_gConfiguracionWS_Info With {.UserName = "pac", .Password = "secreta"})
        Dim bal As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_gMaestraBAL
        ' There are two upper-case UUIDs; only the first is checked in the grid, so the second
        ' stays as stored.
        Dim uuids = {Guid.NewGuid().ToString().ToUpper, Guid.NewGuid().ToString().ToUpper}
        For Each u In uuids
            bal.Save(New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo With {.uuid = u, .Origen = "Clientes", .TipoComprobante = "ingreso", .RFCEmisor = "BBB010101BBB",
                     .Año = 2026, .Mes = "Marzo", .Subtotal = 1000, .Iva = 160, .Total = 1160, .XML = IO.File.ReadAllText(WriteCfdi(IO.Path.Combine(Environment.CurrentDirectory, "Estatus"), u, Issued:=True))})
        Next
        ' The signed-in user is kept here and restored in the Finally block, so a failing run does
        ' not leave later tests signed in as Login.
        Dim demo = LORVAVEX.PROCNASA.GLOBAL.gUsuario
        Try
            LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.Login = Login, .GroupId = 1, .Puesto = 1}
            OptionTests.RunClean("SINF_GRUPOS", Function(f)
                                                    ' Only the vouchers screen is driven here; every
                                                    ' other screen gets False and is left as it is.
                                                    If f.GetType().Name <> "CfdiImportForm" Then Return False
                                                    f.BeginInvoke(New Action(Sub()
                                                                                 ' The grid is fed the two records read back by UUID
                                                                                 ' in the order of uuids, so row 0 is uuids(0), the
                                                                                 ' voucher the function returns.
                                                                                 Field(Of DevExpress.XtraGrid.GridControl)(f, "ImportGrid2Control1").DataSource = uuids.Select(Function(u) bal.GetEntityObjectsByUUID(u)).ToList()
                                                                                 Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "ImportGrid1View").SelectRow(0)
                                                                                 Field(Of DevExpress.XtraBars.BarButtonItem)(f, "CancelarBarButtonItem").PerformClick()
                                                                                 ' The clicks are posted with BeginInvoke so they run
                                                                                 ' once the screen is up; closing it ends the run.
                                                                                 f.Close()
                                                                             End Sub))
                                                    Return True
                                                End Function, {LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString})
        Finally
            LORVAVEX.PROCNASA.GLOBAL.gUsuario = demo
        End Try
        Return uuids(0)
    End Function

    <Fact>
    Public Sub SINF_GRUPOS_Cancel_MarksTheVoucherCancelled_OnlyWithTheProvidersAcknowledgement()
        ' A user who may cancel (permission 0) but not call the certification provider (5).
        Dim login = "C" & Date.Now.Ticks
        StartProgram("FormsVoucherStatus")
        ' Only permission 0 is granted (PERMITIDO 1), in the PERMISOS table reached through
        ' CONN_STRING_PASS.
        LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES (@l, 'Zalrevik', 0, 1)",
            LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_PASS, New SqlClient.SqlParameter("@l", login))
        Dim bal As New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.CLS_gMaestraBAL
        ' On the first pass the user lacks the provider permission, so the voucher must stay
        ' uncancelled.
        Assert.False(bal.GetEntityObjectsByUUID(CancelFirstVoucher(login)).Cancelado)
        ' On the second pass, as "demo", the voucher must be cancelled and its acknowledgement
        ' must hold its UUID; the failure message shows the acknowledgement.
        Dim cancelled = bal.GetEntityObjectsByUUID(CancelFirstVoucher("demo"))
        Assert.True(cancelled.Cancelado AndAlso cancelled.AcuseCancelado.Contains(cancelled.uuid), cancelled.AcuseCancelado)
    End Sub

End Class
