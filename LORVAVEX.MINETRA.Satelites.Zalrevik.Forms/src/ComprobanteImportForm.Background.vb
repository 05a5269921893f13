' Imports a batch of XML voucher files for one RFC as background work, and shows its progress in
' the form's grid and loading splash. ImportListFiles parses each file with GetRowDocument and
' passes the row to ImportComprobante. It also adds one detail entry per file to a multi-company
' log, which it saves once after the loop. Grid and splash changes are sent as
' CLS_BackgroundResponseInfo objects, and CallBack_GralCallBack acts on each one by its StepCustom
' code. The m_DataSource table and the file collections are shared by both sides, and IsAutomatic
' switches the grid between appending rows and reusing row 0.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Multiempresa
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Multiempresa
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls
Imports System.IO
Imports System.Threading

Partial Public Class ComprobanteImportForm
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Handles every file in ListFiles in order. One failed file is caught, logged and copied to
    ''' ErrorPath, and the loop goes on to the next file. Any other failure is rethrown.
    ''' </summary>
    Private Sub ImportListFiles(ByVal ListFiles As List(Of System.IO.FileInfo), ByVal RFC As String, ByVal ErrorPath As String, ByVal ProcessedPath As String, ByVal MoveXML As Boolean, ByVal Bitacora As CLS_BitacoraMultiempresa_Info)
        Dim cont = 0
        Dim ContError = 0
        Dim uuid As String = String.Empty
        Try
            Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWLOADING"})

            SetProgramMessage("Obteniendo información del directorio...")
            ' An empty list leaves at once, but the outer Finally still clears the message, logs a
            ' count of 0 and hides the splash.
            If ListFiles.Count <= 0 Then Exit Sub
            Me.saveLog(String.Format("Se detectó {0} comprobantes con el RFC", ListFiles.Count, RFC), "INFO")
            ' When MoveXML is False, ImportComprobante gets an empty processed path.
            ProcessedPath = IIf(MoveXML, ProcessedPath, String.Empty)

            Me.SetProgramMessage("Obteniendo información de la configuración general...")
            Dim GeneralConfig As CLS_GeneralConfigInfo


            GeneralConfig = Me.generalConfigBAL.GetGeneralConfig()

            Dim j As Integer = 0
            ' i starts at the current row count, which is the index an appended NEWROW row will
            ' get. For example, with 3 existing rows the first file's row is row 3, and the
            ' Finally then reads the count again as 4.
            Dim i As Integer = Me.m_DataSource.Rows.Count
            Dim filesHandled As Integer = 0
            Dim filesSincePause As Integer = 0
            Me.SetProgramMessage("Inicia el ciclo entre los documentos...")

            ' NumBuscados is the total number of files found. FechaTerminacion is stamped here,
            ' before any file is handled.
            Bitacora.NumBuscados = ListFiles.Count
            Bitacora.FechaTerminacion = DateTime.Now

            Dim ListDeatilsToSend As New List(Of CLS_BitacoraMultiempresa_Info.detailsInfo)

            For Each Files In ListFiles
                Dim BitacoraDetails As New CLS_BitacoraMultiempresa_Info.detailsInfo
                ' uuid is cleared for each file, so the Catch records an empty UUID unless the
                ' failure came after the row's uuid was read.
                uuid = String.Empty
                Try

                    ' filesSincePause also counts failed files because it is incremented in Finally. The
                    ' 5-second pause runs once filesSincePause reaches 10001, just before the 10,002nd file,
                    ' and then the count restarts.
                    If filesSincePause > 10000 Then
                        Me.saveLog(String.Format("Procesando cambios", New Object() {}), "INFO")
                        Thread.Sleep(5000)
                        filesSincePause = 0
                    End If
                    ' Manual runs show the grid index i, which includes rows that were already
                    ' there. Automatic runs show filesHandled, the number of files handled so far.
                    If Not Me.IsAutomatic Then
                        Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "MESSAGESPLASH", .MssgGral = String.Format("Importando: {0}", New Object() {RFC}), .MssgDet = String.Format("{0} de {1}", New Object() {i, ListFiles.Count})})
                    Else
                        Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "MESSAGESPLASH", .MssgGral = String.Format("Importando: {0}", New Object() {RFC}), .MssgDet = String.Format("{0} de {1}", New Object() {filesHandled, ListFiles.Count})})
                    End If


                    Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                    Dim RowResult As DataRow
                    ' BitacoraInfo is filled ByRef by the parser and then passed on to
                    ' ImportComprobante.
                    RowResult = GetRowDocument(GeneralConfig, Files.FullName, ErrorPath, BitacoraInfo)

                    ' NEWROW is sent before UPDATEROW and FOCUSROW so that the row they address by
                    ' i already exists.
                    Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "NEWROW", .Obj = RowResult})
                    ImportComprobante(RowResult, j, BitacoraInfo, ProcessedPath, ErrorPath)

                    ' A DBNull message becomes empty, and the check below then counts that file as
                    ' an error.
                    Dim ResultMessage As String = IIf(RowResult("ResultMessage") IsNot DBNull.Value, RowResult("ResultMessage").ToString(), String.Empty)

                    If BitacoraDetails IsNot Nothing Then
                        BitacoraDetails.FechaCreacion = Date.Parse(Files.CreationTime)
                        BitacoraDetails.RealizadoPor = [GLOBAL].gUsuario.Nombre
                        BitacoraDetails.UUID = RowResult("uuid")
                        BitacoraDetails.Archivo = Files.FullName
                        BitacoraDetails.RFCEmpresa = RFC
                        BitacoraDetails.Mensaje = ResultMessage


                        ' Status is OK only when IsValid converts to 1. DBNull or any other number
                        ' gives ERROR. Text that CDbl cannot convert throws and lands in the
                        ' Catch.
                        BitacoraDetails.Status = IIf(RowResult("IsValid") IsNot DBNull.Value AndAlso CDbl(RowResult("IsValid").ToString()) = 1, "OK", "ERROR")

                    End If
                    uuid = RowResult("uuid")

                    ListDeatilsToSend.Add(BitacoraDetails)

                    ' Success is counted from the message text, not from IsValid, so cont and the
                    ' OK statuses are worked out separately.
                    If ResultMessage.ToUpper.Contains("IMPORTADO OK") Then
                        cont += 1
                        Me.saveLog(String.Format("Archivo: {0} RFCEMPRESA: {1} UUID: [{2}] Mensaje: {3}", Files.Name, RFC, RowResult("uuid"), RowResult("ResultMessage")), "INFO")
                    Else
                        Me.saveLog(String.Format("Archivo: {0} RFCEMPRESA: {1} UUID: [{2}] Mensaje: {3}", Files.Name, RFC, RowResult("uuid"), RowResult("ResultMessage")), "ERROR")
                        ContError += 1
                    End If

                    Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "UPDATEROW", .IntValue = i, .MssgGral = RowResult("ResultMessage"), .StrValue = RowResult("IsValid")})

                Catch e As Exception
                    ' The error copy keeps the file's parent folder name. For example,
                    ' C:\in\ABC\f.xml with ErrorPath E:\err goes to E:\err\ABC\f.xml.
                    Dim ErrorDirectory As String = Path.Combine(ErrorPath, New DirectoryInfo(Path.GetDirectoryName(Files.FullName)).Name)
                    Me.OrganizeFiles.CopyToDirectory(Files.FullName, ErrorDirectory, Path.GetFileName(Files.FullName), True)
                    Me.saveLog(String.Format("{0}: {1}", Files.FullName, e.Message), "ERROR")

                    If BitacoraDetails IsNot Nothing Then
                        BitacoraDetails.RealizadoPor = [GLOBAL].gUsuario.Nombre
                        BitacoraDetails.UUID = uuid
                        BitacoraDetails.Archivo = Files.FullName
                        BitacoraDetails.RFCEmpresa = RFC
                        BitacoraDetails.Mensaje = e.Message
                        BitacoraDetails.Status = "ERROR"
                        BitacoraDetails.FechaCreacion = Date.Parse(Files.CreationTime)
                    End If
                    ' Failed files get a detail entry too, so the details list has one entry per
                    ' handled file.
                    ListDeatilsToSend.Add(BitacoraDetails)
                    ContError += 1
                Finally
                    filesSincePause += 1
                    Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FOCUSROW", .IntValue = i})
                    ' The count is read again so that i points at the index the next appended row
                    ' will get.
                    i = Me.m_DataSource.Rows.Count
                End Try
                ' The log totals are refreshed after each file, so they reflect the files handled
                ' so far.
                Bitacora.NumImportados = cont
                Bitacora.NumError = ContError
                Bitacora.details = ListDeatilsToSend
                filesHandled += 1

            Next

            If Bitacora IsNot Nothing Then
                Me.BitacoraMultiempresaBAL.Save(Bitacora)
            Else
                Me.saveLog("No se ha guardado correctamente", "Error")
            End If
        Catch ex As System.Exception
            ' The rethrown exception is a plain System.Exception. The original message and stack
            ' trace survive only as text.
            Throw New System.Exception(String.Format("ImportListFiles: {0}: {1}{2}", ex.Message, vbCrLf, ex.StackTrace))
        Finally
            SetProgramMessage("")
            ' The logged count is the successful imports only, not the files processed.
            Me.saveLog(String.Format("Se Importó {0} comprobantes", cont), "INFO")
            Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "HIDELOADING"})
        End Try
    End Sub

    ''' <summary>
    ''' Applies one background step to the form, chosen by its StepCustom code. Any exception here
    ''' is shown in a message box instead of reaching the sender.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try

            Select Case e.Response.StepCustom
                Case "LOAD"
                    Me.m_DataSource = Me.CreateSourceTable()
                    Me.ValidatedFilesGridControl.DataSource = Me.m_DataSource
                Case "START"
                    Me.bEnableEvents = False
                    Me.InicioEjecucion = DateTime.Now
                    ' START disables form events and starts new, empty file collections for the
                    ' run.
                    DictionaryFiles = New Dictionary(Of String, List(Of FileInfo))
                    ListFiles = New List(Of System.IO.FileInfo)()
                Case "SAVEFILES"
                    ListFiles.AddRange(e.Response.Obj)
                Case "SAVELIST"
                    ' SAVELIST groups files by the key carried in MssgGral, and creates the list
                    ' the first time a key is seen.
                    If DictionaryFiles.ContainsKey(e.Response.MssgGral) Then
                        DictionaryFiles(e.Response.MssgGral).Add(e.Response.Obj)
                    Else
                        Dim LList As New List(Of FileInfo)
                        LList.Add(e.Response.Obj)
                        DictionaryFiles.Add(e.Response.MssgGral, LList)
                    End If
                Case "SAVEGROUP"
                    DictionaryFiles = e.Response.Obj
                Case "NEWROW"
                    Dim newRow As DataRow = e.Response.Obj
                    ' In automatic runs, once a row exists, each new file overwrites row 0, so the
                    ' grid holds a single row. That is why UPDATEROW and FOCUSROW use index 0 in
                    ' that mode.
                    If Me.m_DataSource.Rows.Count > 0 AndAlso IsAutomatic Then
                        Me.m_DataSource.Rows(0).ItemArray = newRow.ItemArray
                    Else
                        ' The values are copied through ItemArray because the incoming row belongs
                        ' to the separate table built in GetRowDocument.
                        Me.m_DataSource.Rows.Add(newRow.ItemArray)
                    End If


                    ' AcceptChanges marks the grid rows as unchanged after each add or overwrite.
                    Me.m_DataSource.AcceptChanges()
                Case "UPDATEROW"
                    Dim index As Integer = IIf(IsAutomatic, 0, e.Response.IntValue)
                    Me.m_DataSource.Rows(index).Item("IsValid") = e.Response.StrValue
                    Me.m_DataSource.Rows(index).Item("ResultMessage") = e.Response.MssgGral
                    Me.m_DataSource.AcceptChanges()
                Case "FOCUSROW"
                    Me.ValidateFiles1GridView.FocusedRowHandle = IIf(IsAutomatic, 0, e.Response.IntValue)
                Case "MESSAGESPLASH"
                    Me.LoadingSplash.SetCaption(e.Response.MssgGral)
                    Me.LoadingSplash.SetDescription(e.Response.MssgDet)
                Case "SHOWLOADING"
                    Me.LoadingSplash.Show("Espere un momento", "Importación en proceso...")
                Case "HIDELOADING"
                    Me.LoadingSplash.Hide()
                Case "CAPTIONFORM"
                    Me.Text = e.Response.MssgGral
                Case "ERROR"
                    Me.saveLog(e.Response.MssgError, e.Response.MssgGral)
                Case "STARTIMPORT"
                    FinEjecucion = DateTime.Now

                Case "FINISHEDIMPORT"
                    FinEjecucion = DateTime.Now

                Case "FINISHED"
                    FinEjecucion = DateTime.Now
                    ' FINISHED turns form events back on and drops the collected files.
                    Me.bEnableEvents = True
                    SetProgramMessage(e.Response.MssgGral)
                    DictionaryFiles = New Dictionary(Of String, List(Of FileInfo))
                    ListFiles = New List(Of System.IO.FileInfo)()


                    ' Automatic runs close and dispose the form by themselves once the work
                    ' finishes.
                    If IsAutomatic Then
                        Me.Close()
                        Me.Dispose()
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("CallBack_GralCallBack: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    Private Sub ComprobanteImportForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A close is questioned only while the worker thread is alive. Manual runs ask the
            ' user, and answering No cancels the close. Automatic runs always close. If anything
            ' here throws, the empty Catch lets the close go ahead.
            If Me.CallBack.ThreadToRun.IsAlive Then
                If Not IsAutomatic Then
                    If MessageBox.Show("¿Desea continuar?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        e.Cancel = False
                    Else
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = False
                End If

            End If

        Catch : End Try
    End Sub

    ''' <summary>
    ''' Parses one XML file into a DataRow with the grid's schema. The parse log goes out through
    ''' BitacoraInfo, and the file's foreign-trade complement is stored on the form.
    ''' </summary>
    Public Function GetRowDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataRow
        Dim ConfigBAL As New CLS_GeneralConfigBAL()

        ConfigBAL.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        Dim ioXML_BAL As New CLS_IoXMLBAL With {.ConnectionString = [GLOBAL].CONFIG.CONN_STRING_BOOK}

        ' A fresh table from CreateSourceTable gives the row the same columns as m_DataSource.
        Dim Table As DataTable = Me.CreateSourceTable()
        Dim row = ioXML_BAL.GetXmlFileInfo(GeneralConfigInfo.TipoFecha, FilePath, ErrorPath, Table, BitacoraInfo, False)
        ' This form field is overwritten on every file, so it always holds the data of the most
        ' recently parsed file.
        ComplementoComercioExterior = ioXML_BAL.ComplementoComercioExteriorInfoFile
        ' DoEvents processes pending window messages before the row is returned.
        Application.DoEvents()
        Return row
    End Function

End Class
