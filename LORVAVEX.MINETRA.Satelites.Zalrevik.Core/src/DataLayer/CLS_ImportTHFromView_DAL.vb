Imports Oracle.ManagedDataAccess.Client
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace DataLayer

    ''' <summary>
    ''' Reads rows from an external view filtered by an RFC and a date range. It can query Oracle
    ''' directly or SQL Server through SqlHelper. It also checks Oracle connection parameters and
    ''' maps a result row onto CLS_ImportTHFromView_Info.
    ''' </summary>
    Public Class CLS_ImportTHFromView_DAL

#Region "Atributos"

        Public Const BookName As String = "ImportTHRowFromView_"
        Public HeaderTableName As String = ""

        ''' <summary>
        ''' Backing field for ConnectionString. GetEntityObjectsByFechas reads it directly, and the
        ''' SQL Server variant reads it through the property.
        ''' </summary>
        Private m_ConnectionString As String
        Property ConnectionString As String
            Get
                Return m_ConnectionString
            End Get
            Set(value As String)
                m_ConnectionString = value
            End Set
        End Property

#End Region 'Atributos

#Region "Constructor"

        ''' <summary>
        ''' Copies the global system connection string only when it is not blank. Otherwise
        ''' ConnectionString stays Nothing until the caller assigns it, and any query would then run
        ''' without a connection string.
        ''' </summary>
        Public Sub New()
            If Not String.IsNullOrWhiteSpace(PROCNASA.GLOBAL.CONFIG.SystemConnectionString) Then Me.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        End Sub

#End Region 'Construtor


