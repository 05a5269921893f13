' Exports comprobante XML stored in rows of an external SQL table to a chosen directory, and
' parses three complements out of a single row's Xml column. VerifyServerConfig has to succeed
' first, because it sets ServerConfigId, ServerConfigInfo, BindingFieldsInfo and
' ConnectionStringEx, which both export routines read to build their data-layer object and query.
' ImportXmlToDirectory writes every returned row in one pass. DescargarXmlPorPaquetes splits the
' span from a resume date to yesterday into fixed-size date packages and saves its progress after
' each one. Both export routines validate the directory from ImportXmlPathButtonEdit, drive the
' shared SplashScreenManager wait form and suppress message boxes when IsAutomatic is set, while
' the Get methods take a DataRow with Xml and UUID columns and return Nothing instead of throwing.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos


Partial Public Class XmlImportForm
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Fills the passed object with the first non-blank numOrden element text found anywhere in the
    ''' row's Xml, plus the row's UUID, and returns that same instance. It returns Nothing when the
    ''' Xml does not parse, when no numOrden element has text, or when anything else throws, such as
    ''' a missing column.
    ''' </summary>
    Public Function GetAddendanumOrden(ByVal row As DataRow, ByVal AddendaNumOrden As CLS_AddendaNumOrden_Info) As CLS_AddendaNumOrden_Info
        Try
            Dim numOrden As String = String.Empty

            Dim xml As String = CType(row("Xml"), String)
            Dim xmlDoc As New XmlDocument()
            Try
                xmlDoc.LoadXml(xml)
            Catch ex As Exception
                Return Nothing
            End Try

            If xmlDoc IsNot Nothing AndAlso xmlDoc.DocumentElement IsNot Nothing Then
                ' GetElementsByTagName matches the qualified name at any depth, so an element
                ' written with a prefix, such as x:numOrden, would not be found here.
                Dim NumOrdenElement = xmlDoc.GetElementsByTagName("numOrden")

                ' Blank elements are skipped. If every match is blank, numOrden keeps the last
                ' blank value and the check below returns Nothing.
                For Each node As XmlNode In NumOrdenElement
                    numOrden = node.InnerText
                    If Not String.IsNullOrWhiteSpace(numOrden) Then
                        Exit For
                    End If
                Next

                If Not String.IsNullOrWhiteSpace(numOrden) Then
                    AddendaNumOrden.numOrden = numOrden
                    AddendaNumOrden.UUID = CType(row("UUID"), String)
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            Return Nothing
        End Try
        Return AddendaNumOrden
    End Function

    ''' <summary>
    ''' Fills the passed header object from the valesdedespensa:ValesDeDespensa attributes and
    ''' builds one detail for each valesdedespensa:Concepto under the first
    ''' valesdedespensa:Conceptos element. It returns Nothing on unparsable Xml or on any failure
    ''' while reading, including a number or date that Convert cannot read in the current culture. A
    ''' document with no Conceptos element also gives Nothing, because the missing element makes the
    ''' next call throw into the catch.
    ''' </summary>
    Public Function GetComplementoValesDeDespensa(ByVal row As DataRow, ByVal ValesDeDespensa As CLS_ValesDeDespensa_Info) As CLS_ValesDeDespensa_Info
        Dim Detalles As New List(Of CLS_ValesDeDespensaDET_Info)

        Dim xml As String = CType(row("Xml"), String)
        Dim xmlDoc As New XmlDocument()
        Try
            xmlDoc.LoadXml(xml)
        Catch ex As Exception
            Return Nothing
        End Try

        Try
            ' Names are matched by exact prefix and local name, so a document that uses another
            ' prefix for the same namespace finds nothing here. Attribute names are lowered before
            ' matching, so their case does not matter, and unknown attributes are ignored. If
            ' several header elements exist, later ones overwrite the values of earlier ones.
            Dim ValesDeDespensaElement = xmlDoc.GetElementsByTagName("valesdedespensa:ValesDeDespensa")
            For Each node As XmlNode In ValesDeDespensaElement
                For Each attrib As XmlAttribute In node.Attributes
                    Select Case attrib.Name.ToLower
                        Case "version"
                            ValesDeDespensa.version = Convert.ToDouble(attrib.Value)
                        Case "tipooperacion"
                            ValesDeDespensa.tipoOperacion = attrib.Value
                        Case "registropatronal"
                            ValesDeDespensa.registroPatronal = attrib.Value
                        Case "numerodecuenta"
                            ValesDeDespensa.numeroDeCuenta = attrib.Value
                        Case "total"
                            ValesDeDespensa.total = Convert.ToDouble(attrib.Value)
                            ' UUID is copied only when a total attribute is present.
                            ValesDeDespensa.UUID = CType(row("UUID"), String)
                    End Select
                Next
            Next


            Dim ConceptosElement = CType(xmlDoc.GetElementsByTagName("valesdedespensa:Conceptos")(0), XmlElement)
            Dim ConceptoList = ConceptosElement.GetElementsByTagName("valesdedespensa:Concepto")
            For Each node As XmlNode In ConceptoList
                Dim Detalle As New CLS_ValesDeDespensaDET_Info()
                For Each attrib As XmlAttribute In node.Attributes
                    Select Case attrib.Name.ToLower
                        Case "identificador"
                            Detalle.identificador = attrib.Value
                        Case "fecha"
                            Detalle.fecha = Convert.ToDateTime(attrib.Value)
                        Case "rfc"
                            Detalle.rfc = attrib.Value
                        Case "curp"
                            Detalle.curp = attrib.Value
                        Case "nombre"
                            Detalle.nombre = attrib.Value
                        Case "numseguridadsocial"
                            Detalle.numSeguridadSocial = attrib.Value
                        Case "importe"
                            Detalle.importe = Convert.ToDouble(attrib.Value)
                    End Select
                Next
                ' Every Concepto becomes a detail, even one that carries none of the recognized
                ' attributes.
                Detalles.Add(Detalle)
            Next
            If Detalles.Count > 0 Then
                ValesDeDespensa.Detalle = Detalles
            End If


        Catch ex As Exception
            Return Nothing
        End Try
        ' The header is returned only when at least one detail was attached to it.
        Return If(ValesDeDespensa IsNot Nothing AndAlso ValesDeDespensa.Detalle.Count > 0, ValesDeDespensa, Nothing)
    End Function
    ''' <summary>
    ''' Reads the EstadoDeCuentaCombustible complement into a newly created object rather than into
    ''' the passed argument. It prefers ecc12 elements and falls back to ecc11 only when there are
    ''' none. When several elements match, each one replaces the previous object, so the last one
    ''' wins. It returns Nothing on unparsable Xml, when no element matches, or when a conversion
    ''' fails.
    ''' </summary>
    Public Function GetComplementoEstadoDeCuentaCombustible(ByVal row As DataRow, ByVal EstadoDeCuentaCombustibleInfo As CLS_EstadoDeCuentaCombustibleInfo) As CLS_EstadoDeCuentaCombustibleInfo
        Dim EstadoDeCuentaCombustible As CLS_EstadoDeCuentaCombustibleInfo = Nothing
        Dim xml As String = CType(row("Xml"), String)
        Dim xmlDoc As New XmlDocument()
        Try
            xmlDoc.LoadXml(xml)
        Catch ex As Exception
            Return Nothing
        End Try

        Try
            Dim EstadoDeCuentaCombustibleElement = xmlDoc.GetElementsByTagName("ecc12:EstadoDeCuentaCombustible")
            If EstadoDeCuentaCombustibleElement.Count = 0 Then
                EstadoDeCuentaCombustibleElement = xmlDoc.GetElementsByTagName("ecc11:EstadoDeCuentaCombustible")
            End If

            For Each node As XmlNode In EstadoDeCuentaCombustibleElement
                EstadoDeCuentaCombustible = New CLS_EstadoDeCuentaCombustibleInfo()
                For Each attrib As XmlAttribute In node.Attributes
                    Select Case attrib.Name.ToLower
                        Case "tipooperacion"
                            EstadoDeCuentaCombustible.TipoOperacion = attrib.Value
                        Case "numerodecuenta"
                            EstadoDeCuentaCombustible.NumeroDeCuenta = attrib.Value
                        Case "subtotal"
                            EstadoDeCuentaCombustible.SubTotal = Convert.ToDouble(attrib.Value)
                        Case "total"
                            EstadoDeCuentaCombustible.Total = Convert.ToDouble(attrib.Value)
                            ' As in the vouchers complement, UUID is set only when the element
                            ' carries a total attribute.
                            EstadoDeCuentaCombustible.UUID = CType(row("UUID"), String)
                    End Select
                Next
            Next

        Catch ex As Exception
            Return Nothing
        End Try
        Return If(EstadoDeCuentaCombustible IsNot Nothing, EstadoDeCuentaCombustible, Nothing)
    End Function
    ''' <summary>
    ''' Writes the Xml column of every row returned for the configured table into the target
    ''' directory, one file per row, and counts failed writes instead of stopping. Each validation
    ''' failure closes the wait form, shows a message unless IsAutomatic is set, and returns without
    ''' raising an error.
    ''' </summary>
    Private Sub ImportXmlToDirectory()
        Dim comprobantesTable As DataTable = Nothing
        Dim progress As Integer
        Dim progress_errores As Integer
        Try
            SplashScreenManager.ShowWaitForm()
            SplashScreenManager.SetWaitFormCaption("Espere un momento")
            SplashScreenManager.SetWaitFormDescription("Cargando información de los Xml's")

            Dim pMeta As String = ImportXmlPathButtonEdit.Text

            If String.IsNullOrWhiteSpace(pMeta) Then
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If

                If IsAutomatic = False Then
                    MessageBox.Show("No se ha configurado el directorio donde se guardarán los comprobantes Xml.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Return
            End If

            If Not Directory.Exists(pMeta) Then
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If

                If IsAutomatic = False Then
                    MessageBox.Show("No existe el directorio donde se guardarán los comprobantes Xml.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Return
            End If

            Dim accessTestStream As FileStream = Nothing
                Try
                    ' Creating and closing a throwaway file proves the directory is writable.
                    ' DeleteOnClose removes the file as soon as the stream closes, so nothing is
                    ' left behind.
                    accessTestStream = File.Create(Path.Combine(pMeta, "AccessTemp.txt"), 1, FileOptions.DeleteOnClose)
                    accessTestStream.Close()
                Catch ex As Exception
                    If SplashScreenManager.IsSplashFormVisible Then
                        SplashScreenManager.CloseWaitForm()
                    End If

                    If IsAutomatic = False Then
                        MessageBox.Show($"No tiene permisos de escritura en el directorio: {pMeta}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    Return
                End Try

            Dim InterfazSql_BAL = New BusinessLayer.CLS_InterfazSql_BAL() With {
                .ConnectionString = Me.ConnectionStringEx
            }

            ' The empty string adds no extra filter, so every row the data layer returns for the
            ' table is exported.
            comprobantesTable = InterfazSql_BAL.GetComprobantes(ServerConfigInfo.TableName, BindingFieldsInfo, String.Empty)

            SplashScreenManager.SetWaitFormCaption("Importando archivos Xml")
            SplashScreenManager.SetWaitFormDescription($"Procesando {progress} de {comprobantesTable.Rows.Count}, Errores: {progress_errores} ")

            For Each DTR As DataRow In comprobantesTable.Rows

                ' Any error while checking free space is swallowed, and the row is written anyway.
                Try

                    'Vefica si hay espacio suficiente para grabar archivos en bd
                    Dim freeSpaceAnswer As DialogResult = DialogResult.Retry
                    ' Loops until the drive holding the directory has more than 10 * 1024 * 1024 =
                    ' 10,485,760 bytes free. Interactively, Retry checks again after the user
                    ' frees space and Cancel ends the whole import. In automatic mode the answer
                    ' is always Cancel, so low space ends the run at once. The wait form is closed
                    ' before the prompt and reopened on retry.
                    While freeSpaceAnswer = DialogResult.Retry
                        Dim drive As DriveInfo = New DriveInfo(Directory.GetDirectoryRoot(pMeta))

                        If drive.AvailableFreeSpace > (10 * 1024 * 1024) Then
                            Exit While
                        End If

                        If SplashScreenManager.IsSplashFormVisible Then
                            SplashScreenManager.CloseWaitForm()
                        End If

                        freeSpaceAnswer = If(IsAutomatic, DialogResult.Cancel, MessageBox.Show($"Queda menos de 10 Megabytes de espacio libre en la unidad {Directory.GetDirectoryRoot(pMeta)}.", "Información", MessageBoxButtons.RetryCancel, MessageBoxIcon.Information))
                        If freeSpaceAnswer <> DialogResult.Retry Then
                            ' Returning here still runs the outer Finally, which closes the wait
                            ' form and disposes the table.
                            Return
                        End If

                        SplashScreenManager.ShowWaitForm()
                        SplashScreenManager.SetWaitFormCaption("Importando archivos Xml")
                        SplashScreenManager.SetWaitFormDescription(String.Empty)
                    End While
                Catch
                End Try

                Try
                    ' ToString turns a DBNull column into an empty string rather than throwing.
                    Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(DTR("Xml").ToString())
                    Dim result As String = Encoding.UTF8.GetString(byteArray)
                    ' Each file is named by the write time to the millisecond and the row's
                    ' position, so rows written within one clock tick keep their own files.
                    PROCNASA.BusinessLayer.CLS_Xml.WriteXMLString(Path.Combine(pMeta, $"{Now.ToString("yyyyMMddHHmmssfff")}_{progress}.xml"), result)
                Catch
                    ' A failed write counts as an error, and the loop continues with the next row.
                    progress_errores += 1
                End Try

                ' progress counts every row attempted, whether it succeeded or not, and also forms
                ' part of the next row's file name.
                progress += 1
                SplashScreenManager.SetWaitFormDescription($"Procesando {progress} de {comprobantesTable.Rows.Count}, Errores: {progress_errores} ")
                System.Threading.Thread.Sleep(1)

            Next

        Catch ex As Exception
            ' Any other failure, such as the query throwing, is rethrown as a new exception that
            ' carries only the method name and the message.
            Throw New Exception($"ImportXmlToDirectory: {ex.Message}")
        Finally
            If SplashScreenManager.IsSplashFormVisible Then
                SplashScreenManager.CloseWaitForm()
            End If

            ' The Finally disposes the wait form manager whether the run ended normally, early or
            ' by exception. It disposes the table through a null-conditional call, since the query
            ' may never have run.
            SplashScreenManager?.Dispose()

            comprobantesTable?.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the table's Xml in date packages and resumes where the saved progress for
    ''' ServerConfigId left off, so a long history can be fetched across several runs. Besides
    ''' checking the target directory, it also requires write access to the process's current
    ''' directory.
    ''' </summary>
    Private Sub DescargarXmlPorPaquetes()
        Try
            SplashScreenManager.ShowWaitForm()
            SplashScreenManager.SetWaitFormCaption("Espere un momento")
            SplashScreenManager.SetWaitFormDescription("Verificando directorios...")

            Dim TargetDir As String = ImportXmlPathButtonEdit.Text
            Dim ApplicationDir As String = Environment.CurrentDirectory
            'Comprueba que exista Directorio
            If String.IsNullOrWhiteSpace(TargetDir) Then
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
                If IsAutomatic = False Then
                    MessageBox.Show("No se ha configurado el directorio donde se guardarán los comprobantes Xml.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Return
            End If

            If Not Directory.Exists(TargetDir) Then
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
                If IsAutomatic = False Then
                    MessageBox.Show("No existe el directorio donde se guardarán los comprobantes Xml.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Return
            End If

            'comprueba permisos de escritura de los directorios involucrados
            If Not CheckDirectoryWritepermissions(TargetDir) Then
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
                If IsAutomatic = False Then
                    MessageBox.Show($"No tiene permisos de escritura en el directorio: {TargetDir}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Return
            End If

            If Not CheckDirectoryWritepermissions(ApplicationDir) Then
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
                If IsAutomatic = False Then
                    MessageBox.Show($"No tiene permisos de escritura en el directorio: {ApplicationDir}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Return
            End If

            SplashScreenManager.SetWaitFormDescription("Calculando paquetes totales")
            Dim InterfazSql_BAL = New BusinessLayer.CLS_InterfazSql_BAL() With {
                .ConnectionString = Me.ConnectionStringEx
            }

            ' The column bound to the logical Fecha field drives both the first-date lookup and
            ' the date filters.
            Dim DateColumnName As String = BusinessLayer.CLS_InterfazSql_BAL.FindBindingField(BindingFieldsInfo, "Fecha")
            Dim DownloadConfigInfo As DownloadConfigInfo = LoadConfig()
            Dim FirstDate As Date = Date.MinValue

            ' Starts from the saved StartDate for this server configuration. With no saved entry,
            ' or no list at all, it starts from the earliest date in the table.
            If DownloadConfigInfo.ProcessedDatesList IsNot Nothing Then
                Dim ProcessedDatesInfo = DownloadConfigInfo.ProcessedDatesList.Find(Function(x) x.ServerConfigId = ServerConfigId)
                If ProcessedDatesInfo IsNot Nothing Then
                    FirstDate = ProcessedDatesInfo.StartDate
                Else
                    FirstDate = InterfazSql_BAL.GetCfdFirstDate(ServerConfigInfo.TableName, DateColumnName)
                End If
            Else
                FirstDate = InterfazSql_BAL.GetCfdFirstDate(ServerConfigInfo.TableName, DateColumnName)
            End If

            Dim LastDate As Date = Now.Date
            Dim DatesRange As TimeSpan = LastDate.Date - FirstDate.Date
            ' Example: with FirstDate on day 1, today on day 11 and DaysRange 3, DatesRange is 10
            ' days, TotalPackages is Ceiling(3.33) = 4 and DaysForLastPackage is 10 - 3 * 3 = 1.
            ' Today itself is not part of the span. When the span divides evenly,
            ' DaysForLastPackage is 0 and the last package takes a full DaysRange. When FirstDate
            ' is today, TotalPackages is 0 and no package runs.
            Dim TotalPackages = CType(Math.Ceiling(DatesRange.TotalDays / DownloadConfigInfo.DaysRange), Integer)
            Dim DaysForLastPackage = CType(DatesRange.TotalDays - (Math.Floor(DatesRange.TotalDays / DownloadConfigInfo.DaysRange) * DownloadConfigInfo.DaysRange), Integer)
            Dim RandomCode As String = GenerarCodigo(5)
            ' The count covers FirstDate through yesterday, the same span the packages cover, and
            ' it is shown in each package caption.
            Dim TotalRegisters = InterfazSql_BAL.GetTotalRegisters(ServerConfigInfo.TableName, BusinessLayer.CLS_InterfazSql_BAL.GetFilterByDateRange(DateColumnName, FirstDate.Date, LastDate.Date.AddDays(-1)))
            Dim TotalProcessedRegisters = 0

            For i = 1 To TotalPackages
                SplashScreenManager.SetWaitFormCaption($"Paquete {i} de {TotalPackages}, ({TotalRegisters})")
                SplashScreenManager.SetWaitFormDescription($"Descargando paquete {i}")

                ' Each package ends DaysRange - 1 days after its start, inclusive, and only the
                ' last one is shortened to the remainder. Continuing the example, the packages
                ' cover days 1-3, 4-6, 7-9 and 10.
                LastDate = FirstDate.AddDays(If(i = TotalPackages AndAlso DaysForLastPackage > 0, DaysForLastPackage, DownloadConfigInfo.DaysRange) - 1)
                Dim DateIsProcessed = DescargarPaqueteXmls(InterfazSql_BAL, DateColumnName, FirstDate, LastDate, TargetDir, i, RandomCode, SplashScreenManager, TotalProcessedRegisters)
                ' FirstDate moves to the day after the package, so the next package starts with no
                ' gap or overlap.
                FirstDate = LastDate.AddDays(1)

                ' The stored start date only moves, and the file is only rewritten, when the
                ' package reports it was processed. A package that was not ends the run, so
                ' the next run resumes at it.
                If DateIsProcessed Then

                    If DownloadConfigInfo.ProcessedDatesList Is Nothing Then
                        DownloadConfigInfo.ProcessedDatesList = New List(Of DownloadConfigInfo.ProcessedDatesInfo)
                    End If

                    Dim PackageProcessedDateInfo = DownloadConfigInfo.ProcessedDatesList.Find(Function(x) x.ServerConfigId = ServerConfigId)
                    If PackageProcessedDateInfo Is Nothing Then
                        PackageProcessedDateInfo = New DownloadConfigInfo.ProcessedDatesInfo() With {.ServerConfigId = ServerConfigId}
                        DownloadConfigInfo.ProcessedDatesList.Add(PackageProcessedDateInfo)
                    End If

                    ' The saved start date is the first day not yet downloaded, which the lookup
                    ' near the top reads on the next run.
                    PackageProcessedDateInfo.StartDate = FirstDate
                    SaveConfig(DownloadConfigInfo)
                Else
                    Exit For
                End If

            Next

            ' Also reached when a failed package ended the loop early. The one-second pause keeps
            ' the final message on screen before the Finally closes the form.
            SplashScreenManager.SetWaitFormDescription("Descarga de XML's Finalizada.")
            Threading.Thread.Sleep(1000)
        Catch ex As Exception
            ' Rethrows with the message only.
            Throw New Exception(ex.Message)
        Finally
            If Not SplashScreenManager Is Nothing Then
                If SplashScreenManager.IsSplashFormVisible Then
                    SplashScreenManager.CloseWaitForm()
                End If
                SplashScreenManager?.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Resolves which external server configuration to use and loads its settings into
    ''' ServerConfigInfo, BindingFieldsInfo and ConnectionStringEx, which the export routines depend
    ''' on. It returns False, after telling the user why, when a step cannot be completed. Its
    ''' messages are shown whether or not IsAutomatic is set.
    ''' </summary>
    Private Function VerifyServerConfig() As Boolean
        Dim FileConfigName As String = "ExternalServerConfig.xml"
        Dim FunctionName As String = "ZalrevikDefaultImport"

        ' An ID that is already set is kept. Otherwise the first configuration stored under
        ' ZalrevikDefaultImport in ExternalServerConfig.xml is used.
        If ServerConfigId <= 0 Then
            ServerConfigId = BusinessLayer.CLS_InterfazSql_BAL.FindFirstConfigIdByKey(FileConfigName, FunctionName)
        End If

        If ServerConfigId <= 0 Then
            ' Closing the configuration dialog does not re-read ServerConfigId, so the existence
            ' check below decides whether to continue.
            If MessageBox.Show("No se ha configurado el servidor para la importación de los comprobantes XML. ¿Abrir configuración?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Dim frm As New xGDC460010()
                frm.ShowDialog()
                frm.Dispose()
            End If
        End If

        Dim ExternalTableInfo As CLS_ExternalTable_Info = Nothing

        ' The file is loaded only when an entry for this ID and function already exists; otherwise
        ' verification fails.
        If BusinessLayer.CLS_InterfazSql_BAL.ConfigExists(FileConfigName, ServerConfigId, FunctionName) Then
            ExternalTableInfo = New CLS_ExternalTable_Info()
            ExternalTableInfo = ExternalTableInfo.LoadOrSaveFromFile(FileConfigName)
        Else
            MessageBox.Show("No es posible continuar si no realiza la configuración del servidor donde se tomarán los comprobantes XML.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' Both lookups require the ID and the function name to match. Only a missing binding-field
        ' set is reported here.
        ServerConfigInfo = ExternalTableInfo.ServerConfig.Find(Function(x) x.Id = ServerConfigId AndAlso x.Key = FunctionName)
        BindingFieldsInfo = ExternalTableInfo.BindingFields.Find(Function(x) x.ServerConfigId = ServerConfigId AndAlso x.FunctionName = FunctionName)

        If BindingFieldsInfo Is Nothing Then
            MessageBox.Show("No se encontró la relación de campos para la importación.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Me.ConnectionStringEx = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ServerConfigInfo.Server, ServerConfigInfo.UserName, ServerConfigInfo.Password, ServerConfigInfo.DataBaseName)

        Try
            Dim InterfazSql_BAL = New BusinessLayer.CLS_InterfazSql_BAL() With {
                .ConnectionString = Me.ConnectionStringEx
            }

            ' Any exception from the layout check is shown to the user and turns into False.
            InterfazSql_BAL.LayoutCheckConfig(ExternalTableInfo, ServerConfigId, FunctionName)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

        Return True
    End Function

End Class
