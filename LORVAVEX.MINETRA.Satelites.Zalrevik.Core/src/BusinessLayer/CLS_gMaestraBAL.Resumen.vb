Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>The bulk import's table schemas, the month's taxes of the vouchers and the monthly / annual summaries.</summary>
    Partial Public Class CLS_gMaestraBAL

        Private Shared ReadOnly Meses As String() = {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}

        ''' <summary>
        ''' An empty table with the columns of the book's header (Tipo "1") or detail (Tipo "2") table, for the bulk import to
        ''' fill. A book that does not exist gives a table without columns.
        ''' </summary>
        Public Function GetTableSchemaG(ByVal BookName As String, ByVal Tipo As String) As DataTable
            Dim dal = Me.Dal()
            Dim maestra As New CLS_MAESTRA With {.ConnectionString = dal.ConnectionString}
            Dim table As String = If(Tipo = "2", maestra.GetDetailTableName(BookName), maestra.GetHeaderTableName(BookName))
            Dim dt As DataTable
            If String.IsNullOrEmpty(table) Then
                dt = New DataTable
            Else
                dt = dal.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE 1 = 0", table))
            End If
            dt.TableName = BookName & If(Tipo = "2", "DET", "")
            Return dt
        End Function

        ''' <summary>The record number of the voucher with that UUID (0 when there is none).</summary>
        Public Function GetComprobanteId(ByVal UUID As String) As Integer
            Dim info = GetEntityObjectsByUUID(UUID)
            Return If(info Is Nothing, 0, info.ID)
        End Function

        ''' <summary>The UUID of the voucher with that record number ("" when there is none).</summary>
        Public Function GetUUIDLByID(ByVal Id As Integer) As String
            Dim info = GetEntityObjects(Id)
            Return If(info Is Nothing, "", info.uuid)
        End Function

        ''' <summary>The voucher an invoice import (pre-invoices) finds by UUID, or Nothing.</summary>
        Public Function GetEntityObjectsByUUIDPreFacturas(ByVal UUID As String) As CLS_gMaestraInfo
            Return GetEntityObjectsByUUID(UUID)
        End Function

        ''' <summary>Saves the voucher of an invoice import (pre-invoices) in gMaestra; returns its record number.</summary>
        Public Function SavePreFacturas(ByVal Info As CLS_gMaestraInfo, ByVal FullFileName As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Return Save(Info, FullFileName, Transaction)
        End Function

        ''' <summary>The vouchers of the month when fuel account statements are on: the same vouchers as GetEntityObjectsbyMesAño.</summary>
        Public Function GetEntityObjectsbyMesAño2(ByVal Mes As String, ByVal Anio As Integer, ByVal IncluirXML As Boolean, ByVal Campos As CLS_gMaestraInfo.FieldNames, ByVal Origenes As String) As List(Of CLS_gMaestraInfo)
            Return GetEntityObjectsbyMesAño(Mes, Anio, IncluirXML, If(Campos, New CLS_gMaestraInfo.FieldNames), Origenes)
        End Function

        ''' <summary>
        ''' Writes the status the SAT gave the voucher (cancelled or in force, its information) and dates the change; True
        ''' when the voucher was found and changed.
        ''' </summary>
        Public Function CancelOnSatellite(ByVal Info As CLS_gMaestraInfo, ByVal Campos As CLS_gMaestraInfo.FieldNames) As Boolean
            Info.FechaCambioEstatus = Now
            If Info.Cancelado AndAlso Info.FechaCancelacion = Date.MinValue Then Info.FechaCancelacion = Now
            Dim n = Dal().UpdateWhere("Cancelado = @c, Informacion = @i, FechaCambioEstatus = @f, FechaCancelacion = @fc WHERE NUM_DOC = @id",
                                      {"@c", "@i", "@f", "@fc", "@id"}, {If(Info.Cancelado, 1, 0), Info.Informacion, Now, If(Info.FechaCancelacion = Date.MinValue, CObj(DBNull.Value), Info.FechaCancelacion), Info.ID})
            Return n > 0
        End Function

        ''' <summary>The origins of a list ("Clientes" or "'Clientes','Proveedores'") as SQL parameters after the given ones.</summary>
        Private Shared Function OrigenesSql(ByVal Origenes As String, ByVal Column As String, ByVal Names As List(Of String), ByVal Values As List(Of Object)) As String
            Dim origins = If(Origenes, "").Split(","c).Select(Function(o) o.Trim.Trim("'"c).Trim).Where(Function(o) o <> "").ToList()
            If origins.Count = 0 Then Return ""
            Dim ps As New List(Of String)
            For i As Integer = 0 To origins.Count - 1
                Names.Add("@o" & i) : Values.Add(origins(i)) : ps.Add("@o" & i)
            Next
            Return String.Format(" AND {0} IN ({1})", Column, String.Join(",", ps))
        End Function

        ''' <summary>
        ''' The taxes of the month's vouchers (not cancelled), one row each: ID (the voucher), IMP (the tax's name: "IVA Trasladado
        ''' 16%" itemised by rate, "IVA Trasladado" summed) and IMPORTE.
        ''' </summary>
        Private Function ImpuestosDelMes(ByVal Mes As String, ByVal Anio As Integer, ByVal Origenes As String, ByVal PorTasa As Boolean) As DataTable
            Dim dal = Me.Dal()
            Dim maestra As New CLS_MAESTRA With {.ConnectionString = dal.ConnectionString}
            Dim result As New DataTable
            result.Columns.Add("ID", GetType(Integer))
            result.Columns.Add("IMP", GetType(String))
            result.Columns.Add("IMPORTE", GetType(Decimal))
            For Each kind In {CLS_gImpuestosDAL.TrasladosBook, CLS_gImpuestosDAL.RetencionesBook}
                Dim table = maestra.GetHeaderTableName(kind)
                If String.IsNullOrEmpty(table) Then Continue For
                Dim names As New List(Of String) From {"@m", "@a"}
                Dim values As New List(Of Object) From {Mes, Anio}
                Dim sql = String.Format("SELECT m.NUM_DOC AS ID, t.impuesto, {0} AS tasa, t.importe FROM {1} t INNER JOIN {2} m ON m.NUM_DOC = t.IdComprobante " &
                                        "WHERE m.NUM_DOC > 0 AND m.Mes = @m AND m.Anio = @a{3}",
                                        If(kind = CLS_gImpuestosDAL.TrasladosBook, "t.tasa", "0"), table, dal.HeaderTableName(), OrigenesSql(Origenes, "m.Origen", names, values))
                Dim tipo = If(kind = CLS_gImpuestosDAL.TrasladosBook, "Trasladado", "Retenido")
                For Each r As DataRow In dal.ExecuteDatatable(sql, names.ToArray(), values.ToArray()).Rows
                    Dim tasa As Decimal = If(IsDBNull(r("tasa")), 0D, CDec(r("tasa")))
                    Dim name = String.Format("{0} {1}", r("impuesto"), tipo)
                    If PorTasa AndAlso kind = CLS_gImpuestosDAL.TrasladosBook Then name &= String.Format(" {0:0.####}%", If(tasa < 1, tasa * 100, tasa))
                    Dim existing = result.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CInt(x("ID")) = CInt(r("ID")) AndAlso CStr(x("IMP")) = name)
                    Dim amount As Decimal = If(IsDBNull(r("importe")), 0D, CDec(r("importe")))
                    If existing Is Nothing Then
                        result.Rows.Add(CInt(r("ID")), name, amount)
                    Else
                        existing("IMPORTE") = CDec(existing("IMPORTE")) + amount
                    End If
                Next
            Next
            Return result
        End Function

        ''' <summary>A table with one (decimal) column per tax the month's vouchers carry: the columns the voucher grid adds.</summary>
        Private Shared Function ColumnasImpuestos(ByVal Impuestos As DataTable) As DataTable
            Dim dt As New DataTable
            For Each name In Impuestos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("IMP"))).Distinct().OrderBy(Function(x) x)
                dt.Columns.Add(name, GetType(Decimal))
            Next
            Return dt
        End Function

        ''' <summary>The taxes of the month's vouchers, itemised by rate, as columns (see GetFacturasAndImpuestosbyMesAño3_3).</summary>
        Public Function GetImpuestosbyMesAño3_3(ByVal Mes As String, ByVal Anio As Integer, ByVal Origenes As String) As DataTable
            Return ColumnasImpuestos(ImpuestosDelMes(Mes, Anio, Origenes, True))
        End Function

        ''' <summary>Each voucher's amount of each tax, itemised by rate: ID, IMP, IMPORTE.</summary>
        Public Function GetFacturasAndImpuestosbyMesAño3_3(ByVal Mes As String, ByVal Anio As Integer, ByVal Origenes As String) As DataTable
            Return ImpuestosDelMes(Mes, Anio, Origenes, True)
        End Function

        ''' <summary>The taxes of the month's vouchers, one per tax and kind whatever the rate, as columns.</summary>
        Public Function GetImpuestosbyMesAñoSum3_3(ByVal Mes As String, ByVal Anio As Integer, ByVal Origenes As String) As DataTable
            Return ColumnasImpuestos(ImpuestosDelMes(Mes, Anio, Origenes, False))
        End Function

        ''' <summary>Each voucher's amount of each tax, summed over the rates: ID, IMP, IMPORTE.</summary>
        Public Function GetFacturasAndImpuestosbyMesAñoSum3_3(ByVal Mes As String, ByVal Anio As Integer, ByVal Origenes As String) As DataTable
            Return ImpuestosDelMes(Mes, Anio, Origenes, False)
        End Function

        ''' <summary>
        ''' The summary of the vouchers of a year (and month, 1-12, when given) of the origins: one row per month, origin, type and
        ''' group with Comprobantes (how many), SubTotal, Iva, Total; Fuente says where they were imported to. PorEstatus keeps the
        ''' cancelled ones apart (Estatus Vigente / Cancelado, with the group's AgrupacionId); otherwise only those in force count.
        ''' </summary>
        Private Function Resumen(ByVal Anio As Integer, ByVal Mes As Integer, ByVal Origenes As String, ByVal PorEstatus As Boolean) As DataTable
            Dim dal = Me.Dal()
            Dim names As New List(Of String) From {"@a"}
            Dim values As New List(Of Object) From {Anio}
            Dim where = "NUM_DOC > 0 AND Anio = @a"
            If Not PorEstatus Then where &= " AND (Cancelado IS NULL OR Cancelado = 0)"
            If Mes >= 1 AndAlso Mes <= 12 Then
                where &= " AND Mes = @m"
                names.Add("@m") : values.Add(Meses(Mes - 1))
            End If
            where &= OrigenesSql(Origenes, "Origen", names, values)
            Dim rows = dal.ExecuteDatatable(String.Format("SELECT Anio, Mes, Origen, TipoComprobante, AgrupacionId, Cancelado, Subtotal, Iva, Total FROM {0} WHERE {1}", dal.HeaderTableName(), where),
                                            names.ToArray(), values.ToArray()).Rows.Cast(Of DataRow).ToList()
            Dim groups = New CLS_AgrupacionesDAL With {.ConnectionString = ConnectionString}.GetList("", Nothing, Nothing).ToDictionary(Function(g) g.Id, Function(g) g.Nombre)
            Dim dt As New DataTable
            For Each c In {"Anio", "Mes", "Origen", "TipoComprobante", "Agrupacion", "Fuente"}
                dt.Columns.Add(c, If(c = "Anio", GetType(Integer), GetType(String)))
            Next
            dt.Columns.Add("Comprobantes", GetType(Integer))
            For Each c In {"SubTotal", "Iva", "Total"}
                dt.Columns.Add(c, GetType(Decimal))
            Next
            If PorEstatus Then
                dt.Columns.Add("AgrupacionId", GetType(Integer))
                dt.Columns.Add("Estatus", GetType(String))
            End If
            Dim D = Function(r As DataRow, c As String) If(IsDBNull(r(c)), 0D, CDec(r(c)))
            Dim S = Function(r As DataRow, c As String) If(IsDBNull(r(c)), "", CStr(r(c)))
            Dim Gid = Function(r As DataRow) If(IsDBNull(r("AgrupacionId")), 0, CInt(r("AgrupacionId")))
            Dim Est = Function(r As DataRow) If(D(r, "Cancelado") <> 0, "Cancelado", "Vigente")
            For Each g In rows.GroupBy(Function(r) String.Join("|", S(r, "Mes"), S(r, "Origen"), S(r, "TipoComprobante"), Gid(r), If(PorEstatus, Est(r), "")))
                Dim f = g.First()
                Dim row = dt.Rows.Add(Anio, S(f, "Mes"), S(f, "Origen"), S(f, "TipoComprobante"), If(groups.ContainsKey(Gid(f)), groups(Gid(f)), CLS_AgrupacionesInfo.SinClasificar), "Zalrevik",
                                      g.Count(), g.Sum(Function(r) D(r, "Subtotal")), g.Sum(Function(r) D(r, "Iva")), g.Sum(Function(r) D(r, "Total")))
                If PorEstatus Then
                    row("AgrupacionId") = Gid(f)
                    row("Estatus") = Est(f)
                End If
            Next
            Return dt
        End Function

        ''' <summary>The summary of a month (1-12) of the year by group and status, for the groups' pivot of the vouchers screen.</summary>
        Public Function GetResumenMensual(ByVal Anio As Integer, ByVal Mes As Integer, ByVal Origenes As String) As DataTable
            Return Resumen(Anio, Mes, Origenes, True)
        End Function

        ''' <summary>The summary of the vouchers in force of the whole year by month (option GAK, annual summary).</summary>
        Public Function GetResumenAnual(ByVal Anio As Integer, ByVal Origenes As String) As DataTable
            Return Resumen(Anio, 0, Origenes, False)
        End Function

    End Class

End Namespace
