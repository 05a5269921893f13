Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>Reads of an outside SQL Server (databases, tables, columns) and the check of a layout's field bindings.</summary>
    Partial Public Class CLS_InterfazSql_BAL
        ''' <summary>
        ''' When left empty, Dal does not override the data layer's own connection.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' A new data-layer object is made on every call, so it picks up any later change to
        ''' ConnectionString.
        ''' </summary>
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

        ''' <summary>
        ''' vConnectionString goes to the data layer unchanged; LayoutCheckConfig passes one built
        ''' from the server entry.
        ''' </summary>
        Public Function GetTableColumns(ByVal TableName As String, Optional ByVal vConnectionString As String = "") As List(Of String)
            Return Dal().GetTableColumns(TableName, vConnectionString)
        End Function

        ''' <summary>The fields of the Zalrevik import layout, none bound yet (a new object each call).</summary>
        Public Shared Function GetLayoutBindingFields() As CLS_ExternalTable_InfoBindingFields
            ' A new object is returned on each call, so a caller can fill in BindingFieldName
            ' without changing what other callers get.
            Dim result As New CLS_ExternalTable_InfoBindingFields
            ' These are the layout field names looked up by FindBindingField; for example, UUID
            ' and Observaciones3 drive UpdateExternalImportationStatus.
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
            ' The server entry has to match both the Id and the Key, and the bindings below are
            ' looked up with the same pair.
            Dim server = Info.ServerConfig.Find(Function(x) x.Id = ConfigId AndAlso x.Key = ConfigKey)
            If server Is Nothing Then Throw New Exception("No se ha configurado el servidor para la importación.")
            Dim binding = Info.BindingFields.Find(Function(x) x.ConfigId = ConfigId AndAlso x.ConfigKey = ConfigKey)
            If binding Is Nothing Then Throw New Exception("No se encontró la relación de campos para la importación.")
            ' The columns are read from the table named in the server entry, using credentials
            ' from that entry rather than this object's ConnectionString.
            Dim cs As String = SqlHelper.BuildSQLConnectionString(server.Server, server.UserName, server.Password, server.DataBaseName)
            Dim columns As List(Of String) = Dal().GetTableColumns(server.TableName, cs)
            ' A Nothing result from the column read is reported as a missing table or a table
            ' without columns.
            If columns Is Nothing Then Throw New Exception(String.Format("La tabla <{0}> no existe o no tiene columnas.", server.TableName))
            ' Fields with a blank binding are skipped. Names are compared without regard to case,
            ' so a binding of uuid_cfdi matches a column named UUID_CFDI.
            Dim missing = binding.Field.Where(Function(f) Not String.IsNullOrWhiteSpace(f.BindingFieldName) AndAlso
                                                  Not columns.Exists(Function(c) String.Equals(c, f.BindingFieldName, StringComparison.OrdinalIgnoreCase))).
                                        Select(Function(f) f.BindingFieldName).ToList()
            ' Every unmatched binding is reported together in one message, not just the first one.
            If missing.Count > 0 Then
                Throw New Exception(String.Format("Las columnas {0} no existen en la tabla <{1}>.", String.Join(", ", missing), server.TableName))
            End If
        End Sub
    End Class

End Namespace
