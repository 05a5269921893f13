Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports Xunit

''' <summary>Option GIWU: the import of the virtual book's outside table into gMaestra, under a configuration as GIWT saves it.</summary>
Public Class VirtualBookImportTests

    <Fact>
    Public Sub VirtualBookImport_CopiesTheOutsideRowsIntoGMaestra_AndTheDocumentsThereKeepTheirNumbers()
        ' UseStandIn returns the system connection string, where gMaestra lives.
        Dim cs = UseStandIn()
        LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.Login = "demo", .Iniciales = "DEM"}
        Call New CLS_GeneralConfigBAL().Save(New CLS_GeneralConfigInfo With {.TipoFecha = "Fecha de Timbrado"})
        ' The shipped virtual book 0 reads the table ComprobantesExternos of the database Externa on this server.
        Dim outside = New SqlConnectionStringBuilder(cs) With {.InitialCatalog = "Externa"}.ConnectionString
        ' The table is created only when absent, so it persists across runs; each test finds its
        ' own row by a fresh UUID.
        SqlHelper.ExecuteNonQuery("IF OBJECT_ID('ComprobantesExternos') IS NULL CREATE TABLE ComprobantesExternos (UUID nvarchar(50), Origen nvarchar(20), TipoComprobante nvarchar(5), FechaTimbrado datetime, Total decimal(18,6))", outside)
        Dim uuid = Guid.NewGuid().ToString().ToUpper()
        ' An outside voucher of origin 'PROVEEDOR', type 'I' and total 1160, stamped before the
        ' import runs.
        SqlHelper.ExecuteNonQuery("INSERT INTO ComprobantesExternos VALUES (@u, 'PROVEEDOR', 'I', '2026-03-15T10:05:00', 1160)", outside, New SqlParameter("@u", uuid))
        Dim earlier = Guid.NewGuid().ToString().ToUpper()
        ' A gMaestra document inserted before the import. Insert returns its NUM_DOC, which the
        ' test later checks is unchanged.
        Dim earlierNumber = New CLS_gMaestraDAL().Insert(New CLS_gMaestraInfo With {.uuid = earlier, .Origen = "Clientes"}, Nothing)

        Dim bal As New CLS_gConf_ImportVirtualBAL
        ' Origin book ID 0 is the shipped virtual book. Ticks in Procedure_Name give each saved
        ' configuration a new name.
        Dim conf As New CLS_gConf_ImportVirtualInfo With {.Destination_Book = "gMaestra", .Book_ID_Destino = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetId("gMaestra"),
            .Origin_Book = "EVIRTUALCOMPROBANTES", .Book_ID_Origin = 0, .Procedure_Name = "Externa " & Date.Now.Ticks}
        ' Each outside column maps to the gMaestra field of the same name, except UUID, which maps
        ' to lower-case uuid.
        For Each f In {"UUID", "Origen", "TipoComprobante", "FechaTimbrado", "Total"}
            conf.Detalle.Add(New CLS_gConf_ImportVirtualDETInfo With {.Origin_Field = f, .Destination_Field = If(f = "UUID", "uuid", f)})
        Next
        ' The result of Save is passed with the destination book's ID, and the import returns True
        ' when it finishes.
        Assert.True(bal.InsertUpdategMaestra(0, bal.Save(conf), CInt(conf.Book_ID_Destino)))

        Dim table = New CLS_MAESTRA().GetHeaderTableName("gMaestra")
        ' Returns the single row stored for a UUID; Single throws if the import stored none or
        ' more than one.
        Dim read = Function(u As String) SqlHelper.ExecuteDatatable("SELECT NUM_DOC, Origen, TipoComprobante, Anio, Mes, Total FROM " & table & " WHERE uuid = @u", cs, New SqlParameter("@u", u)).Rows.Cast(Of DataRow).Single()
        Dim imported = read(uuid)
        ' The raw values are translated on the way in: 'PROVEEDOR' becomes 'Proveedores', 'I'
        ' becomes 'ingreso', and the stamping month gives Mes 'Marzo'.
        Assert.Equal({"Proveedores", "ingreso", "Marzo"}, {imported("Origen").ToString(), imported("TipoComprobante").ToString(), imported("Mes").ToString()})
        Assert.Equal({2026D, 1160D}, {CDec(imported("Anio")), CDec(imported("Total"))})
        ' The imported row takes a number above the earlier document's, while the earlier one
        ' keeps its own number.
        Assert.True(CInt(imported("NUM_DOC")) > earlierNumber)
        Assert.Equal(earlierNumber, CInt(read(earlier)("NUM_DOC")))
    End Sub

    <Fact>
    Public Sub VirtualBookImport_LeavesADeletedDocumentOfGMaestraDeleted_AndGroupsAMappedAgrupacionIdByOrigenAndType()
        Dim cs = UseStandIn()
        LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.Login = "demo", .Iniciales = "DEM"}
        Call New CLS_GeneralConfigBAL().Save(New CLS_GeneralConfigInfo With {.TipoFecha = "Fecha de Timbrado"})
        Dim outside = New SqlConnectionStringBuilder(cs) With {.InitialCatalog = "Externa"}.ConnectionString
        SqlHelper.ExecuteNonQuery("IF OBJECT_ID('ComprobantesExternos') IS NULL CREATE TABLE ComprobantesExternos (UUID nvarchar(50), Origen nvarchar(20), TipoComprobante nvarchar(5), FechaTimbrado datetime, Total decimal(18,6))", outside)
        Dim uuid = Guid.NewGuid().ToString().ToUpper()
        ' An outside voucher of origin 'CLIENTE', type 'I' and total 580.
        SqlHelper.ExecuteNonQuery("INSERT INTO ComprobantesExternos VALUES (@u, 'CLIENTE', 'I', '2026-03-16T10:05:00', 580)", outside, New SqlParameter("@u", uuid))
        ' A document of gMaestra deleted as the books delete one: its NUM_DOC negated.
        Dim deleted = Guid.NewGuid().ToString().ToUpper()
        Dim deletedNumber = New CLS_gMaestraDAL().Insert(New CLS_gMaestraInfo With {.uuid = deleted, .Origen = "Clientes"}, Nothing)
        Dim table = New CLS_MAESTRA().GetHeaderTableName("gMaestra")
        ' Negating NUM_DOC marks the document deleted; its number stays recoverable as the
        ' absolute value.
        SqlHelper.ExecuteNonQuery("UPDATE " & table & " SET NUM_DOC = NUM_DOC * -1 WHERE uuid = @u", cs, New SqlParameter("@u", deleted))

        Dim bal As New CLS_gConf_ImportVirtualBAL
        Dim conf As New CLS_gConf_ImportVirtualInfo With {.Destination_Book = "gMaestra", .Book_ID_Destino = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetId("gMaestra"),
            .Origin_Book = "EVIRTUALCOMPROBANTES", .Book_ID_Origin = 0, .Procedure_Name = "Externa " & Date.Now.Ticks}
        ' AgrupacionId is mapped, from the outside table's Total.
        For Each f In {"UUID", "Origen", "TipoComprobante", "FechaTimbrado", "Total"}
            ' Total is mapped to AgrupacionId, so the import is offered 580 as a grouping ID.
            conf.Detalle.Add(New CLS_gConf_ImportVirtualDETInfo With {.Origin_Field = f, .Destination_Field = If(f = "UUID", "uuid", If(f = "Total", "AgrupacionId", f))})
        Next
        Assert.True(bal.InsertUpdategMaestra(0, bal.Save(conf), CInt(conf.Book_ID_Destino)))

        Dim row = SqlHelper.ExecuteDatatable("SELECT NUM_DOC FROM " & table & " WHERE uuid = @u", cs, New SqlParameter("@u", deleted)).Rows.Cast(Of DataRow).Single()
        ' The number is still negative, so the import neither restored nor renumbered the deleted
        ' document.
        Assert.Equal(-deletedNumber, CInt(row("NUM_DOC")))
        Dim imported = SqlHelper.ExecuteDatatable("SELECT AgrupacionId FROM " & table & " WHERE uuid = @u", cs, New SqlParameter("@u", uuid)).Rows.Cast(Of DataRow).Single()
        ' The stored AgrupacionId is the unclassified grouping for Clientes and ingreso, not the
        ' mapped 580. It is compared as a boxed Decimal to match the value read from the column.
        Assert.Equal(CObj(CDec(New CLS_AgrupacionesBAL().GetAgrupacionSinClasificar("Clientes", "ingreso").Id)), imported("AgrupacionId"))
    End Sub

End Class
