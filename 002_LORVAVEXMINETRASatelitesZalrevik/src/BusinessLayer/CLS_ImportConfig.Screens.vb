' What 006's configuration screens call on Core.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>Reads of an outside SQL Server (databases, tables, columns) and the check of a layout's field bindings.</summary>
    Partial Public Class CLS_InterfazSql_BAL
        Public Property ConnectionString As String

        Private Function Dal() As CLS_InterfazSql_DAL
            Dim d As New CLS_InterfazSql_DAL
            If Not String.IsNullOrEmpty(ConnectionString) Then d.ConnectionString = ConnectionString
            Return d
        End Function

        Public Function GetDatabases() As DataTable
            Return Dal().GetDatabases()
        End Function

        Public Function GetTablesName() As DataTable
            Return Dal().GetTablesName()
        End Function

        Public Function GetTableColumns(ByVal TableName As String, Optional ByVal vConnectionString As String = "") As List(Of String)
            Return Dal().GetTableColumns(TableName, vConnectionString)
        End Function

        ''' <summary>The fields of the Zalrevik import layout, none bound yet (a new object each call).</summary>
        Public Shared Function GetLayoutBindingFields() As CLS_ExternalTable_InfoBindingFields
            Dim result As New CLS_ExternalTable_InfoBindingFields
            For Each name As String In {"Version", "Folio", "Serie", "UUID", "FechaTimbrado", "FechaFacturacion", "FechaPago", "RazonSocialEmisor",
                                        "RazonSocialReceptor", "RFCEmisor", "RFCReceptor", "FormaDePago", "MetodoDePago", "Moneda", "ClaveNomina",
                                        "PeriodicidadPago", "FechaGeneracionPoliza", "Observaciones1", "Observaciones2", "Observaciones3",
                                        "Observaciones4", "Observaciones5", "TipoCambio", "Subtotal", "Iva", "Total", "Cancelado", "PolizaGenerada",
                                        "Origen", "TipoComprobante", "TipoNomina"}
                result.Field.Add(New CLS_ExternalTable_InfoBindingFieldsField With {.FieldName = name, .BindingFieldName = ""})
            Next
            Return result
        End Function

        ''' <summary>
        ''' Checks configuration (ConfigId, ConfigKey): its server and its bindings must exist, and every bound column must be a
        ''' column of the server's table. Throws with the reason when not.
        ''' </summary>
        Public Sub LayoutCheckConfig(ByVal Info As CLS_ExternalTable_Info, ByVal ConfigId As Integer, ByVal ConfigKey As String)
            If Info Is Nothing Then Throw New Exception("No se recibió la configuración del servidor.")
            Dim server = Info.ServerConfig.Find(Function(x) x.Id = ConfigId AndAlso x.Key = ConfigKey)
            If server Is Nothing Then Throw New Exception("No se ha configurado el servidor para la importación.")
            Dim binding = Info.BindingFields.Find(Function(x) x.ConfigId = ConfigId AndAlso x.ConfigKey = ConfigKey)
            If binding Is Nothing Then Throw New Exception("No se encontró la relación de campos para la importación.")
            Dim cs As String = SqlHelper.BuildSQLConnectionString(server.Server, server.UserName, server.Password, server.DataBaseName)
            Dim columns As List(Of String) = Dal().GetTableColumns(server.TableName, cs)
            If columns Is Nothing Then Throw New Exception(String.Format("La tabla <{0}> no existe o no tiene columnas.", server.TableName))
            Dim missing = binding.Field.Where(Function(f) Not String.IsNullOrWhiteSpace(f.BindingFieldName) AndAlso
                                                  Not columns.Exists(Function(c) String.Equals(c, f.BindingFieldName, StringComparison.OrdinalIgnoreCase))).
                                        Select(Function(f) f.BindingFieldName).ToList()
            If missing.Count > 0 Then
                Throw New Exception(String.Format("Las columnas {0} no existen en la tabla <{1}>.", String.Join(", ", missing), server.TableName))
            End If
        End Sub
    End Class

    ''' <summary>The import configurations of the virtual books (gConf_ImportVirtual and its detail).</summary>
    Partial Public Class CLS_gConf_ImportVirtualBAL
        Private Function Dal() As CLS_gConf_ImportVirtualDAL
            Return New CLS_gConf_ImportVirtualDAL
        End Function

        Public Function GetEntityObject(ByVal Id As Integer) As CLS_gConf_ImportVirtualInfo
            Return Dal().GetEntityObject(Id)
        End Function

        Public Function GetEntityObjectDETTable(ByVal Id As Integer) As DataTable
            Return Dal().GetEntityObjectDETTable(Id)
        End Function

        Public Function GetEntityObjectDET(ByVal Id As Integer, ByVal CampoOrigen As String) As CLS_gConf_ImportVirtualDETInfo
            Return Dal().GetEntityObjectDET(Id, CampoOrigen)
        End Function

        ''' <summary>True when no configuration has that name yet.</summary>
        Public Function ValidarNombreExistente(ByVal ProcedureName As String) As Boolean
            Return Dal().ValidarNombreExistente(ProcedureName)
        End Function

        ''' <summary>A new configuration when its Id is 0, over the stored one otherwise; returns its Id.</summary>
        Public Function Save(ByVal Info As CLS_gConf_ImportVirtualInfo) As Integer
            If Info.Id > 0 Then
                Dal().Update(Info)
            Else
                Info.Id = Dal().Insert(Info)
            End If
            Return Info.Id
        End Function

        Public Function Delete(ByVal Id As Integer) As Integer
            Return Dal().Delete(Id)
        End Function

        Public Function DeleteDET(ByVal Id As Integer, ByVal IdDET As Integer) As Integer
            Return Dal().DeleteDET(Id, IdDET)
        End Function

        Public Function GetSimpleHelpTable() As DataTable
            Return Dal().GetSimpleHelpTable()
        End Function

        ''' <summary>Runs configuration ID_Conf: copies the origin book's rows into the destination book.</summary>
        Public Function InsertUpdategMaestra(ByVal BookID_Origen As Integer, ByVal ID_Conf As Integer, ByVal BookidDestino As Integer) As Boolean
            Return Dal().InsertUpdategMaestra(BookID_Origen, ID_Conf, BookidDestino)
        End Function
    End Class

    ''' <summary>The Oracle views payroll receipts are imported from.</summary>
    Partial Public Class CLS_ImportTHFromView_BAL
        Public Function TestConnection(ByVal PROTOCOL As String, ByVal HOST As String, ByVal PORT As String, ByVal SERVICE_NAME As String, ByVal User As String, ByVal Password As String) As Boolean
            Return New CLS_ImportTHFromView_DAL().TestConnection(PROTOCOL, HOST, PORT, SERVICE_NAME, User, Password)
        End Function
    End Class

    ''' <summary>Creates a module book of header fields when it is missing; returns its header table.</summary>
    Friend Module ConfigsBooks
        Friend Function VerifyHeaderBook(ByVal BookName As String, ByVal Title As String, ByVal Fields As String()) As String
            Dim template As New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Version = "1"}
            Dim y As Integer = 5
            For Each name As String In Fields
                y += 20
                template.Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = name, .Description = name, .FieldType = "TEXTO",
                    .Length = If(name = "Mensaje", 2000, 500), .SectionType = "E", .Coord_X = 5, .Coord_Y = y, .TabIndex = y, .Width = 200, .DefaultValue = ""})
            Next
            Dim book As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = "Zalrevik"}
            Call New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure("Zalrevik", book, Title, template).Execute()
            Return New CoreFoundation.eBook.DataLayer.CLS_MAESTRA().GetHeaderTableName(BookName)
        End Function
    End Module

    ''' <summary>The vouchers an import could not take (book gImportFail), listed by option xGDC360010.</summary>
    Partial Public Class CLS_gImportFail_BAL
        Public Const FailBookName As String = "gImportFail"

        Private Shared Function FailTable() As String
            Return VerifyHeaderBook(FailBookName, "Comprobantes no importados", {"UUID", "Serie", "Folio", "Mensaje"})
        End Function

        ''' <summary>Every failure kept (NUM_DOC, UUID, Serie, Folio, Mensaje).</summary>
        Public Function GetAll() As DataTable
            Return New CLS_BaseDataObject().ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC", FailTable()))
        End Function

        ''' <summary>Discards failure Id (inside the transaction when there is one); returns the rows changed.</summary>
        Public Function Delete(ByVal Id As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim sql As String = String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @id", FailTable())
            If Transaction IsNot Nothing Then Return Transaction.ExecuteNonQuery(sql, {"@id"}, {Id})
            Return New CLS_BaseDataObject().ExecuteNonQuery(sql, {"@id"}, {Id})
        End Function
    End Class

    ''' <summary>The connections whose stored procedures vouchers are imported from (book gConf_Import_SP, option xGDC390010).</summary>
    Partial Public Class CLS_Conf_Import_SPBAL
        Public Const SPBookName As String = "gConf_Import_SP"
        Private Shared ReadOnly Fields As String() = {"Servidor", "USR", "Password", "DataBase", "Service_Name", "Puerto", "Protocolo", "Origen",
                                                       "Funcion", "Procedimiento", "Paquete", "MultiEmpresa", "LicenciaM", "Id_Proyecto"}

        Private Shared Function SPTable() As String
            Return VerifyHeaderBook(SPBookName, "Conexiones de importación", Fields)
        End Function

        ''' <summary>The connections; with MultiEmpresa = 1 only the multi-company ones.</summary>
        Public Function GetEntityObjectList(ByVal MultiEmpresa As Integer) As DataTable
            Dim filter As String = If(MultiEmpresa = 1, " AND MultiEmpresa = 'True'", "")
            Return New CLS_BaseDataObject().ExecuteDatatable(String.Format("SELECT NUM_DOC, {1} FROM {0} WHERE NUM_DOC > 0{2} ORDER BY NUM_DOC", SPTable(), String.Join(", ", Fields), filter))
        End Function

        ''' <summary>A new connection when its Id is 0, over the stored one otherwise; returns its Id.</summary>
        Public Function Save(ByVal Info As CLS_Conf_Import_SPInfo) As Integer
            SPTable()
            Dim values As New List(Of CLS_FieldValues)
            With Info
                For Each pair In {({"Servidor", .Servidor}), ({"USR", .USR}), ({"Password", .Password}), ({"DataBase", .DataBase}), ({"Service_Name", .Service_Name}),
                                  ({"Puerto", .Puerto}), ({"Protocolo", .Protocolo}), ({"Origen", .Origen}), ({"Funcion", .Funcion}), ({"Procedimiento", .Procedimiento}),
                                  ({"Paquete", .Paquete}), ({"MultiEmpresa", .MultiEmpresa.ToString}), ({"LicenciaM", .LicenciaM}), ({"Id_Proyecto", .Id_Proyecto.ToString})}
                    values.Add(New CLS_FieldValues(pair(0), If(pair(1), "")))
                Next
            End With
            If Info.Id > 0 Then
                Functions.UpdateinBook(SPBookName, values, Nothing, Info.Id, Nothing)
            Else
                Info.Id = Functions.InsertinBook(SPBookName, values, Nothing, Nothing)
            End If
            Return Info.Id
        End Function

        Public Function Delete(ByVal Id As Integer) As Integer
            Return New CLS_BaseDataObject().ExecuteNonQuery(String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @id", SPTable()), {"@id"}, {Id})
        End Function
    End Class

    Partial Public Class CLS_GruposComprobantesBAL
        ''' <summary>True when the voucher (UUID) is already in group GroupId.</summary>
        Public Function ExistInGroup(ByVal UUID As String, ByVal GroupId As Integer) As Boolean
            Return Dal().GetComprobantes("UUID = @u AND GruposNombreId = @g", {"@u", "@g"}, {UUID, GroupId}).Count > 0
        End Function
    End Class

    Partial Public Class CLS_gMaestraBAL
        Private Shared ReadOnly MesesTipoFecha As String() = {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}

        ''' <summary>Sets the voucher's period (Anio, Mes) from its stamping date ("Fecha de Timbrado") or else its invoice date.</summary>
        Public Sub CambiarTipoFecha(ByVal Info As CLS_gMaestraInfo, ByVal TipoFecha As String)
            Dim fecha As Date = If(TipoFecha = "Fecha de Timbrado", Info.FechaTimbrado, Info.FechaFacturacion)
            Info.Año = fecha.Year
            Info.Mes = MesesTipoFecha(fecha.Month - 1)
            Dim f As New CLS_gMaestraInfo.FieldNames
            Dal().UpdateWhere(String.Format("{0} = @a, {1} = @m WHERE NUM_DOC = @id", f.Año, f.Mes), {"@a", "@m", "@id"}, {Info.Año, Info.Mes, Info.ID})
        End Sub
    End Class

    Partial Public Class CLS_IoXMLBAL
        ''' <summary>The RFC of the company the program keeps vouchers for.</summary>
        Private Shared Function CompaniaRfcOrigen() As String
            Return If(New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()?.Rfc, "").Trim.ToUpper
        End Function

        ''' <summary>The origin of a voucher for the company: a payroll complement makes it Recibos de Nómina, a payment Pagos;
        ''' issued by the company Clientes, received Proveedores; "" when it is neither.</summary>
        Private Shared Function OrigenPorRfc(ByVal Complemento As List(Of Xml.XmlElement), ByVal Tipo As String, ByVal RfcEmisor As String, ByVal RfcReceptor As String) As String
            If Tipo = "N" OrElse (Complemento IsNot Nothing AndAlso Complemento.Exists(Function(x) x.LocalName = "Nomina")) Then Return "Recibos de Nómina"
            If Tipo = "P" Then Return "Pagos"
            Dim rfc As String = CompaniaRfcOrigen()
            If String.Equals(If(RfcEmisor, "").Trim, rfc, StringComparison.OrdinalIgnoreCase) Then Return "Clientes"
            If String.Equals(If(RfcReceptor, "").Trim, rfc, StringComparison.OrdinalIgnoreCase) Then Return "Proveedores"
            Return ""
        End Function

        Public Function GetComprobanteOrigen3_3(ByVal Comprobante As cfdv3_3.Comprobante) As String
            Return OrigenPorRfc(Comprobante.Complemento?.Any, Comprobante.TipoDeComprobante.ToString, Comprobante.Emisor?.Rfc, Comprobante.Receptor?.Rfc)
        End Function

        Public Function GetComprobanteOrigen(ByVal Comprobante As cfdv3_2.Comprobante) As String
            Return OrigenPorRfc(Comprobante.Complemento?.Any, "", Comprobante.Emisor?.rfc, Comprobante.Receptor?.rfc)
        End Function
    End Class

End Namespace

Namespace EntityObjects

    ''' <summary>One connection of book gConf_Import_SP.</summary>
    Partial Public Class CLS_Conf_Import_SPInfo
        Public Property Id As Integer
        Public Property Servidor As String = ""
        Public Property USR As String = ""
        Public Property Password As String = ""
        Public Property DataBase As String = ""
        Public Property Service_Name As String = ""
        Public Property Puerto As String = ""
        Public Property Protocolo As String = ""
        Public Property Origen As String = ""
        Public Property Funcion As String = ""
        Public Property Procedimiento As String = ""
        Public Property Paquete As String = ""
        Public Property MultiEmpresa As Boolean
        Public Property LicenciaM As String = ""
        Public Property Id_Proyecto As Integer
    End Class

End Namespace
