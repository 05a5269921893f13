Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace DataLayer

    ''' <summary>The voucher groups (option GAT): the group names (gGruposNombre) and the vouchers in each (gGruposComprobantes).</summary>
    Public Class CLS_GruposDAL
        Inherits CLS_BaseDataObject

        Public Const NombresBook As String = "gGruposNombre"
        Public Const ComprobantesBook As String = "gGruposComprobantes"

        ''' <summary>
        ''' Header table of either book, looked up on every call; every query below builds its SQL
        ''' around it.
        ''' </summary>
        Public Function Table(ByVal Book As String) As String
            Return New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(Book)
        End Function

        Public Function GetNombres(ByVal Where As String, ByVal Names As String(), ByVal Values As Object()) As List(Of CLS_GruposNombresInfo)
            ' The condition is always appended after AND, so callers must pass one, with its
            ' parameters in Names and Values.
            Dim dt = ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND {1} ORDER BY NUM_DOC", Table(NombresBook), Where), Names, Values)
            ' A NULL month or year of a group reads as 0.
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) New CLS_GruposNombresInfo With {
                .Id = CInt(r("NUM_DOC")), .Nombre = r("Nombre").ToString, .Descripcion = r("Descripcion").ToString,
                .MesGrupo = If(IsDBNull(r("MesGrupo")), 0, CInt(r("MesGrupo"))), .AnioGrupo = If(IsDBNull(r("AnioGrupo")), 0, CInt(r("AnioGrupo")))}).ToList()
        End Function

        Public Function GetComprobantes(ByVal Where As String, ByVal Names As String(), ByVal Values As Object()) As List(Of CLS_GruposComprobantesInfo)
            Dim dt = ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND {1} ORDER BY NUM_DOC", Table(ComprobantesBook), Where), Names, Values)
            ' Unlike GetNombres, these numeric columns have no NULL check, so a NULL in
            ' GruposNombreId, gMaestraId, Anio or Monto makes the conversion throw. The Anio
            ' column fills the Año property.
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) New CLS_GruposComprobantesInfo With {
                .Id = CInt(r("NUM_DOC")), .GruposNombreId = CInt(r("GruposNombreId")), .gMaestraId = CInt(r("gMaestraId")), .UUID = r("UUID").ToString,
                .Mes = r("Mes").ToString, .Año = CInt(r("Anio")), .RFC = r("RFC").ToString, .Monto = CDbl(r("Monto"))}).ToList()
        End Function

        Public Function InsertComprobante(ByVal Info As CLS_GruposComprobantesInfo) As Integer
            ' Mes is written as text and Anio and Monto as numbers, matching how GetGruposInfoDt
            ' compares them.
            Dim t = ModEnums.FieldType.String, n = ModEnums.FieldType.Numeric
            Return Functions.InsertinBook(ComprobantesBook, New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("GruposNombreId", Info.GruposNombreId, n), New CLS_FieldValues("gMaestraId", Info.gMaestraId, n),
                New CLS_FieldValues("UUID", Info.UUID, t), New CLS_FieldValues("Mes", Info.Mes, t), New CLS_FieldValues("Anio", Info.Año, n),
                New CLS_FieldValues("RFC", Info.RFC, t), New CLS_FieldValues("Monto", Info.Monto, n)}, Nothing, ConnectionString)
        End Function

        ''' <summary>Deletes the book's rows matching the condition (their numbers negated, the books' way); returns how many.</summary>
        Public Function Delete(ByVal Book As String, ByVal Where As String, ByVal Names As String(), ByVal Values As Object()) As Integer
            ' Only rows still active are negated, so repeating a delete changes nothing and
            ' returns 0.
            Return ExecuteNonQuery(String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC > 0 AND {1}", Table(Book), Where), Names, Values)
        End Function

        Public Function SetPeriodo(ByVal Id As Integer, ByVal Mes As Integer, ByVal Anio As Integer) As Integer
            ' Sets the month and year of one group name by its number, whether or not that row is
            ' still active.
            Return ExecuteNonQuery(String.Format("UPDATE {0} SET MesGrupo = @m, AnioGrupo = @a WHERE NUM_DOC = @id", Table(NombresBook)), {"@m", "@a", "@id"}, {Mes, Anio, Id})
        End Function

        ''' <summary>The vouchers grouped in a month (name, as gMaestra keeps it) and year, with their group and voucher data.</summary>
        Public Function GetGruposInfoDt(ByVal Mes As String, ByVal Anio As Integer) As DataTable
            ' The INNER JOIN to the names drops vouchers whose group was deleted, because a
            ' negated number no longer matches. The LEFT JOIN keeps vouchers missing from
            ' gMaestra, with empty voucher columns. SerieFolio joins Serie and Folio, and in SQL
            ' Server a NULL in either gives NULL by default. Rows are sorted by group name, then
            ' number.
            Dim sql As String = String.Format(
                "SELECT N.Nombre, G.NUM_DOC AS Num_Doc, G.gMaestraId AS gMaestraID, M.Serie + M.Folio AS SerieFolio, G.UUID, M.RazonSocialEmisor, " &
                "M.RazonSocialReceptor, M.Total, M.Origen, M.TipoComprobante, G.GruposNombreId AS idGrupo " &
                "FROM {0} G INNER JOIN {1} N ON N.NUM_DOC = G.GruposNombreId LEFT JOIN {2} M ON M.NUM_DOC = G.gMaestraId " &
                "WHERE G.NUM_DOC > 0 AND G.Mes = @m AND G.Anio = @a ORDER BY N.Nombre, G.NUM_DOC",
                Table(ComprobantesBook), Table(NombresBook), Table(CLS_gMaestraDAL.m_BookName))
            Return ExecuteDatatable(sql, {"@m", "@a"}, {Mes, Anio})
        End Function

    End Class

End Namespace
