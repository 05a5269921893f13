Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>The imported vouchers (gMaestra book): saving them, finding them and changing their status.</summary>
    Partial Public Class CLS_gMaestraBAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_gMaestraDAL
            Return New CLS_gMaestraDAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>
        ''' Saves the voucher: a new record when its ID is 0, over the record ID otherwise. When the voucher
        ''' carries no XML, the XML is read from the file it was imported from. Returns the record's ID.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_gMaestraInfo, Optional ByVal FullFileName As String = Nothing, Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As Integer
            If String.IsNullOrEmpty(Info.XML) AndAlso Not String.IsNullOrEmpty(FullFileName) AndAlso IO.File.Exists(FullFileName) Then
                Info.XML = IO.File.ReadAllText(FullFileName)
            End If
            If Info.ID > 0 Then
                Dal().Update(Info, Transaction)
            Else
                Info.ID = Dal().Insert(Info, Transaction)
            End If
            Return Info.ID
        End Function

        ''' <summary>The voucher with that record number, or Nothing.</summary>
        Public Function GetEntityObjects(ByVal Id As Integer) As CLS_gMaestraInfo
            Dim dt As DataTable = Dal().GetWhere("NUM_DOC", Id)
            If dt.Rows.Count = 0 Then Return Nothing
            Return Dal().GetEntityObject(dt.Rows(0))
        End Function

        ''' <summary>Every active voucher.</summary>
        Public Function GetEntityObjects() As List(Of CLS_gMaestraInfo)
            Return Dal().GetWhere("1", 1).Rows.Cast(Of DataRow).Select(Function(r) Dal().GetEntityObject(r)).ToList()
        End Function

        ''' <summary>The active vouchers of an origin (Clientes, Proveedores, Recibos de Nómina …).</summary>
        Public Function GetEntityObjects(ByVal Origen As String) As List(Of CLS_gMaestraInfo)
            Return Dal().GetWhere(New CLS_gMaestraInfo.FieldNames().Origen, Origen).Rows.Cast(Of DataRow).Select(Function(r) Dal().GetEntityObject(r)).ToList()
        End Function

        ''' <summary>
        ''' The vouchers of a month (its name, as gMaestra keeps it: Enero …) and year, of the origins given as a list
        ''' ("Clientes" or "'Clientes','Proveedores'"). The XML is left out unless IncluirXML; GetXML reads it per voucher.
        ''' </summary>
        Public Function GetEntityObjectsbyMesAño(ByVal Mes As String, ByVal Anio As Integer, ByVal IncluirXML As Boolean, ByVal Origenes As String) As List(Of CLS_gMaestraInfo)
            Return GetEntityObjectsbyMesAño(Mes, Anio, IncluirXML, New CLS_gMaestraInfo.FieldNames, Origenes)
        End Function

        Public Function GetEntityObjectsbyMesAño(ByVal Mes As String, ByVal Anio As Integer, ByVal IncluirXML As Boolean, ByVal Campos As CLS_gMaestraInfo.FieldNames, ByVal Origenes As String) As List(Of CLS_gMaestraInfo)
            Dim origins = If(Origenes, "").Split(","c).Select(Function(o) o.Trim.Trim("'"c).Trim).Where(Function(o) o <> "").ToList()
            Dim names As New List(Of String) From {"@m", "@a"}
            Dim values As New List(Of Object) From {Mes, Anio}
            For i As Integer = 0 To origins.Count - 1
                names.Add("@o" & i)
                values.Add(origins(i))
            Next
            Dim dal = Me.Dal()
            Dim sql As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND {1} = @m AND {2} = @a{3} ORDER BY NUM_DOC", dal.HeaderTableName(), Campos.Mes, Campos.Año,
                                              If(origins.Count = 0, "", String.Format(" AND {0} IN ({1})", Campos.Origen, String.Join(",", names.Skip(2)))))
            Dim list = dal.ExecuteDatatable(sql, names.ToArray(), values.ToArray()).Rows.Cast(Of DataRow).Select(Function(r) dal.GetEntityObject(r)).ToList()
            If Not IncluirXML Then list.ForEach(Sub(x) x.XML = "")
            Return list
        End Function

        ''' <summary>The voucher a row of gMaestra (as a grid shows it) holds.</summary>
        Public Function GetEntityObjects(ByVal Row As DataRow) As CLS_gMaestraInfo
            Return Dal().GetEntityObject(Row)
        End Function

        ''' <summary>Writes the XML to a new temporary file and returns its path (the caller deletes it).</summary>
        Public Function DownloadXml(ByVal XML As String) As String
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
            IO.File.WriteAllText(path, XML, Text.Encoding.UTF8)
            Return path
        End Function

        ''' <summary>The voucher with that fiscal folio (UUID, compared in capitals), or Nothing.</summary>
        Public Function GetEntityObjectsByUUID(ByVal UUID As String) As CLS_gMaestraInfo
            Dim dt As DataTable = Dal().GetWhere(New CLS_gMaestraInfo.FieldNames().uuid, If(UUID, "").Trim.ToUpper)
            If dt.Rows.Count = 0 Then Return Nothing
            Return Dal().GetEntityObject(dt.Rows(0))
        End Function

        ''' <summary>True when a voucher with that UUID was imported already.</summary>
        Public Function ExistComprobante(ByVal UUID As String) As Boolean
            Return GetEntityObjectsByUUID(UUID) IsNot Nothing
        End Function

        ''' <summary>The XML of the voucher with that record number ("" when there is none).</summary>
        Public Function GetXML(ByVal Id As Integer) As String
            Dim info As CLS_gMaestraInfo = GetEntityObjects(Id)
            Return If(info Is Nothing, "", info.XML)
        End Function

        ''' <summary>The XML of the voucher with that UUID ("" when there is none).</summary>
        Public Function GetXML(ByVal UUID As String) As String
            Dim info As CLS_gMaestraInfo = GetEntityObjectsByUUID(UUID)
            Return If(info Is Nothing, "", info.XML)
        End Function

        ''' <summary>The XML of the voucher with that UUID, whatever its type (same as GetXML by UUID).</summary>
        Public Function GetGenericXML(ByVal UUID As String) As String
            Return GetXML(UUID)
        End Function

        ''' <summary>Marks the voucher as cancelled or in force.</summary>
        Public Function UpdateStatus(ByVal Id As Integer, ByVal Cancelado As Boolean) As Integer
            Return Dal().UpdateWhere("Cancelado = @c WHERE NUM_DOC = @id", {"@c", "@id"}, {If(Cancelado, 1, 0), Id})
        End Function

        ''' <summary>Marks the voucher as cancelled or in force, with the date of the cancellation.</summary>
        Public Function UpdateStatusAndFhaCancel(ByVal Id As Integer, ByVal Cancelado As Boolean, ByVal FechaCancelacion As Date) As Integer
            Return Dal().UpdateWhere("Cancelado = @c, FechaCancelacion = @f WHERE NUM_DOC = @id", {"@c", "@f", "@id"}, {If(Cancelado, 1, 0), FechaCancelacion, Id})
        End Function

        ''' <summary>
        ''' Writes the SAT status the voucher (found by UUID) was given — cancelled, valid, its information —
        ''' and dates the change now. Returns the records changed (0 when the UUID is unknown).
        ''' </summary>
        Public Function ActualizarFechaCambioEstatus(ByVal Info As CLS_gMaestraInfo) As Integer
            Return Dal().UpdateWhere("Cancelado = @c, IsValid = @v, Informacion = @i, FechaCambioEstatus = @f WHERE NUM_DOC > 0 AND uuid = @u",
                                     {"@c", "@v", "@i", "@f", "@u"}, {If(Info.Cancelado, 1, 0), If(Info.IsValid, 1, 0), Info.Informacion, Now, If(Info.uuid, "").Trim.ToUpper})
        End Function

        ''' <summary>Moves every voucher of the classification OldId to NewId, in the caller's transaction; returns how many moved.</summary>
        Public Function UpdateIdAgrupaciones(ByVal NewId As Integer, ByVal OldId As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Return Dal().UpdateWhere("AgrupacionId = @new WHERE NUM_DOC > 0 AND AgrupacionId = @old", {"@new", "@old"}, {NewId, OldId}, Transaction)
        End Function

        ''' <summary>Clears the "policy generated" mark of the vouchers with those record numbers.</summary>
        Public Function DesmarcarPoliza(ByVal Ids As List(Of String)) As Integer
            Dim count As Integer = 0
            For Each id As String In Ids
                count += Dal().UpdateWhere("PolizaGenerada = 0 WHERE NUM_DOC = @id", {"@id"}, {CInt(id)})
            Next
            Return count
        End Function

        ''' <summary>
        ''' The name (without extension) of the file a voucher is exported to: the format with each [FIELD] replaced by
        ''' that field of the voucher (dates as yyyyMMdd). With no format, [RFCRECEPTOR]_[SERIE][FOLIO].
        ''' </summary>
        Public Function GetMaestraOutputFileName(ByVal Info As CLS_gMaestraInfo, ByVal NameFormat As String) As String
            Dim name As String = If(String.IsNullOrEmpty(NameFormat), "[RFCRECEPTOR]_[SERIE][FOLIO]", NameFormat)
            For Each p In GetType(CLS_gMaestraInfo).GetProperties()
                Dim v As Object = p.GetValue(Info, Nothing)
                Dim text As String = If(TypeOf v Is Date, CDate(v).ToString("yyyyMMdd"), If(v, "").ToString)
                name = name.Replace(String.Format("[{0}]", p.Name.ToUpper), text)
            Next
            Return name
        End Function

    End Class

End Namespace
