Imports System.IO

Partial Public Class XmlImportForm

    ''' <summary>
    ''' Imports every *.xml of the folder (subfolders too) created within the form's dates through the import
    ''' engine, filed under the branch Sucursal (0: none), and lists each file with its result; with "Valida Estatus en SAT"
    ''' each imported voucher's status is asked of the SAT. With MoveXML each file then goes to the processed folder, or to
    ''' the error folder when it was not imported.
    ''' </summary>
    Private Sub GetDirectoryFiles(ByVal Directory As String, ByVal MoveXML As Boolean, ByVal Sucursal As Integer)
        SetProgramMessage("Obteniendo información del directorio...")
        Dim Files As List(Of FileInfo) = New DirectoryInfo(Directory).GetFiles("*.xml", SearchOption.AllDirectories).Where(Function(x) x.CreationTime >= If(FiniTextEdit.EditValue IsNot Nothing, FiniTextEdit.DateTime, Date.MinValue) AndAlso x.CreationTime < If(FfinTextEdit.EditValue IsNot Nothing, FfinTextEdit.DateTime.AddDays(1), Date.Now)).ToList()
        If Files.Count = 0 Then Exit Sub
        SplashScreenManager.ShowWaitForm()
        SplashScreenManager.SetWaitFormCaption("Importando comprobantes")
        SplashScreenManager.SetWaitFormDescription($"{Files.Count} archivos")
        Try
            Dim oImportarCFDI As New Core.BusinessLayer.Importacion.CLS_ImportarCFDIv2(PROCNASA.GLOBAL.CONFIG.SystemConnectionString) With {.IDSucursal = Sucursal}
            Dim ImportResult As String = oImportarCFDI.StartImport(Me.OverWriteCheckEdit.Checked, Files)
            If Not String.IsNullOrWhiteSpace(ImportResult) Then Throw New Exception(ImportResult)
            For Each Bitacora As DataRow In oImportarCFDI.dtBitacora.Rows
                Dim NewRow As DataRow = Me.m_DataSource.NewRow()
                Dim Maestra As DataRow = oImportarCFDI.dtMaestra.Select(String.Format("UUID = '{0}'", Bitacora("UUID").ToString().Replace("'", "''"))).FirstOrDefault()
                If Maestra IsNot Nothing Then
                    For Each Column As DataColumn In Me.m_DataSource.Columns
                        If Maestra.Table.Columns.Contains(Column.ColumnName) Then NewRow(Column) = Maestra(Column.ColumnName)
                    Next
                End If
                NewRow("FullFileName") = Bitacora("FullFileName")
                NewRow("FileName") = Bitacora("FileName")
                NewRow("ResultMessage") = Bitacora("Message")
                NewRow("IdBitacora") = Bitacora("NUM_DOC")
                NewRow("IdgMaestra") = Bitacora("IdgMaestra")
                Me.m_DataSource.Rows.Add(NewRow)
                If Maestra IsNot Nothing AndAlso ChkEValidaEstatusSAT.Checked Then ValidarDocumento(NewRow)
                Dim Target As String = If(Maestra IsNot Nothing, ImportProcesedPathButtonEdit.Text, ImportErrorPathButtonEdit.Text)
                If MoveXML AndAlso Not String.IsNullOrWhiteSpace(Target) AndAlso File.Exists(NewRow("FullFileName").ToString()) Then
                    IO.Directory.CreateDirectory(Target)
                    Dim Destination As String = Path.Combine(Target, Path.GetFileName(NewRow("FullFileName").ToString()))
                    If File.Exists(Destination) Then File.Delete(Destination)
                    File.Move(NewRow("FullFileName").ToString(), Destination)
                End If
            Next
            Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource
        Finally
            SetProgramMessage("")
            If SplashScreenManager.IsSplashFormVisible Then SplashScreenManager.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>True when a file can be created in the folder.</summary>
    Private Function CheckDirectoryWritepermissions(ByVal Dir As String) As Boolean
        Try
            Using accessTestStream As FileStream = File.Create(Path.Combine(Dir, "AccessTemp.txt"), 1, FileOptions.DeleteOnClose)
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' How the XML of the external table are downloaded by packages (DownloadConfig.xml): the days a package
    ''' covers, and for each server configuration the first day not yet downloaded.
    ''' </summary>
    Public Class DownloadConfigInfo
        Public Const FileName As String = "DownloadConfig.xml"
        Public Property DaysRange As Integer = 7
        Public Property ProcessedDatesList As List(Of ProcessedDatesInfo)

        Public Class ProcessedDatesInfo
            Public Property ServerConfigId As Integer
            Public Property StartDate As Date
        End Class
    End Class

    Private Function LoadConfig() As DownloadConfigInfo
        If Not File.Exists(DownloadConfigInfo.FileName) Then Return New DownloadConfigInfo
        Using reader As New StreamReader(DownloadConfigInfo.FileName)
            Return CType(New System.Xml.Serialization.XmlSerializer(GetType(DownloadConfigInfo)).Deserialize(reader), DownloadConfigInfo)
        End Using
    End Function

    Private Sub SaveConfig(ByVal Info As DownloadConfigInfo)
        Using writer As New StreamWriter(DownloadConfigInfo.FileName)
            Call New System.Xml.Serialization.XmlSerializer(GetType(DownloadConfigInfo)).Serialize(writer, Info)
        End Using
    End Sub

    ''' <summary>A code of Length random letters and digits (names the files of one download).</summary>
    Private Function GenerarCodigo(ByVal Length As Integer) As String
        Const Chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
        Dim rnd As New Random()
        Return New String(Enumerable.Range(0, Length).Select(Function(x) Chars(rnd.Next(Chars.Length))).ToArray())
    End Function

    ''' <summary>
    ''' Writes into TargetDir the XML of the external table dated FirstDate to LastDate (package Package);
    ''' True when the package was downloaded.
    ''' </summary>
    Private Function DescargarPaqueteXmls(ByVal InterfazSql_BAL As Core.BusinessLayer.CLS_InterfazSql_BAL, ByVal DateColumnName As String, ByVal FirstDate As Date, ByVal LastDate As Date,
                                          ByVal TargetDir As String, ByVal Package As Integer, ByVal RandomCode As String,
                                          ByVal Splash As DevExpress.XtraSplashScreen.SplashScreenManager, ByRef TotalProcessedRegisters As Integer) As Boolean
        Dim filter As String = Core.BusinessLayer.CLS_InterfazSql_BAL.GetFilterByDateRange(DateColumnName, FirstDate.Date, LastDate.Date)
        Using comprobantes As DataTable = InterfazSql_BAL.GetComprobantes(ServerConfigInfo.TableName, BindingFieldsInfo, filter)
            Dim n As Integer = 0
            For Each DTR As DataRow In comprobantes.Rows
                n += 1
                PROCNASA.BusinessLayer.CLS_Xml.WriteXMLString(Path.Combine(TargetDir, $"{RandomCode}_{Package}_{n}.xml"), DTR("Xml").ToString())
                TotalProcessedRegisters += 1
                Splash.SetWaitFormDescription($"Paquete {Package}: {n} de {comprobantes.Rows.Count}")
            Next
        End Using
        Return True
    End Function

End Class
