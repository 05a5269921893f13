Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>Reads and writes the vouchers of the gMaestra book (its header table, found by book name).</summary>
    Partial Public Class CLS_gMaestraDAL
        Inherits CLS_BaseDataObject

        ''' <summary>
        ''' Maps gMaestra vouchers between CLS_gMaestraInfo and the book's header table. Values
        ''' flattens an entity into tagged column and value pairs for InsertinBook and UpdateinBook,
        ''' and GetEntityObject rebuilds an entity from a DataRow. HeaderTableName looks the table
        ''' up through CLS_MAESTRA on every call, so GetWhere and UpdateWhere each repeat that
        ''' lookup before their own query. Dates travel as ISO text, with Date.MinValue standing for
        ''' NULL. Flags are written as numbers and read back as nonzero. Reading fills missing
        ''' columns and NULLs with empty text, zero or Date.MinValue.
        ''' </summary>
        Public Const m_BookName As String = "gMaestra"
        ''' <summary>
        ''' Values and GetEntityObject both take their column names from F, so renaming a column
        ''' there changes writing and reading together.
        ''' </summary>
        Private ReadOnly F As New CLS_gMaestraInfo.FieldNames

        Public ReadOnly Property BookName As String
            Get
                Return m_BookName
            End Get
        End Property

        Public Function HeaderTableName() As String
            ' Each call builds a new CLS_MAESTRA with this object's connection string; the name is
            ' not cached.
            Return New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(m_BookName)
        End Function

        ''' <summary>A date as the ISO text the book's DATETIME columns take; an unset date is NULL.</summary>
        Private Shared Function DateValue(ByVal Value As Date) As Object
            ' Date.MinValue is the unset marker in both directions: GetEntityObject turns a NULL
            ' into MinValue, and this turns MinValue back into NULL.
            If Value = Date.MinValue Then Return Nothing
            ' The "s" format is the culture-invariant sortable pattern yyyy-MM-ddTHH:mm:ss, so the
            ' text does not depend on the machine's regional settings.
            Return Value.ToString("s")
        End Function

        Private Function Values(ByVal I As CLS_gMaestraInfo) As List(Of CLS_FieldValues)
            ' Each pair is tagged as text (t) or numeric (n). Dates go as t because DateValue has
            ' already turned them into text.
            Dim t = ModEnums.FieldType.String, n = ModEnums.FieldType.Numeric
            ' SeConvirtioMXN is turned into 1 or 0 here. The other flags are passed as Booleans
            ' under the numeric tag.
            Dim list As New List(Of CLS_FieldValues) From {
                New CLS_FieldValues(F.uuid, I.uuid, t), New CLS_FieldValues(F.Version, I.VersionCFDI, t),
                New CLS_FieldValues(F.Serie, I.Serie, t), New CLS_FieldValues(F.Folio, I.Folio, t),
                New CLS_FieldValues(F.FechaFacturacion, DateValue(I.FechaFacturacion), t), New CLS_FieldValues(F.FechaTimbrado, DateValue(I.FechaTimbrado), t),
                New CLS_FieldValues(F.Año, I.Año, n), New CLS_FieldValues(F.Mes, I.Mes, t),
                New CLS_FieldValues(F.Origen, I.Origen, t), New CLS_FieldValues(F.TipoComprobante, I.TipoComprobante, t),
                New CLS_FieldValues(F.RFCEmisor, I.RFCEmisor, t), New CLS_FieldValues(F.RazonSocialEmisor, I.RazonSocialEmisor, t),
                New CLS_FieldValues(F.RFCReceptor, I.RFCReceptor, t), New CLS_FieldValues(F.RazonSocialReceptor, I.RazonSocialReceptor, t),
                New CLS_FieldValues(F.Subtotal, I.Subtotal, n), New CLS_FieldValues(F.Descuento, I.Descuento, n),
                New CLS_FieldValues(F.Iva, I.Iva, n), New CLS_FieldValues(F.Total, I.Total, n),
                New CLS_FieldValues(F.Moneda, I.Moneda, t), New CLS_FieldValues(F.TipoDeCambio, I.TipoDeCambio, n),
                New CLS_FieldValues(F.FormaDePago, I.FormaDePago, t), New CLS_FieldValues(F.MetodoDePago, I.MetodoDePago, t),
                New CLS_FieldValues(F.LugarExpedicion, I.LugarExpedicion, t), New CLS_FieldValues(F.XML, I.XML, t),
                New CLS_FieldValues(F.IsValid, I.IsValid, n), New CLS_FieldValues(F.Informacion, I.Informacion, t),
                New CLS_FieldValues(F.Cancelado, I.Cancelado, n), New CLS_FieldValues(F.FechaCancelacion, DateValue(I.FechaCancelacion), t),
                New CLS_FieldValues(F.AcuseCancelado, I.AcuseCancelado, t), New CLS_FieldValues(F.CanceladoContabilizado, I.CanceladoContabilizado, n),
                New CLS_FieldValues(F.AgrupacionId, I.AgrupacionId, n), New CLS_FieldValues(F.IdPDF, I.IdPDF, n),
                New CLS_FieldValues(F.PolizaGenerada, I.PolizaGenerada, n), New CLS_FieldValues(F.ClaveNomina, I.ClaveNomina, t),
                New CLS_FieldValues(F.TipoNomina, I.TipoNomina, t), New CLS_FieldValues(F.PeriodicidadPago, I.PeriodicidadPago, t),
                New CLS_FieldValues(F.FechaPago, DateValue(I.FechaPago), t), New CLS_FieldValues(F.MontoPago, I.MontoPago, n),
                New CLS_FieldValues(F.Sucursal, I.Sucursal, t), New CLS_FieldValues(F.FechaGeneracionPoliza, DateValue(I.FechaGeneracionPoliza), t),
                New CLS_FieldValues(F.SeConvirtioMXN, If(I.SeConvirtioMXN, 1, 0), n), New CLS_FieldValues(F.ISHImporte, I.ISHImporte, n),
                New CLS_FieldValues(F.ISHPorcentaje, I.ISHPorcentaje, n)}
            ' Adds 20 more pairs: Observaciones1 to 10 as text and ExtraNumerico1 to 10 as
            ' numeric. They are read by late-bound CallByName, so the entity must have properties
            ' with exactly these names, or the call fails at run time. These column names are
            ' literal strings and do not come from F.
            For k As Integer = 1 To 10
                list.Add(New CLS_FieldValues("Observaciones" & k, CallByName(I, "Observaciones" & k, CallType.Get), t))
                list.Add(New CLS_FieldValues("ExtraNumerico" & k, CallByName(I, "ExtraNumerico" & k, CallType.Get), n))
            Next
            Return list
        End Function

        Public Function Insert(ByVal Info As CLS_gMaestraInfo, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            ' Insert and Update send the same column set from Values, so a field added there is
            ' written by both.
            Return Functions.InsertinBook(m_BookName, Values(Info), Transaction, ConnectionString)
        End Function

        Public Function Update(ByVal Info As CLS_gMaestraInfo, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            ' Info.ID, filled from NUM_DOC by GetEntityObject, picks the record to change.
            Return Functions.UpdateinBook(m_BookName, Values(Info), Transaction, Info.ID, ConnectionString)
        End Function

        Private Function Col(ByVal Row As DataRow, ByVal Name As String) As Object
            ' Returns Nothing both when the row's table lacks the column and when the value is
            ' DBNull. Because of this, the If(..., default) calls in GetEntityObject cover partial
            ' SELECTs and NULLs alike.
            If Not Row.Table.Columns.Contains(Name) OrElse IsDBNull(Row(Name)) Then Return Nothing
            Return Row(Name)
        End Function

        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_gMaestraInfo
            Dim I As New CLS_gMaestraInfo
            ' NUM_DOC is the one column read without Col. A row without it, or with a NULL in it,
            ' throws instead of getting a default.
            I.ID = CInt(Row("NUM_DOC"))
            I.uuid = CStr(If(Col(Row, F.uuid), "")) : I.VersionCFDI = CStr(If(Col(Row, F.Version), ""))
            I.Serie = CStr(If(Col(Row, F.Serie), "")) : I.Folio = CStr(If(Col(Row, F.Folio), ""))
            I.FechaFacturacion = CDate(If(Col(Row, F.FechaFacturacion), Date.MinValue)) : I.FechaTimbrado = CDate(If(Col(Row, F.FechaTimbrado), Date.MinValue))
            I.Año = CInt(If(Col(Row, F.Año), 0)) : I.Mes = CStr(If(Col(Row, F.Mes), ""))
            I.Origen = CStr(If(Col(Row, F.Origen), "")) : I.TipoComprobante = CStr(If(Col(Row, F.TipoComprobante), ""))
            I.RFCEmisor = CStr(If(Col(Row, F.RFCEmisor), "")) : I.RazonSocialEmisor = CStr(If(Col(Row, F.RazonSocialEmisor), ""))
            I.RFCReceptor = CStr(If(Col(Row, F.RFCReceptor), "")) : I.RazonSocialReceptor = CStr(If(Col(Row, F.RazonSocialReceptor), ""))
            I.Subtotal = CDbl(If(Col(Row, F.Subtotal), 0)) : I.Descuento = CDbl(If(Col(Row, F.Descuento), 0))
            I.Iva = CDbl(If(Col(Row, F.Iva), 0)) : I.Total = CDbl(If(Col(Row, F.Total), 0))
            I.Moneda = CStr(If(Col(Row, F.Moneda), "")) : I.TipoDeCambio = CDbl(If(Col(Row, F.TipoDeCambio), 0))
            I.FormaDePago = CStr(If(Col(Row, F.FormaDePago), "")) : I.MetodoDePago = CStr(If(Col(Row, F.MetodoDePago), ""))
            I.LugarExpedicion = CStr(If(Col(Row, F.LugarExpedicion), "")) : I.XML = CStr(If(Col(Row, F.XML), ""))
            ' A flag reads True for any nonzero value. CDec also accepts a Boolean from a bit
            ' column, where True becomes -1 and so still reads True.
            I.IsValid = CDec(If(Col(Row, F.IsValid), 0)) <> 0 : I.Informacion = CStr(If(Col(Row, F.Informacion), ""))
            I.Cancelado = CDec(If(Col(Row, F.Cancelado), 0)) <> 0 : I.FechaCancelacion = CDate(If(Col(Row, F.FechaCancelacion), Date.MinValue))
            I.AcuseCancelado = CStr(If(Col(Row, F.AcuseCancelado), "")) : I.CanceladoContabilizado = CDec(If(Col(Row, F.CanceladoContabilizado), 0)) <> 0
            I.AgrupacionId = CInt(If(Col(Row, F.AgrupacionId), 0)) : I.IdPDF = CInt(If(Col(Row, F.IdPDF), 0))
            I.PolizaGenerada = CDec(If(Col(Row, F.PolizaGenerada), 0)) <> 0 : I.ClaveNomina = CStr(If(Col(Row, F.ClaveNomina), ""))
            I.TipoNomina = CStr(If(Col(Row, F.TipoNomina), "")) : I.PeriodicidadPago = CStr(If(Col(Row, F.PeriodicidadPago), ""))
            I.FechaPago = CDate(If(Col(Row, F.FechaPago), Date.MinValue)) : I.MontoPago = CDbl(If(Col(Row, F.MontoPago), 0))
            I.Sucursal = CStr(If(Col(Row, F.Sucursal), ""))
            ' FechaCambioEstatus is read here, but Values does not write it.
            I.FechaGeneracionPoliza = CDate(If(Col(Row, F.FechaGeneracionPoliza), Date.MinValue)) : I.FechaCambioEstatus = CDate(If(Col(Row, F.FechaCambioEstatus), Date.MinValue))
            I.SeConvirtioMXN = CDec(If(Col(Row, F.SeConvirtioMXN), 0)) <> 0
            I.ISHImporte = CDbl(If(Col(Row, F.ISHImporte), 0)) : I.ISHPorcentaje = CDbl(If(Col(Row, F.ISHPorcentaje), 0))
            For k As Integer = 1 To 10
                ' Missing or NULL Observaciones columns become "" and missing or NULL
                ' ExtraNumerico columns become 0. They are set through CallByName, matching the
                ' loop in Values.
                CallByName(I, "Observaciones" & k, CallType.Set, CStr(If(Col(Row, "Observaciones" & k), "")))
                CallByName(I, "ExtraNumerico" & k, CallType.Set, CDbl(If(Col(Row, "ExtraNumerico" & k), 0)))
            Next
            Return I
        End Function

        ''' <summary>The active vouchers whose column equals the value (NUM_DOC &gt; 0: a deleted one is negated).</summary>
        Public Function GetWhere(ByVal Column As String, ByVal Value As Object) As DataTable
            ' Column is put into the SQL text as given, so it must be a real column of the header
            ' table; only Value travels as the parameter @v. Results come in ascending NUM_DOC
            ' order.
            Return ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND {1} = @v ORDER BY NUM_DOC", HeaderTableName(), Column), {"@v"}, {Value})
        End Function

        ''' <summary>Runs an UPDATE on the header table, inside the transaction when there is one; returns the rows changed.</summary>
        Public Function UpdateWhere(ByVal SetAndWhere As String, ByVal Names As String(), ByVal ParamValues As Object(), Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As Integer
            ' SetAndWhere carries the SET list and any WHERE clause; without a WHERE, every row of
            ' the table changes. Example: "Cancelado = 1 WHERE NUM_DOC = @id" with Names {"@id"}
            ' and ParamValues {5}. Names and ParamValues must line up with the @ names in that
            ' text.
            Dim sql As String = String.Format("UPDATE {0} SET {1}", HeaderTableName(), SetAndWhere)
            ' Running through the given transaction ties the update to the caller's other work, so
            ' it commits or rolls back with it.
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, Names, ParamValues)
            Return ExecuteNonQuery(sql, Names, ParamValues)
        End Function

    End Class

End Namespace
