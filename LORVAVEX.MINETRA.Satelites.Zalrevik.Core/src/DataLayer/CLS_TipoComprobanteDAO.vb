' Reads and writes the catalog of voucher types kept in the header table of the "eFact_OperType"
' book. The physical table name is looked up through CLS_MAESTRA on every call. Writes go through
' the shared book helpers with a list of field/value pairs, and each reader maps rows to
' CLS_TipoComprobanteInfo through the row overload of GetTipoComprobante. Every query that selects
' rows keeps only num_doc > 0. VerifyDefaultCFDTypes and VerifyReciboNEtCFDTypes seed missing
' catalog rows against a list loaded once, and the PAGOS entry also gets an embedded report file
' in dbFilesAttach, which GetTiposComprobanteTableWhitReport joins back.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.Data.SqlClient
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBook

Namespace DataLayer

    Public Class CLS_TipoComprobanteDAO
        Inherits CLS_BaseDataObject

#Region "  PROPERTIES"

        ''' <summary>
        ''' Book key passed to CLS_MAESTRA.GetHeaderTableName to find the physical header table. It
        ''' is also exposed through BookName, which FindBy uses, so both paths resolve the same
        ''' table.
        ''' </summary>
        Public Const m_BookNamePrefix As String = "eFact_OperType"
        Public Shared ReadOnly Property BookName() As String
            Get
                Return m_BookNamePrefix
            End Get
        End Property

#End Region

#Region "  CONSTRUCTOR"

        ''' <summary>
        ''' Nothing is set up here; ConnectionString and ExecuteNonQuery come from
        ''' CLS_BaseDataObject.
        ''' </summary>
        Public Sub New()

        End Sub

#End Region

        ''' <summary>
        ''' Inserta un Tipo de Comprobante en la base de datos
        ''' </summary>
        ''' <param name="TipoInfo">Tipo de Comprobante</param>
        ''' <returns>Id del Registro Insertado</returns>
        ''' <remarks></remarks>
        Public Function Insert(ByVal TipoInfo As CLS_TipoComprobanteInfo) As Integer

            Try
                ' Five columns are written. The report columns (ReportName, Report, ReportType)
                ' are not in this list and are only set by InsertReportLayout. Enum values are
                ' cast to Integer so the numeric columns hold their ordinal numbers.
                Dim _Values As New List(Of CLS_FieldValues)

                _Values.Add(New CLS_FieldValues("TypeDescription", TipoInfo.Descripcion, ModEnums.FieldType.String))
                _Values.Add(New CLS_FieldValues("CfdType", CType(TipoInfo.TipoCfd, Integer), ModEnums.FieldType.Numeric))
                _Values.Add(New CLS_FieldValues("CFDDirection", CType(TipoInfo.CFDDirection, Integer), ModEnums.FieldType.Numeric))
                _Values.Add(New CLS_FieldValues("EsRetencion", CType(TipoInfo.IsRetencion, String), ModEnums.FieldType.Numeric))
                _Values.Add(New CLS_FieldValues("TipoOperacion", CType(TipoInfo.TipoOperacion, Integer), ModEnums.FieldType.Numeric))

                ' Returns what InsertinBook returns, documented above as the new record's id.
                ' VerifyDefaultCFDTypes uses that value as the num_doc for the PAGOS attachment.
                Return Functions.InsertinBook(m_BookNamePrefix, _Values, Nothing, ConnectionString)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Actualiza un Tipo de Comprobante en la base de datos
        ''' </summary>
        ''' <param name="TipoInfo">Tipo de Comprobante</param>
        ''' <returns>1 = Actualización exitosa, 0 = No se realizó la actualización </returns>
        ''' <remarks></remarks>
        Public Function Update(ByVal TipoInfo As CLS_TipoComprobanteInfo) As Integer

            Try
                ' Same five-field list as Insert; keep the two in step when adding a column, or
                ' Update would write only part of what Insert writes.
                Dim _Values As New List(Of CLS_FieldValues)

                _Values.Add(New CLS_FieldValues("TypeDescription", TipoInfo.Descripcion, ModEnums.FieldType.String))
                _Values.Add(New CLS_FieldValues("CfdType", CType(TipoInfo.TipoCfd, Integer), ModEnums.FieldType.Numeric))
                _Values.Add(New CLS_FieldValues("CFDDirection", CType(TipoInfo.CFDDirection, Integer), ModEnums.FieldType.Numeric))
                _Values.Add(New CLS_FieldValues("EsRetencion", CType(TipoInfo.IsRetencion, String), ModEnums.FieldType.Numeric))
                _Values.Add(New CLS_FieldValues("TipoOperacion", CType(TipoInfo.TipoOperacion, Integer), ModEnums.FieldType.Numeric))

                ' The row is located by TipoInfo.Id, so Id must be a num_doc read from the table.
                ' Report columns are left as they are.
                Return Functions.UpdateinBook(m_BookNamePrefix, _Values, Nothing, TipoInfo.Id, ConnectionString)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Inserta el Layout del Reporte del Tipo de Comprobante 
        ''' </summary>
        ''' <param name="TipoInfo">Tipo de Comprobante</param>
        ''' <param name="StreamReport">Layout del Reporte de Comprobante</param>
        ''' <returns>Número de registros afectados</returns>
        ''' <remarks>Almacena el diseño del reporte a mostrar para el tipo de comprobante en eBook</remarks>
        Public Function InsertReportLayout(ByVal TipoInfo As CLS_TipoComprobanteInfo, ByVal StreamReport As String) As Integer
            Try
                Dim result As Integer
                Dim sql As String
                Dim _bkInfo As New CLS_MAESTRA With {.ConnectionString = ConnectionString}

                Dim _HeaderTableName As String = _bkInfo.GetHeaderTableName(m_BookNamePrefix)
                ' Only the three report columns change, matched on num_doc. The result is the
                ' affected row count, so 0 means no row has num_doc equal to TipoInfo.Id.
                sql = String.Format("update {0} set " & _
                                    "ReportName=@ReportName," & _
                                    "Report=@Report," & _
                                    "ReportType=@ReportType " & _
                                    "where(num_doc=@num_doc)", _
                                    _HeaderTableName)

                ' Names and values pair up by position, so the fourth name takes TipoInfo.Id.
                ' Sending values as parameters means ReportName and the layout text need no quote
                ' doubling, unlike the string-built queries elsewhere in this class.
                Dim Params As String() = {"@ReportName", "@Report", "@ReportType", "@num_doc"}
                Dim ParamValues As Object() = {TipoInfo.ReportName, StreamReport, TipoInfo.ReportType, TipoInfo.Id}
                result = ExecuteNonQuery(sql, Params, ParamValues)

                Return result
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene Un Tipo de Comprobante 
        ''' </summary>
        ''' <param name="TipoOperacion">Clave del Tipo de Comprobante</param>
        ''' <returns>Tipo de Comprobante Encontrado</returns>
        ''' <remarks></remarks>
        Public Function GetTipoComprobante(ByVal TipoOperacion As Integer) As CLS_TipoComprobanteInfo
            Dim Row As DataRow
            Dim Table As DataTable
            Dim HeaderTableName As String
            Dim Filtro As String
            Dim _Tipo As CLS_TipoComprobanteInfo = Nothing
            Dim _TipoId As Integer

            Try
                _TipoId = TipoOperacion
                ' This overload uses CONFIG.SystemConnectionString for both the table lookup and
                ' the query, not the instance ConnectionString.
                Dim oBook As New CLS_MAESTRA With {.ConnectionString = CONFIG.SystemConnectionString.ToString}
                HeaderTableName = oBook.GetHeaderTableName(m_BookNamePrefix)
                ' The key is an Integer formatted into the SQL; 7 gives "where
                ' (num_doc>0)and(num_doc=7)". A key of 0 or below can never match and yields
                ' Nothing.
                Filtro = String.Format("select * from {0} where (num_doc>0)and(num_doc={1})", HeaderTableName, _TipoId)
                Table = SqlHelper.ExecuteDatatable(Filtro, CONFIG.SystemConnectionString.ToString)

                ' Returns Nothing when no row matched, so callers must check before use.
                If Not Table Is Nothing AndAlso Table.Rows.Count > 0 Then
                    Row = Table.Rows(0)
                    _Tipo = GetTipoComprobante(Row)
                End If

                Return _Tipo
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene Un Tipo de Comprobante 
        ''' </summary>
        ''' <param name="TipoOperacion">Clave del Tipo de Comprobante</param>
        ''' <param name="Transaction">Transaccion con la que se esta trabajando</param>
        ''' <returns>Tipo de Comprobante Encontrado</returns>
        ''' <remarks></remarks>
        Public Function GetTipoComprobante(ByVal TipoOperacion As Integer, ByVal Transaction As CLS_SqlCommandWithTransaction) As CLS_TipoComprobanteInfo
            Dim Row As DataRow
            Dim Table As DataTable
            Dim HeaderTableName As String
            Dim Filtro As String
            Dim _Tipo As CLS_TipoComprobanteInfo = Nothing
            Dim _TipoId As Integer

            Try
                _TipoId = TipoOperacion
                ' The table name is still resolved with the system connection string, but the
                ' select runs through the caller's transaction object.
                Dim oBook As New CLS_MAESTRA With {.ConnectionString = CONFIG.SystemConnectionString.ToString}
                HeaderTableName = oBook.GetHeaderTableName(m_BookNamePrefix)
                Filtro = String.Format("select * from {0} where (num_doc>0)and(num_doc={1})", HeaderTableName, _TipoId)
                Table = Transaction.ExecuteDatatable(Filtro)

                If Not Table Is Nothing AndAlso Table.Rows.Count > 0 Then
                    Row = Table.Rows(0)
                    _Tipo = GetTipoComprobante(Row)
                End If

                Return _Tipo
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene Un Tipo de Comprobante Por la descripción
        ''' </summary>
        ''' <param name="Description">Descripción del Tipo de Comprobante</param>
        ''' <returns>Tipo de Comprobante Encontrado</returns>
        ''' <remarks></remarks>
        Public Function GetTipoComprobanteByDescription(ByVal Description As String) As CLS_TipoComprobanteInfo
            Dim Row As DataRow
            Dim Table As DataTable
            Dim HeaderTableName As String
            Dim Filtro As String
            Dim _Tipo As CLS_TipoComprobanteInfo = Nothing

            Try
                Dim oBook As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                HeaderTableName = oBook.GetHeaderTableName(m_BookNamePrefix)
                ' Quotes are doubled, so O'NEIL is sent as 'O''NEIL', and a Nothing description
                ' searches for an empty string. With no ORDER BY, which row comes back is not
                ' fixed when several rows share a description.
                Filtro = String.Format("select top 1 * from {0} where (num_doc>0)and({1}='{2}')", HeaderTableName, "TypeDescription", If(Description, "").Replace("'", "''"))
                Table = SqlHelper.ExecuteDatatable(Filtro, ConnectionString)

                If Not Table Is Nothing AndAlso Table.Rows.Count > 0 Then
                    Row = Table.Rows(0)
                    _Tipo = GetTipoComprobante(Row)
                End If

                Return _Tipo
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene el tipo de comprobante para el recibo de nomina
        ''' </summary>
        ''' <returns>Tipo de Comprobante Encontrado</returns>
        ''' <remarks></remarks>
        Public Function GetReciboNetTipoComprobante() As CLS_TipoComprobanteInfo
            Dim Table As DataTable
            Dim HeaderTableName As String
            Dim Filtro As String
            Dim _Tipo As CLS_TipoComprobanteInfo = Nothing

            Try
                Dim oBook As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                HeaderTableName = oBook.GetHeaderTableName(m_BookNamePrefix)
                ' All rows are loaded, then DataTable.Select filters them in memory on the exact
                ' description that VerifyReciboNEtCFDTypes inserts; the first match wins.
                Filtro = String.Format("select * from {0} where (num_doc>0)", HeaderTableName)
                Table = SqlHelper.ExecuteDatatable(Filtro, ConnectionString)

                If Not Table Is Nothing AndAlso Table.Rows.Count > 0 Then
                    Dim FoundRows() As DataRow = Table.Select("TypeDescription = 'RECIBOS DE NOMINA'")

                    If FoundRows.Length > 0 Then
                        _Tipo = GetTipoComprobante(FoundRows(0))
                    End If
                End If

                Return _Tipo
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Se obtiene un tipo de comprobante
        ''' </summary>
        ''' <param name="Row">Row</param>
        ''' <returns>Un tipo de comprobante</returns>
        ''' <remarks></remarks>
        Public Function GetTipoComprobante(ByVal Row As DataRow) As CLS_TipoComprobanteInfo
            ' Single mapping from a row to an info object; every reader routes through here. The
            ' row must contain all nine columns named below, otherwise the column lookup throws
            ' and is rewrapped.
            Dim oTipo As CLS_TipoComprobanteInfo = Nothing

            Try

                oTipo = New CLS_TipoComprobanteInfo
                With oTipo
                    ' Nullable columns are guarded with IsDBNull and keep the info object's
                    ' defaults when null. The text columns below use ToString, which turns DBNull
                    ' into an empty string, then Trim.
                    If Not IsDBNull(Row("NUM_DOC")) Then .Id = CType(Row("NUM_DOC"), Integer)
                    If Not IsDBNull(Row("TipoOperacion")) Then .TipoOperacion = CType(Row("TipoOperacion"), TipoOperacion)
                    .Descripcion = Row("TypeDescription").ToString.Trim

                    If Not IsDBNull(Row("CFDType")) Then .TipoCfd = CType(Row("CFDType"), TypeCFD)

                    If Not IsDBNull(Row("CFDDirection")) Then .CFDDirection = CType(Row("CFDDirection"), CLS_ComprobanteInfo.eCFDDirection)
                    .ReportName = Row("ReportName").ToString.Trim
                    .Report = Row("Report").ToString.Trim
                    .ReportType = Row("ReportType").ToString.Trim

                    ' Convert.ToBoolean turns a numeric 0 into False and any other number into
                    ' True.
                    If Not IsDBNull(Row("EsRetencion")) Then .IsRetencion = Convert.ToBoolean(Row("EsRetencion"))
                End With


            Catch ex As Exception
                ' A failure is written to the console and rethrown as a plain Exception whose
                ' message starts with the method name.
                Dim msg As String = String.Format("CLS_TipoComprobanteDAO.GetTipoComprobante: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try

            Return oTipo
        End Function


        ''' <summary>
        ''' Obtiene loa tipos de comprobantes
        ''' </summary>
        ''' <returns>Lista de tipos de comprobantes</returns>
        ''' <remarks></remarks>
        Public Function GetTiposComprobante() As List(Of CLS_TipoComprobanteInfo)
            Dim List As List(Of CLS_TipoComprobanteInfo)
            Dim Obj As CLS_TipoComprobanteInfo
            Dim Table As DataTable
            Dim Row As DataRow

            Try
                List = New List(Of CLS_TipoComprobanteInfo)
                ' One DataTable from GetTiposComprobanteTable, each row mapped in order. An empty
                ' or missing table yields an empty list, not Nothing.
                Table = GetTiposComprobanteTable()
                If Not Table Is Nothing AndAlso Table.Rows.Count > 0 Then
                    For Each Row In Table.Rows
                        Obj = GetTipoComprobante(Row)
                        List.Add(Obj)
                    Next
                End If

                Return List
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Same source as GetTiposComprobante, but keeps only rows whose CFDDirection column is 0,
        ''' filtered in memory over current rows. FindBy writes FacturasEmitidas as 0 for this
        ''' column. Rows with a null CFDDirection do not match, and an empty list comes back when
        ''' none qualify.
        ''' </summary>
        Public Function GetTiposComprobanteParaEmision() As List(Of CLS_TipoComprobanteInfo)

            Try
                Dim List As New List(Of CLS_TipoComprobanteInfo)
                Dim Table As DataTable

                Table = GetTiposComprobanteTable()
                If Not Table Is Nothing AndAlso Table.Rows.Count > 0 Then

                    'Emision
                    Dim EmisionRows() As DataRow = Table.Select(String.Format("{0} = {1}", "CFDDirection", 0), _
                                                                "", DataViewRowState.CurrentRows)
                    For Each Row As DataRow In EmisionRows
                        List.Add(GetTipoComprobante(Row))
                    Next

                End If

                Return List
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene un DataTable con los tipos de comprobantes disponibles
        ''' </summary>
        ''' <returns>DataTable</returns>
        ''' <remarks></remarks>
        Public Function GetTiposComprobanteTable() As DataTable
            Dim Filtro As String
            Dim Table As DataTable
            Dim HeaderTableName As String

            Try
                Dim oBook As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                HeaderTableName = oBook.GetHeaderTableName(m_BookNamePrefix)
                ' Queries with the instance connection string, unlike the integer lookup of
                ' GetTipoComprobante.
                Filtro = String.Format("select * from {0} where (num_doc>0)", HeaderTableName)
                Table = SqlHelper.ExecuteDatatable(Filtro, ConnectionString)
                Return Table
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Obtiene un DataTable con la info del tipo de comprobante y del reporte asociado
        ''' </summary>
        ''' <returns>DataTable</returns>
        ''' <remarks></remarks>
        Public Function GetTiposComprobanteTableWhitReport() As DataTable
            Dim Filtro As String
            Dim Table As DataTable
            Dim HeaderTableName As String

            Try
                Dim oBook As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                HeaderTableName = oBook.GetHeaderTableName(m_BookNamePrefix)
                ' The left join keeps every type even without an attachment; those rows carry null
                ' file columns. A type with several 'eFact' attachments appears once per
                ' attachment. IdSec and ProgramSec match what VerifyDefaultCFDTypes stores for the
                ' PAGOS layout.
                Filtro = "select e.*, fa.* from " & HeaderTableName & " e left join dbFilesAttach fa on (e.num_doc=fa.IdSec)and(fa.ProgramSec='eFact') where (num_doc>0)"
                Table = SqlHelper.ExecuteDatatable(Filtro, ConnectionString)
                Return Table
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Verifica que existan los tipos de comprobantes por default
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub VerifyDefaultCFDTypes()

            Try
                ' Lookups and inserts go through a separate new DAO instance. The list is loaded
                ' once, so types inserted during this run are not in it.
                Dim TipoCNDAO As New CLS_TipoComprobanteDAO

                Dim Tipos As List(Of CLS_TipoComprobanteInfo) = TipoCNDAO.GetTiposComprobante
                Dim SearchType As New CLS_TipoComprobanteInfo
                Dim Id As Integer = 0

                'Ingreso, Facturas Emitidas, FACTURAS
                SearchType.TipoCfd = TypeCFD.Ingreso
                SearchType.TipoOperacion = TipoOperacion.Factura
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas
                SearchType.Descripcion = "FACTURAS"
                SearchType.IsRetencion = False

                ' CLS_TipoComprobanteInfo.FindBy, used as the predicate, decides the match against
                ' the properties set on SearchType. A row is inserted only when no loaded type
                ' matches, so an existing match is left as it is.
                Dim oTipoInfo As CLS_TipoComprobanteInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    Id = TipoCNDAO.Insert(SearchType)
                End If

                'Egreso, Facturas Emitidas, NOTAS DE CRÉDITO
                SearchType = New CLS_TipoComprobanteInfo
                SearchType.TipoCfd = TypeCFD.Egreso
                SearchType.TipoOperacion = TipoOperacion.NotaCredito
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas
                SearchType.Descripcion = "NOTAS DE CRÉDITO"
                SearchType.IsRetencion = False

                oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    TipoCNDAO.Insert(SearchType)
                End If

                'Ingreso, Facturas Recibidas, FACTURAS RECIBIDAS
                SearchType = New CLS_TipoComprobanteInfo
                ' This entry and RETENCIONES leave TipoOperacion at the default of a new info
                ' object and differ from each other in description and IsRetencion.
                SearchType.TipoCfd = TypeCFD.Ingreso
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasRecibidas
                SearchType.Descripcion = "FACTURAS RECIBIDAS"
                SearchType.IsRetencion = False

                oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    Id = TipoCNDAO.Insert(SearchType)
                End If

                'Ingreso, Facturas Recibidas, RETENCIONES
                SearchType = New CLS_TipoComprobanteInfo
                SearchType.TipoCfd = TypeCFD.Ingreso
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasRecibidas
                SearchType.Descripcion = "RETENCIONES"
                SearchType.IsRetencion = True

                oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    TipoCNDAO.Insert(SearchType)
                End If

                'Traslado, Facturas Emitidas, TRASLADOS
                SearchType = New CLS_TipoComprobanteInfo
                SearchType.TipoCfd = TypeCFD.Traslado
                SearchType.TipoOperacion = TipoOperacion.Traslado
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas
                SearchType.Descripcion = "TRASLADOS"
                SearchType.IsRetencion = False

                oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    TipoCNDAO.Insert(SearchType)
                End If

                'Pago, Facturas Emitidas, PAGOS
                Id = 0
                SearchType = New CLS_TipoComprobanteInfo
                SearchType.TipoCfd = TypeCFD.Pago
                SearchType.TipoOperacion = TipoOperacion.Pago
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas
                SearchType.Descripcion = "PAGOS"
                SearchType.IsRetencion = False

                oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    Id = TipoCNDAO.Insert(SearchType)
                End If
                ' The report file comes from the assembly's embedded resources. It is attached
                ' under ProgramSec "eFact" with IdSec equal to the PAGOS num_doc.
                Dim fileBytes = My.Resources.RPT_FacturakPagos_11
                Dim oFileAttach As New CLS_FileAttach
                Dim oFileInfo As New CLS_FileAttachInfo

                ' Id is zero only when the PAGOS Insert above did not assign it. In that case the
                ' layout is attached to the PAGOS row that already existed.
                If (Id = 0) Then
                    Id = oTipoInfo.Id
                End If
                With oFileInfo
                    .ProgramSec = "eFact"
                    .IdSec = Id
                    .AttachDate = Now
                    .FileName = "RPT_FacturakPagos_11.rpt"
                    .FileData = fileBytes
                End With

                ' The stored attachment is looked up first. The embedded file is saved only when
                ' that lookup returns no file data, so an attachment already present for this id
                ' is kept.
                Dim oFileAttachInfo As CLS_FileAttachInfo = oFileAttach.GetFileAttach(oFileInfo.ProgramSec, oFileInfo.IdSec, True)

                If (oFileAttachInfo.FileData Is Nothing) Then
                    oFileAttach.Save(oFileInfo)
                End If
                If (Id = 0) Then
                    Id = oTipoInfo.Id
                End If
                ' The PAGOS row's report columns are set on every run: ReportName to the resource
                ' file name, ReportType to "Rpt" and Report to an empty string. The file itself is
                ' kept in dbFilesAttach. This update runs on this instance's connection, not on
                ' TipoCNDAO's.
                SearchType.ReportName = oFileInfo.FileName
                SearchType.ReportType = "Rpt"
                SearchType.Id = Id
                InsertReportLayout(SearchType, "")

                'Pago, Facturas Recibidas, PAGOS RECIBIDOS
                SearchType = New CLS_TipoComprobanteInfo
                SearchType.TipoCfd = TypeCFD.Pago
                SearchType.TipoOperacion = TipoOperacion.Pago
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasRecibidas
                SearchType.Descripcion = "PAGOS RECIBIDOS"
                SearchType.IsRetencion = False

                oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    Id = TipoCNDAO.Insert(SearchType)
                End If

                'Ingreso, Facturas Emitidas, ANTICIPOS
                SearchType = New CLS_TipoComprobanteInfo
                SearchType.TipoCfd = TypeCFD.Ingreso
                SearchType.TipoOperacion = TipoOperacion.Anticipos
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas
                SearchType.Descripcion = "ANTICIPOS"
                SearchType.IsRetencion = False

                oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    Id = TipoCNDAO.Insert(SearchType)
                End If

            Catch ex As Exception
                ' Any failure is written to the console and rethrown with the method name prefix.
                ' Rows inserted before the failure stay in place, since no transaction wraps these
                ' steps.
                Dim msg As String = String.Format("CLS_TipoComprobanteDAO.VerifyDefaultCFDTypes(): {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try

        End Sub


        ''' <summary>
        ''' Verifica que existan los tipos de comprobantes de recibo de nomina
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub VerifyReciboNEtCFDTypes()

            Try
                ' Same check-then-insert pattern as VerifyDefaultCFDTypes, for the one payroll
                ' receipt type. The description must stay equal to the literal that
                ' GetReciboNetTipoComprobante filters on.
                Dim TipoCNDAO As New CLS_TipoComprobanteDAO

                Dim Tipos As List(Of CLS_TipoComprobanteInfo) = TipoCNDAO.GetTiposComprobante
                Dim SearchType As New CLS_TipoComprobanteInfo


                'Egreso, Recibos_N, RECIBOS DE NOMINA
                SearchType.TipoCfd = TypeCFD.Egreso
                SearchType.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.RecibosEmitidos
                SearchType.Descripcion = "RECIBOS DE NOMINA"

                Dim oTipoInfo = Tipos.Find(AddressOf SearchType.FindBy)
                If oTipoInfo Is Nothing Then
                    TipoCNDAO.Insert(SearchType)
                End If


            Catch ex As Exception
                Dim msg As String = String.Format("CLS_TipoComprobanteDAO.VerifyDefaultCFDTypes(): {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try

        End Sub

        ''' <summary>
        ''' Obtiene Un Tipo de Comprobante
        ''' </summary>
        ''' <param name="TipoComprobante">Tipo de Comprobante</param>
        ''' <returns>Tipo de Comprobante Encontrado</returns>
        ''' <remarks></remarks>
        Public Function FindBy(ByVal TipoComprobante As CLS_TipoComprobanteInfo) As List(Of CLS_TipoComprobanteInfo)
            ' Returns Nothing, not an empty list, when no row matches or the header table name
            ' comes back empty. A Nothing argument raises an exception.
            Dim List As List(Of CLS_TipoComprobanteInfo) = Nothing

            Try
                If (TipoComprobante IsNot Nothing) Then
                    Dim TipoCompTmp As New CLS_TipoComprobanteInfo
                    ' Starts from the num_doc > 0 rule. Each condition below is added only when a
                    ' property differs from a freshly constructed info object, so unset properties
                    ' do not filter. An object with only Descripcion = "PAGOS" set gives "num_doc
                    ' > 0  and TypeDescription = 'PAGOS'".
                    Dim sqlFilter As New StringBuilder("num_doc > 0 ")

                    With TipoComprobante
                        ' CFDDirection is written as 0 for FacturasEmitidas and as 1 for any other
                        ' value that differs from the default.
                        If (.CFDDirection <> TipoCompTmp.CFDDirection) Then sqlFilter.Append(String.Format(" and {0} = {1}", "CFDDirection", IIf(.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas, 0, 1)))
                        ' Descripcion, ReportName and ReportType are trimmed here, so they must
                        ' hold strings on both objects. The text comparisons ignore case, while
                        ' the SQL value keeps the untrimmed text with quotes doubled.
                        If (String.Compare(.Descripcion.Trim, TipoCompTmp.Descripcion.Trim, True) <> 0) Then sqlFilter.Append(String.Format(" and {0} = '{1}'", "TypeDescription", .Descripcion.Replace("'", "''")))
                        If (.Id <> TipoCompTmp.Id) Then sqlFilter.Append(String.Format(" and {0} = {1}", "NUM_DOC", .Id))
                        If (String.Compare(.ReportName.Trim, TipoCompTmp.ReportName.Trim, True) <> 0) Then sqlFilter.Append(String.Format(" and {0} = '{1}'", "ReportName", .ReportName.Replace("'", "''")))
                        If (String.Compare(.ReportType.Trim, TipoCompTmp.ReportType.Trim, True) <> 0) Then sqlFilter.Append(String.Format(" and {0} = '{1}'", "ReportType", .ReportType.Replace("'", "''")))
                        If (.TipoCfd <> TipoCompTmp.TipoCfd) Then
                            ' Assigning the Integer to a String uses VB's implicit conversion, so
                            ' the filter receives the enum's number as text.
                            Dim _TypeCFD As String = CType(.TipoCfd, Integer)
                            sqlFilter.Append(String.Format(" and {0} = {1}", "CFDType", _TypeCFD))
                        End If
                        If (.TipoOperacion <> TipoCompTmp.TipoOperacion) Then sqlFilter.Append(String.Format(" and {0} = {1}", "TipoOperacion", Convert.ToInt32(.TipoOperacion)))
                    End With

                    Dim m_Vault As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                    Dim headerTableName = m_Vault.GetHeaderTableName(BookName)

                    If (Not String.IsNullOrEmpty(headerTableName)) Then
                        ' Results are ordered by num_doc, so the first element is the lowest
                        ' matching id.
                        Dim sqlQuery As String = String.Format("select * from {0} where {1} order by num_doc", headerTableName, sqlFilter.ToString)
                        Dim Table As DataTable = SqlHelper.ExecuteDatatable(sqlQuery, ConnectionString)

                        If (Table IsNot Nothing AndAlso Table.Rows.Count > 0) Then
                            List = New List(Of CLS_TipoComprobanteInfo)
                            For Each Row As DataRow In Table.Rows
                                List.Add(GetTipoComprobante(Row))
                            Next
                        End If
                    End If
                Else
                    ' This exception is caught just below and rewrapped, so callers see it with
                    ' the method name prefix.
                    Throw New Exception("No recibí el parámetros necesario para ejecutar esta función.")
                End If
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_TipoComprobanteDAO.FindBy: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try

            Return List
        End Function


        ''' <summary>
        ''' Changes the Report column of the header table to the text type only while
        ''' INFORMATION_SCHEMA reports it as nvarchar. Once the column is altered the condition is
        ''' false, so later calls do nothing. The instance connection string is used for both steps.
        ''' </summary>
        Public Sub AlterTableFieldReport()
            Try

                Dim _bkInfo As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                Dim _HeaderTableName As String = _bkInfo.GetHeaderTableName(m_BookNamePrefix)
                Dim sql As String = String.Format("if ((select top 1 data_type from INFORMATION_SCHEMA.COLUMNS where (table_name='{0}')and(column_name='{1}'))='nvarchar') begin " &
                                                  "     ALTER TABLE {0} ALTER COLUMN {1} text " &
                                                  "end",
                                                  _HeaderTableName,
                                                  "Report")

                SqlHelper.ExecuteNonQuery(sql, ConnectionString)

            Catch ex As Exception
                Throw ex
            End Try
        End Sub


    End Class


End Namespace
