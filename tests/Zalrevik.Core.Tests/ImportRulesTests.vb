Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports Xunit

''' <summary>The rules of the CFDI import engine (CLS_ImportarCFDIv2 over ImportCore's loader) as XmlImportForm (GAB) starts it.</summary>
Public Class ImportRulesTests

    ''' <summary>
    ''' xUnit builds a new instance for each fact, so this setup runs before every test. It points
    ''' the global configuration at the test database, sets the global user, saves a general
    ''' configuration that picks the stamping date, and loads the field equivalences, all before any
    ''' StartImport call.
    ''' </summary>
    Public Sub New()
        UseStandIn()
        LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.Login = "demo"}
        ' The import reads the general configuration (option GAI) when it starts.
        Call New CLS_GeneralConfigBAL().Save(New CLS_GeneralConfigInfo With {.TipoFecha = "Fecha de Timbrado"})
        ' The field equivalences the engine writes through, as option GKC loads them from the CSV that ships with 004.
        LoadFieldEquivalences()
    End Sub

    ''' <summary>
    ''' Counts the gMaestra header rows that hold the UUID, so 1 means it was stored once and 0
    ''' means it was not stored.
    ''' </summary>
    Private Shared Function Rows(ByVal Uuid As String) As Integer
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT NUM_DOC FROM {0} WHERE uuid = @u", New CLS_MAESTRA().GetHeaderTableName("gMaestra")),
                                          LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, New SqlClient.SqlParameter("@u", Uuid)).Rows.Count
    End Function

    <Fact>
    Public Sub DuplicateUuid_IsImportedOnce_WithinABatchAndAcrossRuns()
        Dim u = Guid.NewGuid().ToString().ToUpper
        Dim first = WriteCfdi(u)
        ' The copy has another file name but the same content, so only its UUID makes it a
        ' duplicate.
        Dim copy = IO.Path.Combine(IO.Path.GetTempPath(), "copia-" & u & ".xml")
        IO.File.Copy(first, copy, True)

        Dim engine As New Importacion.CLS_ImportarCFDIv2
        Assert.Equal("", engine.StartImport(False, New List(Of String) From {first, copy}))
        Assert.Equal(1, Rows(u))
        ' dtResumen has one row per file, in batch order: the first file imports and the copy is
        ' refused as repeated within the batch.
        Assert.Equal({"OK", "El UUID está repetido en esta importación."}, engine.dtResumen.Rows.Cast(Of DataRow).Select(Function(r) r("Resultado").ToString()).ToArray())

        ' A new engine has no memory of the first batch, so this refusal comes from the row
        ' already stored.
        Dim again As New Importacion.CLS_ImportarCFDIv2
        Assert.Equal("", again.StartImport(False, New List(Of String) From {first}))
        Assert.Equal(1, Rows(u))
        Assert.Equal("El UUID ya existe.", again.dtResumen.Rows(0)("Resultado"))
    End Sub

    <Fact>
    Public Sub ImportedVoucher_IsInForce_UntilCancelledOnTheSatellite_WhichDatesTheCancellation()
        Dim u = Guid.NewGuid().ToString().ToUpper
        Assert.Equal("", New Importacion.CLS_ImportarCFDIv2().StartImport(False, New List(Of String) From {WriteCfdi(u)}))
        Dim bal As New CLS_gMaestraBAL
        Dim info = bal.GetEntityObjectsByUUID(u)
        Assert.False(info.Cancelado)

        ' As ZalrevikImportForm's cancel button does it.
        info.Cancelado = True
        info.Informacion = "Cancelado"
        ' The record is marked cancelled in memory first, and CancelOnSatellite returns True once
        ' it has written it.
        Assert.True(bal.CancelOnSatellite(info, New CLS_gMaestraInfo.FieldNames))
        Dim back = bal.GetEntityObjectsByUUID(u)
        Assert.True(back.Cancelado)
        Assert.Equal("Cancelado", back.Informacion)
        ' Only the date part is compared, because the stored cancellation date also carries a time
        ' of day.
        Assert.Equal(Today, back.FechaCancelacion.Date)
        ' An ID that no stored record uses gives False, so False means nothing was written.
        Assert.False(bal.CancelOnSatellite(New CLS_gMaestraInfo With {.ID = Integer.MaxValue, .Cancelado = True}, Nothing))
    End Sub

End Class
