Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>
    ''' The imports from an outside SQL Server table (the layout import and the bulk import of XML kept in a table): the bound
    ''' columns, the filters by date, counting and reading the rows, and marking them imported.
    ''' </summary>
    Partial Public Class CLS_InterfazSql_BAL

        ''' <summary>The outside column bound to a field of the layout ("" when it is not bound).</summary>
        Public Shared Function FindBindingField(ByVal Info As CLS_ExternalTable_InfoBindingFields, ByVal FieldName As String) As String
            If Info Is Nothing Then Return ""
            Dim f = Info.Field.Find(Function(x) String.Equals(x.FieldName, FieldName, StringComparison.OrdinalIgnoreCase))
            Return If(f Is Nothing, "", If(f.BindingFieldName, ""))
        End Function

        ''' <summary>The condition of the dates of a column from the first day to the last one, both included.</summary>
        Public Shared Function GetFilterByDateRange(ByVal DateField As String, ByVal StartDate As Date, ByVal EndDate As Date) As String
            Return String.Format("{0} >= '{1:yyyyMMdd}' AND {0} < '{2:yyyyMMdd}'", DateField, StartDate.Date, EndDate.Date.AddDays(1))
        End Function

        Private Shared Function LoadConfig(ByVal FileName As String) As CLS_ExternalTable_Info
            If Not IO.File.Exists(FileName) Then Return Nothing
            Return New CLS_ExternalTable_Info().LoadOrSaveFromFile(FileName)
        End Function

        ''' <summary>True when the configuration file holds the server ConfigId with that key and its field bindings.</summary>
        Public Shared Function ConfigExists(ByVal FileName As String, ByVal ConfigId As Integer, ByVal ConfigKey As String) As Boolean
            Dim info = LoadConfig(FileName)
            If info Is Nothing Then Return False
            Return info.ServerConfig.Exists(Function(x) x.Id = ConfigId AndAlso x.Key = ConfigKey) AndAlso
                   info.BindingFields.Exists(Function(x) x.ConfigId = ConfigId AndAlso x.ConfigKey = ConfigKey)
        End Function

        ''' <summary>The first server of the configuration file with that key (0 when there is none).</summary>
        Public Shared Function FindFirstConfigIdByKey(ByVal FileName As String, ByVal ConfigKey As String) As Integer
            Dim info = LoadConfig(FileName)
            If info Is Nothing Then Return 0
            Dim s = info.ServerConfig.Find(Function(x) x.Key = ConfigKey)
            Return If(s Is Nothing, 0, s.Id)
        End Function

        ''' <summary>The bound columns as a select list (outside column AS layout field).</summary>
        Private Shared Function Fields(ByVal Info As CLS_ExternalTable_InfoBindingFields) As String
            Dim bound = Info.Field.Where(Function(f) Not String.IsNullOrWhiteSpace(f.BindingFieldName)).Select(Function(f) String.Format("{0} AS {1}", f.BindingFieldName, f.FieldName)).ToList()
            Return If(bound.Count = 0, "*", String.Join(", ", bound))
        End Function

        ''' <summary>The rows of the outside table that meet the filter, with the bound columns under the layout's names (the first Top when Top &gt; 0).</summary>
        Public Function GetComprobantes(ByVal TableName As String, ByVal Info As CLS_ExternalTable_InfoBindingFields, ByVal Filter As String, Optional ByVal Top As Integer = 0) As DataTable
            Return Dal().GetComprobantes(TableName, If(Top > 0, String.Format("TOP {0} ", Top), "") & Fields(Info), Filter)
        End Function

        ''' <summary>How many rows of the outside table meet the filter.</summary>
        Public Function GetTotalRegisters(ByVal TableName As String, ByVal Filter As String) As Integer
            Return Dal().GetTotalCFDI(TableName, Filter)
        End Function

        Public Function GetTotalCFDI(ByVal TableName As String, ByVal Filter As String, Optional ByVal ConnectionString As String = "") As Integer
            Return Dal().GetTotalCFDI(TableName, Filter, ConnectionString)
        End Function

        Public Function GetXMLCFDIByRange(ByVal TableName As String, ByVal Offset As Integer, ByVal Top As Integer, ByVal Columns As String, ByVal Filter As String, ByVal ColumnOrder As String, Optional ByVal ConnectionString As String = "") As DataTable
            Return Dal().GetXMLCFDIByRange(TableName, Offset, Top, Columns, Filter, ColumnOrder, ConnectionString)
        End Function

        ''' <summary>The earliest date of the column in the outside table (today when it is empty).</summary>
        Public Function GetCfdFirstDate(ByVal TableName As String, ByVal DateColumn As String) As Date
            Dim o = SqlHelper.ExecuteScalar(String.Format("SELECT MIN({0}) FROM {1}", DateColumn, TableName), Dal().ConnectionString)
            Return If(o Is Nothing OrElse IsDBNull(o), Today, CDate(o))
        End Function

        ''' <summary>Marks the row of the UUID (bound column UUID) with the status (bound column Observaciones3) when it has none yet.</summary>
        Public Function UpdateExternalImportationStatus(ByVal TableName As String, ByVal Info As CLS_ExternalTable_InfoBindingFields, ByVal UUID As String, ByVal Status As String) As Integer
            Return Dal().UpdateExternalImportationStatus(TableName, FindBindingField(Info, "UUID"), UUID, FindBindingField(Info, "Observaciones3"), Status)
        End Function

        ''' <summary>Deletes the rows already given a status in the column.</summary>
        Public Function DeleteProcessed(ByVal TableName As String, ByVal StatusColumn As String) As Integer
            Return Dal().DeleteProcessed(TableName, StatusColumn)
        End Function

        ''' <summary>
        ''' Sets Procesado to the value (1 imported, -1 failed) on the rows whose key column (the XML file name column) is one of
        ''' the names; nothing when no key column is bound or the list is empty.
        ''' </summary>
        Public Function UpdateStatuImport(ByVal TableName As String, ByVal Names As List(Of String), ByVal ProcesadoColumn As String, ByVal KeyColumn As String,
                                          ByVal Value As String, Optional ByVal ConnectionString As String = "") As String
            If Names Is Nothing OrElse Names.Count = 0 OrElse String.IsNullOrEmpty(KeyColumn) Then Return ""
            Dim list = String.Join(",", Names.Select(Function(n) "'" & Replace(n, "'", "''") & "'"))
            Return If(Dal().UpdateStatuImport(TableName, list, KeyColumn, Value, ConnectionString), "")
        End Function

    End Class

End Namespace
