Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.PROCNASA.DataAccess
Imports Xunit

Public Class CoreTests

    ''' <summary>The row the import screens build from a CFDI 3.3 (the columns CreategMaestraObject reads).</summary>
    Private Shared Function ImportRow(ByVal Path As String, ByVal Uuid As String) As DataRow
        ' Columns are added in the order that Rows.Add below fills them, all as untyped string
        ' columns.
        Dim c = cfdv3_3.Comprobante.LoadFromFile(Path)
        Dim t As New DataTable
        For Each col In {"FechaTimbrado", "FechaFacturacion", "Folio", "Serie", "Iva", "Subtotal", "Total", "Origen", "RazonSocialEmisor", "RazonSocialReceptor",
                         "RFCEmisor", "RFCReceptor", "uuid", "XML", "Version", "ClaveNomina", "TipoNomina", "TipoComprobante", "Anio", "Mes", "Moneda", "TipoCambio",
                         "FormaDePago", "MetodoDePago"}
            t.Columns.Add(col)
        Next
        Dim fecha = CDate(c.Fecha)
        ' The stamp date is fixed at 2026-03-15 10:05, Origen is the lowercase "proveedor", the
        ' UUID is lowercased, and Mes is the Spanish month name by index: month 3 gives index 2,
        ' "Marzo".
        t.Rows.Add("2026-03-15T10:05:00", c.Fecha, c.Folio, c.Serie, c.Impuestos.TotalImpuestosTrasladados, c.SubTotal, c.Total, "proveedor", c.Emisor.Nombre, c.Receptor.Nombre,
                   c.Emisor.Rfc, c.Receptor.Rfc, Uuid.ToLower, IO.File.ReadAllText(Path), c.Version, DBNull.Value, DBNull.Value, c.TipoDeComprobante.ToString, fecha.Year, {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}(fecha.Month - 1),
                   c.Moneda, "", c.FormaPago, c.MetodoPago)
        Return t.Rows(0)
    End Function

    <Fact>
    Public Sub TableVerification_CreatesTheBooks_AndIsIdempotent()
        UseStandIn()
        ' These books already exist before ExecuteAssemblyBookStructure runs in this test.
        For Each name In {"gMaestra", "gBitacora", "gAgrupaciones", "gConfiguracionGeneral", "eFact_OperType", "gConf_ImportVirtual"}
            Assert.True(New CLS_Book().ChkifBookExists(name), name)
        Next
        Dim z As New CLS_Zalrevik
        Dim last As Integer = -1
        ' The handler keeps the last percentage reported, which must be 100 when the run ends.
        AddHandler z.ProgressPercent, Sub(p) last = p
        ' A result of 0 is success, even though the books it builds are already there.
        Assert.Equal(0, z.ExecuteAssemblyBookStructure())
        Assert.Equal(100, last)
        Assert.NotNull(New CLS_AgrupacionesBAL().GetAgrupacionSinClasificar("Proveedores", "ingreso"))
        ' An unknown voucher type has no unclassified group and gives Nothing.
        Assert.Null(New CLS_AgrupacionesBAL().GetAgrupacionSinClasificar("Proveedores", "inexistente"))

        ' A default type missing when it runs again is added back, and the payments report stays on PAGOS.
        Dim cs = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        Dim types = New CLS_MAESTRA With {.ConnectionString = cs}.GetHeaderTableName(CLS_TipoComprobanteDAO.m_BookNamePrefix)
        ' The FACTURAS RECIBIDAS type row is deleted, so the next run must add it back.
        SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE TypeDescription = @d", types), cs, New SqlClient.SqlParameter("@d", "FACTURAS RECIBIDAS"))
        Assert.Equal(0, z.ExecuteAssemblyBookStructure())
        ' Rows(0) throws if the type has no row, so reading FACTURAS RECIBIDAS proves the rerun
        ' added it back with an empty report name, while PAGOS keeps RPT_FacturakPagos_11.rpt.
        Dim report = Function(d As String) SqlHelper.ExecuteDatatable(String.Format("SELECT ReportName FROM {0} WHERE TypeDescription = @d", types), cs, New SqlClient.SqlParameter("@d", d)).Rows(0)(0).ToString()
        Assert.Equal({"RPT_FacturakPagos_11.rpt", ""}, {report("PAGOS"), report("FACTURAS RECIBIDAS")})
    End Sub

    <Fact>
    Public Sub Cfdi_FillsgMaestra_InTheUnclassifiedGroup_AndReadsBack()
        UseStandIn()
        Dim uuid = Guid.NewGuid().ToString().ToUpper
        Dim path = WriteCfdi(uuid)
        Dim bal As New CLS_gMaestraBAL
        Assert.False(bal.ExistComprobante(uuid))

        ' CreategMaestraObject turns the lowercase "proveedor" into Proveedores, the type into
        ' ingreso and the lowercase UUID back into upper case, and places the voucher in the
        ' unclassified group.
        Dim info = CLS_IoXMLBAL.CreategMaestraObject(ImportRow(path, uuid))
        Assert.Equal("Proveedores", info.Origen)
        Assert.Equal("ingreso", info.TipoComprobante)
        Assert.Equal(uuid, info.uuid)
        Assert.Equal(New CLS_AgrupacionesBAL().GetAgrupacionSinClasificar("Proveedores", "ingreso").Id, info.AgrupacionId)

        ' Save with the file path returns the new gMaestra ID.
        Dim id = bal.Save(info, path)
        Assert.True(id > 0)
        ' The lowercased UUID still finds the saved voucher.
        Assert.True(bal.ExistComprobante(uuid.ToLower))
        Dim back = bal.GetEntityObjectsByUUID(uuid)
        Assert.Equal(id, back.ID)
        Assert.Equal(1160D, CDec(back.Total))
        Assert.Equal(160D, CDec(back.Iva))
        Assert.Equal("AAA010101AAA", back.RFCEmisor)
        Assert.Equal(2026, back.Año)
        ' FechaTimbrado comes from the fixed stamp date in ImportRow, not from the voucher's
        ' Fecha.
        Assert.Equal(New Date(2026, 3, 15, 10, 5, 0), back.FechaTimbrado)
        ' GetXML returns the stored XML, which still deserializes as a 3.3 voucher of type I.
        Assert.Equal(cfdv3_3.c_TipoDeComprobante.I, cfdv3_3.Comprobante.Deserialize(bal.GetXML(id)).TipoDeComprobante)
        ' The output name joins the RFC BBB010101BBB and A101 with an underscore.
        Assert.Equal("BBB010101BBB_A101", bal.GetMaestraOutputFileName(back, ""))

        ' The voucher's header (gComprobante) from the same row, tied to the gMaestra record.
        Dim header = CLS_IoXMLBAL.CreategComprobanteObject(ImportRow(path, uuid), id, "3.3")
        Dim comprobantes As New CLS_gComprobanteBAL
        comprobantes.Save(header)
        Dim h = comprobantes.GetEntityObject(id)
        Assert.Equal(uuid, h.UUID)
        Assert.Equal("AAA010101AAA", h.EmisorRFC)
        Assert.Equal("Empresa Receptora", h.ReceptorRazonSocial)
        Assert.Equal("03", h.FormaDePago)
        Assert.Equal(1000D, CDec(h.Subtotal))
        Assert.Equal(New Date(2026, 3, 15, 10, 5, 0), h.FechaTimbrado)
        Assert.Equal("Proveedores", h.Origen)
        ' An ID with no header gives Nothing.
        Assert.Null(comprobantes.GetEntityObject(id + 100000))
    End Sub

    <Fact>
    Public Sub VoucherTaxes_AreReadFromTheCfdi_AndFoundAsTheScreensAskForThem()
        ' The result of UseStandIn is the connection string passed to the tax lookups below.
        Dim cs = UseStandIn()
        Dim uuid = Guid.NewGuid().ToString().ToUpper
        Dim row = ImportRow(WriteCfdi(uuid), uuid)
        Dim id = New CLS_gMaestraBAL().Save(CLS_IoXMLBAL.CreategMaestraObject(row))

        ' The CFDI carries a single transfer (IVA, key 002, rate 0.16) and no retentions.
        Dim traslados = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(row, id, "3.3")
        Assert.Single(traslados)
        Assert.Equal("002", traslados(0).Clave_Impuesto)
        Assert.Equal("IVA", traslados(0).impuesto)
        Assert.Equal(0.16, traslados(0).tasa)
        Assert.Empty(CLS_IoXMLBAL.ImpuestosRetencionesComprobante(row, id, "3.3"))
        Dim bal As New CLS_gTrasladosBAL
        bal.Save(traslados(0))

        ' The filters the purchase-order and payroll screens send.
        Assert.Equal(160D, CDec(bal.GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='002'", id), cs).importe))
        ' The column names are bracketed because "Tipo Factor" has a space; the filter matches
        ' key, tax, factor type, amount 160 and voucher ID together.
        Assert.NotNull(bal.GetEntityObjects(String.Format("[{0}]='002' AND [{1}]='IVA' AND [{2}]='Tasa' AND [{3}]={4} AND [{5}]={6} ", "Clave_Impuesto", "impuesto", "Tipo Factor", "importe", 160, "IdComprobante", id), cs))
        ' No row for key 003 gives Nothing, not an empty object.
        Assert.Null(bal.GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='003'", id), cs))
    End Sub

    <Fact>
    Public Sub SatStatus_ChangesOnlyThatVoucher_AndAnUnknownUuidChangesNothing()
        UseStandIn()
        Dim bal As New CLS_gMaestraBAL
        Dim uuids = {Guid.NewGuid().ToString().ToUpper, Guid.NewGuid().ToString().ToUpper}
        For Each u In uuids
            bal.Save(CLS_IoXMLBAL.CreategMaestraObject(ImportRow(WriteCfdi(u), u)))
        Next
        ' Only the first voucher is marked cancelled and valid, with Informacion set to
        ' "Cancelado".
        Dim cancelled = bal.GetEntityObjectsByUUID(uuids(0))
        cancelled.Cancelado = True
        cancelled.IsValid = True
        cancelled.Informacion = "Cancelado"
        ' The update returns the number of rows changed: 1 for the matched UUID, and 0 below for
        ' an unknown one.
        Assert.Equal(1, bal.ActualizarFechaCambioEstatus(cancelled))
        Assert.True(bal.GetEntityObjectsByUUID(uuids(0)).Cancelado)
        Assert.False(bal.GetEntityObjectsByUUID(uuids(1)).Cancelado)
        Assert.Equal(0, bal.ActualizarFechaCambioEstatus(New CLS_gMaestraInfo With {.uuid = Guid.NewGuid().ToString()}))
    End Sub

    <Fact>
    Public Sub MovingVouchersToAnotherGroup_RollsBackWithTheDeletedGroup()
        UseStandIn()
        Dim groups As New CLS_AgrupacionesBAL
        ' Each group name carries a GUID, so the old group holds only this test's voucher.
        Dim oldId = groups.Save(New CLS_AgrupacionesInfo With {.Nombre = "Viejo " & Guid.NewGuid().ToString("N"), .Origen = "Proveedores", .TipoComprobante = "ingreso"})
        Dim newId = groups.Save(New CLS_AgrupacionesInfo With {.Nombre = "Nuevo " & Guid.NewGuid().ToString("N"), .Origen = "Proveedores", .TipoComprobante = "ingreso"})
        Dim bal As New CLS_gMaestraBAL
        Dim u = Guid.NewGuid().ToString().ToUpper
        Dim info = CLS_IoXMLBAL.CreategMaestraObject(ImportRow(WriteCfdi(u), u))
        info.AgrupacionId = oldId
        bal.Save(info)

        ' The group delete and the voucher move share one transaction, so rolling it back restores
        ' both the old group and the voucher's group ID.
        Using tran As New CLS_SqlCommandWithTransaction(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Assert.True(groups.Delete(oldId, tran))
            ' One row moves: the only voucher in the old group.
            Assert.Equal(1, bal.UpdateIdAgrupaciones(newId, oldId, tran))
            tran.RollBackTransaction()
        End Using
        Assert.Equal(oldId, bal.GetEntityObjectsByUUID(u).AgrupacionId)
        Assert.NotNull(groups.GetEntityObjects(oldId))

        ' Once committed, the same steps move the voucher to the new group and remove the old
        ' group for good.
        Using tran As New CLS_SqlCommandWithTransaction(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Assert.True(groups.Delete(oldId, tran))
            Assert.Equal(1, bal.UpdateIdAgrupaciones(newId, oldId, tran))
            tran.CommitTransaction()
        End Using
        Assert.Equal(newId, bal.GetEntityObjectsByUUID(u).AgrupacionId)
        Assert.Null(groups.GetEntityObjects(oldId))
        ' Deleting a group that is already gone, with no transaction, gives False.
        Assert.False(groups.Delete(oldId, Nothing))
    End Sub

    <Fact>
    Public Sub Groups_ListTheirVouchersByMonth_AndAVoucherLeavesItsGroup()
        Dim cs = UseStandIn()
        Dim bal As New CLS_gMaestraBAL
        Dim u = Guid.NewGuid().ToString().ToUpper
        Dim info = CLS_IoXMLBAL.CreategMaestraObject(ImportRow(WriteCfdi(u), u))
        ' Mes is set to Marzo so that the monthly lookups below find the voucher.
        info.Mes = "Marzo"
        Dim id = bal.Save(info)
        Dim month = bal.GetEntityObjectsbyMesAño("Marzo", 2026, False, "'Clientes','Proveedores','Recibos de Nómina'")
        Dim listed = month.Single(Function(x) x.ID = id)
        ' The monthly list leaves XML empty, and GetXML fetches it by ID.
        Assert.Equal("", listed.XML)
        Assert.Contains(u, bal.GetXML(id))
        ' The origin list filters the month: Clientes alone leaves out this Proveedores voucher,
        ' and so does the April lookup.
        Assert.DoesNotContain(bal.GetEntityObjectsbyMesAño("Marzo", 2026, False, "Clientes"), Function(x) x.ID = id)
        Assert.DoesNotContain(bal.GetEntityObjectsbyMesAño("Abril", 2026, True, "Proveedores"), Function(x) x.ID = id)
        ' A group name is captured in its book (eBook screen); here it is written straight into that book.
        Dim groupId = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.Functions.InsertinBook("gGruposNombre",
            New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Nombre", "Grupo " & u.Substring(0, 8))}, Nothing, cs)
        Dim names As New CLS_GruposNombresBAL
        ' A new group name has month 0 until GrabaMesAnioGrupo gives it March 2026.
        Assert.Equal(0, names.GetEntityObjects(groupId).MesGrupo)
        names.GrabaMesAnioGrupo(groupId, 3, 2026)
        Assert.Contains(names.GetEntityObjects(3, 2026), Function(g) g.Id = groupId)

        Dim grouped As New CLS_GruposComprobantesBAL
        Assert.Null(grouped.GetEntityObjectByGroupId(groupId))
        grouped.Save(New CLS_GruposComprobantesInfo With {.GruposNombreId = groupId, .gMaestraId = id, .UUID = u, .Mes = "Marzo", .Año = 2026, .RFC = info.RFCEmisor, .Monto = info.Total})
        ' GetGruposInfoDt returns the month's rows as a table, and Select narrows them to this
        ' group.
        Dim rows = grouped.GetGruposInfoDt("Marzo", 2026).Select(String.Format("idGrupo = {0}", groupId))
        Assert.Single(rows)
        Assert.Equal(id, CInt(rows(0)("gMaestraID")))
        ' SerieFolio comes back as A101, the same text that the output file name carries.
        Assert.Equal("A101", rows(0)("SerieFolio").ToString)
        Assert.Empty(grouped.GetGruposInfoDt("Abril", 2026).Select(String.Format("idGrupo = {0}", groupId)))

        ' Deleting by gMaestra ID and group ID removes one row, after which the group has no
        ' voucher.
        Assert.Equal(1, grouped.Delete(id, groupId))
        Assert.Null(grouped.GetEntityObjectByGroupId(groupId))
    End Sub

    <Fact>
    Public Sub ExpressPurchaseOrder_FromAnImportedCfdi_IsNewAndCarriesTheInvoice()
        UseStandIn()
        Dim u = Guid.NewGuid().ToString().ToUpper
        Call New CLS_gMaestraBAL().Save(CLS_IoXMLBAL.CreategMaestraObject(ImportRow(WriteCfdi(u), u)))
        Dim oc As New OC.CLS_gControlOrdenCompra_BAL
        ' GetXMLOC builds the order as a DataSet: table 0 holds the header, and table 1 holds the
        ' lines, here only the Pieza concept.
        Dim ds = oc.GetXMLOC(u)
        Dim header = ds.Tables(0).Rows(0)
        ' The order is new and express: status N, order type E, the supplier key is the emisor's
        ' RFC, and the grand total is 1160.
        Assert.Equal("N", header("Estatus"))
        Assert.Equal("E", header("TipoOrden"))
        Assert.Equal("AAA010101AAA", header("ClaveProveedor"))
        Assert.Equal(1160D, CDec(header("GranTotal")))
        Assert.Equal("1", header("TipoCambio").ToString)
        Assert.Equal(1, ds.Tables(1).Rows.Count)
        Assert.Equal("Pieza", ds.Tables(1).Rows(0)("Descripcion"))
        ' A UUID that was never imported gives Nothing instead of an empty DataSet.
        Assert.Null(oc.GetXMLOC(Guid.NewGuid().ToString()))
    End Sub

    <Fact>
    Public Sub PurchaseOrder_StatusIsKept_AndASaveOverAnIdUpdatesIt()
        UseStandIn()
        Dim oc As New OC.CLS_gControlOrdenCompra_BAL
        Dim info As New EntityObjects.OC.CLS_gControlOrdenCompra_Info With {.UUID = Guid.NewGuid().ToString().ToUpper, .NoDeOrden = "OC-7", .RFCProveedor = "AAA010101AAA",
                                                                             .Estatus = EntityObjects.OC.CLS_gControlOrdenCompra_Info.EstatusFactura.En_Captura}
        ' A save with no Id inserts the order and returns the new ID.
        Dim id = oc.Save(info)
        Assert.True(id > 0)
        Assert.Equal(CInt(EntityObjects.OC.CLS_gControlOrdenCompra_Info.EstatusFactura.En_Captura), CInt(oc.GetEntityObject(id).Estatus))
        info.Id = id
        info.Estatus = EntityObjects.OC.CLS_gControlOrdenCompra_Info.EstatusFactura.Registrada
        ' With Id set, Save updates that order and returns the same ID, and the new status
        ' Registrada is read back.
        Assert.Equal(id, oc.Save(info))
        Assert.Equal(CInt(EntityObjects.OC.CLS_gControlOrdenCompra_Info.EstatusFactura.Registrada), CInt(oc.GetEntityObject(id).Estatus))
    End Sub

    <Fact>
    Public Sub PurchaseOrderSubsetButtons_AreCreatedOnce()
        UseStandIn()
        Dim oc As New OC.CLS_gControlOrdenCompra_BAL
        ' The second call for configuration 5 adds nothing: exactly the two buttons are found, in
        ' this order.
        oc.AddBotonesVisualesToSubset(5)
        oc.AddBotonesVisualesToSubset(5)
        Dim buttons = New InternalBooks.CLS_Button().FindBy(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ButtonInfo With {.IdConfiguracion = 5, .ProgramName = "gControlOrdenCompra"})
        Assert.Equal({"Relacionar Facturas a OC Existente.", "Crear OC express"}, buttons.Select(Function(b) b.Prompt))
    End Sub

    <Fact>
    Public Sub Bitacora_PushWritesOneEntry()
        UseStandIn()
        Dim file = "F-" & Guid.NewGuid().ToString("N") & ".xml"
        ' PushBitacora returns the NUM_DOC of the new gBitacora row, and 7 is stored in
        ' IdgMaestra.
        Dim id = CLS_BitacoraBAL.PushBitacora("Descargas de XML", file, "", 7, "Descarga OK", "Proveedores", "")
        Assert.True(id > 0)
        ' GetHeaderTableName gives the physical table behind the gBitacora book, which the query
        ' then reads by file name.
        Dim table = New CLS_MAESTRA().GetHeaderTableName("gBitacora")
        Dim dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE FileName = @f", table), LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString,
                                            New SqlClient.SqlParameter("@f", file))
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(id, CInt(dt.Rows(0)("NUM_DOC")))
        Assert.Equal("Descargas de XML", dt.Rows(0)("Evento"))
        Assert.Equal(7, CInt(dt.Rows(0)("IdgMaestra")))
        ' The event date is stamped with the current day.
        Assert.Equal(Now.Date, CDate(dt.Rows(0)("FechaDeEvento")).Date)
    End Sub

    <Fact>
    Public Sub Addenda_IsRemovedOnce()
        ' The CFDI from WriteCfdi carries both an Addenda and a TimbreFiscalDigital node.
        Dim info As New CLS_ComprobanteInfo With {.CFDXML = IO.File.ReadAllText(WriteCfdi(Guid.NewGuid().ToString()))}
        Dim ioBal As New CLS_IoXMLBAL
        Assert.True(ioBal.RemoveAddendaNode(info))
        Assert.DoesNotContain("Addenda", info.CFDXML)
        Assert.Contains("TimbreFiscalDigital", info.CFDXML)
        ' A second call finds no Addenda left and returns False.
        Assert.False(ioBal.RemoveAddendaNode(info))
    End Sub

End Class
