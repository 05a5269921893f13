Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The connections whose stored procedures vouchers are imported from (book gConf_Import_SP, option xGDC390010).</summary>
    Partial Public Class CLS_Conf_Import_SPBAL
        Public Const SPBookName As String = "gConf_Import_SP"
        ''' <summary>
        ''' The same list gives the book's columns to VerifyHeaderBook and the SELECT's column list.
        ''' A new field must therefore be added here and also among Save's pairs.
        ''' </summary>
        Private Shared ReadOnly Fields As String() = {"Servidor", "USR", "Password", "DataBase", "Service_Name", "Puerto", "Protocolo", "Origen",
                                                       "Funcion", "Procedimiento", "Paquete", "MultiEmpresa", "LicenciaM", "Id_Proyecto"}

        ''' <summary>
        ''' Every public method goes through this, so the book is checked on each call before its
        ''' table name is used.
        ''' </summary>
        Private Shared Function SPTable() As String
            Return VerifyHeaderBook(SPBookName, "Conexiones de importación", Fields)
        End Function

        ''' <summary>The connections; with MultiEmpresa = 1 only the multi-company ones.</summary>
        Public Function GetEntityObjectList(ByVal MultiEmpresa As Integer) As DataTable
            ' The filter compares with the text 'True', which is the form Save writes through
            ' MultiEmpresa.ToString for a true value.
            Dim filter As String = If(MultiEmpresa = 1, " AND MultiEmpresa = 'True'", "")
            Return New CLS_BaseDataObject().ExecuteDatatable(String.Format("SELECT NUM_DOC, {1} FROM {0} WHERE NUM_DOC > 0{2} ORDER BY NUM_DOC", SPTable(), String.Join(", ", Fields), filter))
        End Function

        ''' <summary>A new connection when its Id is 0, over the stored one otherwise; returns its Id.</summary>
        Public Function Save(ByVal Info As CLS_Conf_Import_SPInfo) As Integer
            ' This is called only for the check; the table name it returns is not needed here.
            SPTable()
            Dim values As New List(Of CLS_FieldValues)
            With Info
                For Each pair In {({"Servidor", .Servidor}), ({"USR", .USR}), ({"Password", .Password}), ({"DataBase", .DataBase}), ({"Service_Name", .Service_Name}),
                                  ({"Puerto", .Puerto}), ({"Protocolo", .Protocolo}), ({"Origen", .Origen}), ({"Funcion", .Funcion}), ({"Procedimiento", .Procedimiento}),
                                  ({"Paquete", .Paquete}), ({"MultiEmpresa", .MultiEmpresa.ToString}), ({"LicenciaM", .LicenciaM}), ({"Id_Proyecto", .Id_Proyecto.ToString})}
                    ' A Nothing value is written as "", so every field gets a value.
                    values.Add(New CLS_FieldValues(pair(0), If(pair(1), "")))
                Next
            End With
            ' Only a positive Id updates. An Id of 0, or a negative one left by Delete, adds a new
            ' record.
            If Info.Id > 0 Then
                Functions.UpdateinBook(SPBookName, values, Nothing, Info.Id, Nothing)
            Else
                Info.Id = Functions.InsertinBook(SPBookName, values, Nothing, Nothing)
            End If
            Return Info.Id
        End Function

        Public Function Delete(ByVal Id As Integer) As Integer
            ' The number is negated rather than the row removed. For example, 7 becomes -7, which
            ' the NUM_DOC > 0 filter then hides. The count is 0 when the Id is missing or already
            ' deleted.
            Return New CLS_BaseDataObject().ExecuteNonQuery(String.Format("UPDATE {0} SET NUM_DOC = NUM_DOC * -1 WHERE NUM_DOC = @id", SPTable()), {"@id"}, {Id})
        End Function
    End Class

End Namespace