#Region "Métodos"

        ''' <summary>
        ''' Queries an Oracle view for rows belonging to one RFC whose date column falls within the
        ''' given days. Vista and FechaBusquedaField are written into the SQL as they are, so they
        ''' must be valid identifiers. When no rows match, it returns Nothing rather than an empty
        ''' table, so callers must test for Nothing.
        ''' </summary>
        Public Function GetEntityObjectsByFechas(Vista As String, FechaBusquedaField As String, RFC As String, FechaInicial As DateTime, FechaFinal As DateTime) As DataTable
            Dim dtDatos As New DataTable
            Dim dtFechaHora As DateTime = Now()

            Dim filtro As String = String.Empty


            ' Only the day part of each boundary is kept, so any time of day in FechaInicial or
            ' FechaFinal is ignored.
            Dim FechaIn As String = FechaInicial.ToString("yyyy/MM/dd")
            Dim FechaFn As String = FechaFinal.ToString("yyyy/MM/dd")
            Dim connection As New OracleConnection
            Try

                ' A row matches on RFC_EMISOR when ORIGEN is 'Cliente' and on RFC_RECEPTOR when it
                ' is 'Proveedor'; rows with any other ORIGEN never match. The upper bound is
                ' TO_DATE(end) + 1 compared with <, so a FechaFinal at any time on day D keeps
                ' every row up to midnight starting D+1. Quotes in RFC are doubled so the value
                ' stays inside its literal.
                filtro = String.Format(" WHERE ((ORIGEN='Cliente' AND {0}='{2}') OR (ORIGEN='Proveedor' AND {1}='{2}')) AND {3} >= TO_DATE ('{4}', 'yyyy/mm/dd') AND {3} < TO_DATE ('{5}', 'yyyy/mm/dd') + 1", "RFC_EMISOR", "RFC_RECEPTOR", Replace(RFC, "'", "''"), FechaBusquedaField, Format(CDate(FechaIn), "yyyy/MM/dd"), Format(CDate(FechaFn), "yyyy/MM/dd"))

                connection.ConnectionString = Me.m_ConnectionString
                Dim strSql As String = String.Format("SELECT * FROM {0} {1}", Vista, filtro)

                connection.Open()
                Dim comand As New OracleCommand
                comand.Connection = connection
                ' Allows up to 180 seconds for the query before the provider cancels it.
                comand.CommandTimeout = 180
                comand.CommandType = CommandType.Text

                comand.CommandText = String.Format("SELECT * FROM {0} {1}", Vista, filtro)

                If Not String.IsNullOrWhiteSpace(comand.CommandText) Then
                    Dim data As New OracleDataAdapter(comand)
                    data.Fill(dtDatos)
                End If
                connection.Close()

            Catch ex As Exception
                ' The error is rethrown with the method name prepended. Only the message is
                ' carried over; the original exception is not kept as an inner exception.
                Dim err As String = String.Format("CLS_ImportTHFromView_DAL.GetEntityObjectsByFechas: {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            Finally
                ' Runs on both paths, so a connection left open by a failure is still released.
                If connection.State = ConnectionState.Open Then connection.Close()
            End Try

            ' An empty result is turned into Nothing, matching the SQL Server variant.
            If Not dtDatos Is Nothing AndAlso dtDatos.Rows.Count > 0 Then
                Return dtDatos
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Runs the same kind of range query on SQL Server via SqlHelper. Unlike the Oracle
        ''' version, it ignores ORIGEN and accepts the RFC in either RFC_EMISOR or RFC_RECEPTOR.
        ''' </summary>
        Public Function GetEntityObjectsByFechasSQLSERVER(Vista As String, FechaBusquedaField As String, RFC As String, FechaInicial As DateTime, FechaFinal As DateTime) As DataTable
            Dim dtDatos As New DataTable
            Dim dtFechaHora As DateTime = Now()

            Dim filtro As String = String.Empty


            Dim FechaIn As String = FechaInicial.ToString("yyyy/MM/dd")
            Dim FechaFn As String = FechaFinal.ToString("yyyy/MM/dd")
            Try

                ' The end bound is FechaFinal plus one day, compared with <, so the whole final
                ' day is included. Both bounds are sent as 'yyyy/MM/dd' strings for the server to
                ' compare with FechaBusquedaField.
                filtro = String.Format(" WHERE ({0}='{2}' OR {1}='{2}') AND {3} >= '{4}' AND {3} < '{5}'", "RFC_EMISOR", "RFC_RECEPTOR", Replace(RFC, "'", "''"), FechaBusquedaField, FechaIn, FechaFinal.AddDays(1).ToString("yyyy/MM/dd"))
                Dim strSql As String = String.Format("SELECT * FROM {0} {1}", Vista, filtro)
                Dim dt = SqlHelper.ExecuteDatatable(strSql, Me.ConnectionString)

                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    Return dt
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                ' Any failure, including one inside SqlHelper, is rethrown with a prefix and
                ' without the inner exception.
                Dim err As String = String.Format("GetEntityObjectsByFechasSQLSERVER.GetEntityObjectsByFechas: {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            Finally
            End Try

        End Function

        ''' <summary>
        ''' Builds an Oracle connect descriptor from its parts, then opens and closes a connection
        ''' to prove it works. It returns True once the connection reaches the Open state. A failed
        ''' open throws an exception rather than returning False.
        ''' </summary>
        Public Function TestConnection(PROTOCOL As String,
                                       HOST As String,
                                       PORT As String,
                                       SERVICE_NAME As String,
                                       User As String,
                                       Password As String) As Boolean
            Dim connection As New OracleConnection


            ' All six parts must be non-blank. This check runs outside the Try, so its message
            ' gets no method prefix. A Nothing argument fails at Trim with a
            ' NullReferenceException instead of this message.
            If (PROTOCOL.Trim() = String.Empty OrElse HOST.Trim() = String.Empty OrElse PORT.Trim() = String.Empty OrElse SERVICE_NAME.Trim() = String.Empty OrElse User.Trim() = String.Empty) OrElse Password.Trim() = String.Empty Then Throw New Exception("Es necesarios que todos los parámetros de conexión estén completos.")

            Try
                Dim _result As Boolean = False
                ' Connection Timeout=60 limits how many seconds the open waits.
                connection.ConnectionString = String.Format("Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL={0})(HOST={1})(PORT={2}))(CONNECT_DATA=(SERVICE_NAME={3})));User Id = {4}; Password = {5}; Connection Timeout=60; ", PROTOCOL, HOST, PORT, SERVICE_NAME, User, Password)
                Try

                    connection.Open()
                    If connection.State = ConnectionState.Open AndAlso Not _result Then
                        _result = True
                    End If
                    connection.Close()

                Catch ex As Exception
                    ' The driver message is wrapped here and wrapped again by the outer Catch. The
                    ' caller sees "CLS_ImportTHFromView_DAL.TestConnection: La conexión no pude
                    ' realizarse: " followed by the driver text.
                    Throw New Exception(String.Format("La conexión no pude realizarse: {0}", ex.Message))
                End Try

                Return _result

            Catch ex As Exception
                Dim err As String = String.Format("CLS_ImportTHFromView_DAL.TestConnection: {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            Finally
                If connection.State = ConnectionState.Open Then connection.Close()
            End Try

        End Function

        ''' <summary>
        ''' Copies each expected column of a view row into a new entity. Num_Doc goes into Id.
        ''' DBNull columns are skipped, so those properties keep their defaults. If a column is
        ''' missing from the row, the indexer throws, and a value that cannot convert to its
        ''' property's type throws as well. Both errors come back wrapped with this method's name.
        ''' </summary>
        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_ImportTHFromView_Info
            Try
                If Row Is Nothing Then Throw New Exception("No recibí los datos para llenar el objeto entidad.")
                Dim result As New CLS_ImportTHFromView_Info

                If (Not (Row Is Nothing)) Then
                    With result
                        If Not IsDBNull(Row("Num_Doc")) Then .Id = Row("Num_Doc")
                        If Not IsDBNull(Row("VERSION")) Then .VERSION = Row("VERSION")
                        If Not IsDBNull(Row("TIPO_COMPROBANTE")) Then .TIPO_COMPROBANTE = Row("TIPO_COMPROBANTE")
                        If Not IsDBNull(Row("FACTURA")) Then .FACTURA = Row("FACTURA")
                        If Not IsDBNull(Row("SERIE")) Then .SERIE = Row("SERIE")
                        If Not IsDBNull(Row("UUID")) Then .UUID = Row("UUID")
                        If Not IsDBNull(Row("ORIGEN")) Then .ORIGEN = Row("ORIGEN")
                        If Not IsDBNull(Row("FECHA_TIMBRADO")) Then .FECHA_TIMBRADO = Row("FECHA_TIMBRADO")
                        If Not IsDBNull(Row("NOMBRE_EMISOR")) Then .NOMBRE_EMISOR = Row("NOMBRE_EMISOR")
                        If Not IsDBNull(Row("NOMBRE_RECEPTOR")) Then .NOMBRE_RECEPTOR = Row("NOMBRE_RECEPTOR")
                        If Not IsDBNull(Row("RFC_EMISOR")) Then .RFC_EMISOR = Row("RFC_EMISOR")
                        If Not IsDBNull(Row("RFC_RECEPTOR")) Then .RFC_RECEPTOR = Row("RFC_RECEPTOR")
                        If Not IsDBNull(Row("FECHA_FACTURACION")) Then .FECHA_FACTURACION = Row("FECHA_FACTURACION")
                        If Not IsDBNull(Row("FORMA_PAGO")) Then .FORMA_PAGO = Row("FORMA_PAGO")
                        If Not IsDBNull(Row("METODO_PAGO")) Then .METODO_PAGO = Row("METODO_PAGO")
                        If Not IsDBNull(Row("MONEDA")) Then .MONEDA = Row("MONEDA")
                        If Not IsDBNull(Row("TIPO_CAMBIO")) Then .TIPO_CAMBIO = Row("TIPO_CAMBIO")
                        If Not IsDBNull(Row("SUBTOTAL")) Then .SUBTOTAL = Row("SUBTOTAL")
                        If Not IsDBNull(Row("IVA")) Then .IVA = Row("IVA")
                        If Not IsDBNull(Row("TOTAL")) Then .TOTAL = Row("TOTAL")
                        If Not IsDBNull(Row("CANCELADO")) Then .CANCELADO = Row("CANCELADO")
                        If Not IsDBNull(Row("CLAVE_NOMINA")) Then .CLAVE_NOMINA = Row("CLAVE_NOMINA")
                        If Not IsDBNull(Row("TIPO_NOMINA")) Then .TIPO_NOMINA = Row("TIPO_NOMINA")
                        If Not IsDBNull(Row("PERIODICIDAD_PAGO")) Then .PERIODICIDAD_PAGO = Row("PERIODICIDAD_PAGO")
                        If Not IsDBNull(Row("PERIODICIDAD_NOMINA")) Then .PERIODICIDAD_NOMINA = Row("PERIODICIDAD_NOMINA")
                        If Not IsDBNull(Row("USO_CFDI")) Then .USO_CFDI = Row("USO_CFDI")
                        If Not IsDBNull(Row("XML_CADENA")) Then .XML_CADENA = Row("XML_CADENA")
                        If Not IsDBNull(Row("XML_VALUE")) Then .XML_VALUE = Row("XML_VALUE")
                        If Not IsDBNull(Row("APLICADO")) Then .APLICADO = Row("APLICADO")


                    End With
                End If

                Return result
            Catch ex As Exception
                Dim err As String = String.Format("CLS_ImportTHFromView_DAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(err)
                Throw New Exception(err)
            End Try
        End Function

#End Region 'Métodos


    End Class

End Namespace
