' Tracks the progress of a download or update run in one shared DataTable that a grid can bind to.
' Each step has one row holding a status image, a progress number and a message. FillDefaultSteps
' or FillDefaultStepsUpdate must run first: they build the five-column schema once and reset the
' rows to Waiting. The step methods then find a row by position, taking a StepType value minus
' one, and edit it between BeginEdit and EndEdit. Status cells hold PNG bytes taken from the
' shared StatusImageCollection, so that collection has to be assigned before any row is filled.
' WriteOnLog appends lines to one text file whose name is fixed on its first use.
Imports System.Data
Imports System.IO
Imports DevExpress.Utils

Namespace Classes
Public Class CLS_Process

#Region "ENUMS"

    ''' <summary>
    ''' Each value is also the index of its image in StatusImageCollection, read by
    ''' GetImageFromCollection. The image list must therefore hold the images in this order:
    ''' waiting, processing, completed, error.
    ''' </summary>
    Public Enum StatusStepType
        _Waiting = 0
        _Processing = 1
        _Completed = 2
        _Error = 3
    End Enum

    ''' <summary>
    ''' The step methods use the value minus one as the row position in ProcessTable, so this order
    ''' must follow the rows added by FillDefaultSteps. For example, DeleteZip (6) reaches index 5,
    ''' the sixth row; lookups go by position, so the ID value 9 stored in that row plays no part in
    ''' finding it.
    ''' </summary>
    Public Enum StepType
        SearchSatellite = 1
        DownloadSatellite = 2
        UnzipSatellite = 3
        MoveFiles = 4
        CHK = 5
        DeleteZip = 6
        Wrong = 99
    End Enum

    ''' <summary>
    ''' Its values minus one give the positions of the nine rows built by FillDefaultStepsUpdate,
    ''' where each ID also equals its position; for example, BackupFiles (4) is index 3, the backup
    ''' row.
    ''' </summary>
    Public Enum StepTypeUpdate
        SearchSatellite = 1
        DownloadSatellite = 2
        KillProcess = 3
        BackupFiles = 4
        CompressFiles = 5
        UnzipSatellite = 6
        MoveFiles = 7
        CHK = 8
        DeleteZip = 9
        Wrong = 99
    End Enum
#End Region

#Region "COLUMNAS SATELLITE"

    ''' <summary>
    ''' Column names of ProcessTable as created by the fill methods. The step methods write the same
    ''' names as literal strings, so a constant renamed here without changing those literals no
    ''' longer matches them.
    ''' </summary>
    Public Class ColumnNames
        Public Const ID As String = "ID"
        Public Const Tarea As String = "Tarea"
        Public Const Estatus As String = "Estatus"
        Public Const Proceso As String = "Proceso"
        Public Const Mensaje As String = "Mensaje"
    End Class

#End Region

#Region "RUTAS DE ARCHIVOS Y CARPETAS"

    ''' <summary>
    ''' The instance property LogFullFileName reads and writes the shared field _LogFullFileName, so
    ''' every instance and WriteOnLog see one value.
    ''' </summary>
    Public Class PathFiles
        Public Const LogFileName As String = "LogDownload"

        Public Property LogFullFileName As String
            Set(value As String)
                _LogFullFileName = value
            End Set
            Get
                Return _LogFullFileName
            End Get
        End Property
        Public Shared Property MainPath As String

        'Nombre de la carpeta donde se guardará todo
        Public Shared Property DownloadFullFolderName As String
        ''' <summary>
        ''' Appended directly after a base folder, as WriteOnLog does with the startup path, so it
        ''' carries its own leading separator.
        ''' </summary>
        Public Const DownloadFolderName As String = "\\_VersionesMinetra\\Downloads\\"
        'Nombre del archivo descargado
        Public Shared Property DownloadFullFileName As String
        'Nombre de la carpeta donde esta todo lo de la versión anterior
        Public Shared Property BakupFullFolderName As String
        Public Const BakupFolderName As String = "\\_VersionesMinetra\\VersionAnterior\\BackUp_"
        'Nombre del archivo de versión anterior
        Public Const LorvavexSys As String = "Lorvavex.sys"
        Public Shared _LogFullFileName As String
        Public Shared _BackupFullFileName As String

        Public Shared Property BackupFullFileName As String
            Set(value As String)
                _BackupFullFileName = value
            End Set
            Get
                Return _BackupFullFileName
            End Get
        End Property
    End Class

#End Region

    ''' <summary>
    ''' Shared by every instance. The fill methods reach it through the backing field _ProcessTable,
    ''' which is the same storage, so a grid bound to it sees every step edit.
    ''' </summary>
    Public Shared Property ProcessTable As DataTable
    ''' <summary>
    ''' Must be assigned before any fill or status call, because GetImageFromCollection indexes it
    ''' by StatusStepType value.
    ''' </summary>
    Public Shared Property StatusImageCollection As ImageCollection

#Region "CHANGE FUNCTIONS"
    ''' <summary>
    ''' Closes one step and opens the next: oldStep gets the status passed in, and NewStep gets
    ''' Processing. A non-empty comment is wrapped in brackets and appended to NewStep's message,
    ''' unless that message already equals the bracketed text. For example, the comment "retry" on
    ''' an empty message gives " [retry]", with a leading space from the format. Any failure, such
    ''' as a position with no row, is rethrown as a plain Exception with the method name prefixed.
    ''' </summary>
    Public Sub ChangeStep(oldStep As CLS_Process.StepType, StatusOldStep As CLS_Process.StatusStepType, NewStep As CLS_Process.StepType, comment As String)
        Try
            ProcessTable.Rows(oldStep - 1).BeginEdit()
            ProcessTable.Rows(oldStep - 1)("Estatus") = GetImageFromCollection(StatusOldStep)
            ProcessTable.Rows(oldStep - 1).EndEdit()
            If Not String.IsNullOrEmpty(comment) Then
                comment = String.Format("[{0}]", comment)
            End If
            ProcessTable.Rows(NewStep - 1).BeginEdit()
            ProcessTable.Rows(NewStep - 1)("Estatus") = GetImageFromCollection(CLS_Process.StatusStepType._Processing)
            ' With an empty comment and an empty message the two compare equal and nothing is
            ' appended; with an empty comment and a non-empty message, a single space is appended.
            If Not ProcessTable.Rows(NewStep - 1)("Mensaje") = comment Then
                ProcessTable.Rows(NewStep - 1)("Mensaje") = String.Format("{0} {1}", ProcessTable.Rows(NewStep - 1)("Mensaje"), comment)
            End If
            ProcessTable.Rows(NewStep - 1).EndEdit()

        Catch ex As Exception
            Throw New Exception(String.Format("ChangeStep: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Sets only the status image of one step; its message and progress are left as they are.
    ''' </summary>
    Public Sub ChangeStatusStep(_Step As CLS_Process.StepType, StatusStep As CLS_Process.StatusStepType)
        Try
            ProcessTable.Rows(_Step - 1).BeginEdit()
            ProcessTable.Rows(_Step - 1)("Estatus") = GetImageFromCollection(StatusStep)
            ProcessTable.Rows(_Step - 1).EndEdit()
        Catch ex As Exception
            Throw New Exception(String.Format("ChangeStatusStep: {0}", ex.Message))
        End Try
    End Sub

#End Region

#Region "ADD DESCRIPTION LOG"

    ''' <summary>
    ''' Appends one line to the run's log and ignores blank text. Any exception is discarded,
    ''' including one from a missing SatelliteInfo, so logging never interrupts the caller.
    ''' </summary>
    Public Shared Sub WriteOnLog(text As String)
        Try
            If Not String.IsNullOrEmpty(text) Then
                'Validamos si la ruta ya fue creada
                If String.IsNullOrEmpty(PathFiles._LogFullFileName) Then
                    ' Runs only while no log name is set. It creates the folder under the startup
                    ' path and fixes the name as LogDownload, the satellite version, a dash, a
                    ' yyyyMMddHHmmss timestamp and .txt. Later calls reuse that name, so one run
                    ' writes one file.
                    Dim LogPath As String = String.Format("{0}{1}", Path.GetFullPath(Application.StartupPath), CLS_Process.PathFiles.DownloadFolderName)
                    'Creamos el path si es que no existe
                    If Not Directory.Exists(LogPath) Then
                        Directory.CreateDirectory(LogPath)
                    End If
                    'Creamos el nombre entero del archovo
                    PathFiles._LogFullFileName = String.Format("{0}{1}{2}-{3}.txt", LogPath, CLS_Process.PathFiles.LogFileName, _SatelliteInfo.Version, Date.Now.ToString("yyyyMMddHHmmss"))
                End If
                ' AppendAllText creates the file on the first write and opens and closes it on
                ' each call.
                File.AppendAllText(PathFiles._LogFullFileName, text & Environment.NewLine)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "INTERRUMPIR"
    ''' <summary>
    ''' Replaces the step's message with the error text and shows the Error image. Unlike the other
    ''' step methods it has no Try, so a bad position throws the original exception.
    ''' </summary>
    Public Sub InterruptStep(paso As CLS_Process.StepType, ErrorMessage As String)
        ProcessTable.Rows(paso - 1).BeginEdit()
        ProcessTable.Rows(paso - 1)("Mensaje") = ErrorMessage
        ProcessTable.Rows(paso - 1)("Estatus") = GetImageFromCollection(CLS_Process.StatusStepType._Error)
        ProcessTable.Rows(paso - 1).EndEdit()
    End Sub
    Public Sub SetStepAsCurrent(paso As CLS_Process.StepType)
        For Each row As DataRow In ProcessTable.Rows
            row.BeginEdit()

            row.EndEdit()
        Next
    End Sub
#End Region

#Region "CANCELAR"

    ''' <summary>
    ''' Appends after a space and keeps the earlier text; ToString turns a DBNull message into an
    ''' empty string, so the first append yields a leading space.
    ''' </summary>
    Public Sub AddMessageToStep(paso As CLS_Process.StepType, ErrorMessage As String)
        'Modificamos el estatus
        ProcessTable.Rows(paso - 1).BeginEdit()
        ProcessTable.Rows(paso - 1)("Mensaje") = String.Format("{0} {1}", ProcessTable.Rows(paso - 1)("Mensaje").ToString, ErrorMessage)
        ProcessTable.Rows(paso - 1).EndEdit()
    End Sub

    ''' <summary>
    ''' Same as InterruptStep, but every exception is discarded, so it can be called even when the
    ''' table has not been set up.
    ''' </summary>
    Public Sub CancelOnStep(paso As CLS_Process.StepType, Mssg As String)
        Try
            InterruptStep(paso, Mssg)

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "CREAR PASOS DE DESCARGA"
    'Vaciamos el stack de los pasos de la descarga
    Public Sub FillDefaultSteps()
        ' Creates the table on first use and adds the column schema only when the table has no
        ' columns. Repeated calls therefore keep the same DataTable object and any binding to it.
        ' The rows are then cleared and six download steps added in StepType order, each Waiting,
        ' with progress 0 and an empty message.
        Try
            If _ProcessTable Is Nothing Then
                _ProcessTable = New DataTable()
            End If
            If _ProcessTable.Columns.Count = 0 Then
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.ID, Type.GetType("System.Int32"))
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.String"))
                ' Status holds encoded PNG bytes rather than an Image; GetImageFromCollection
                ' fills it.
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.Int32"))
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))
            End If
            _ProcessTable.Rows.Clear()

            Dim _row As DataRow
            _row = _ProcessTable.NewRow()
#Region "Steps to Download"
            _row("ID") = 1
            _row("Tarea") = "Buscar Satellite"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 2
            _row("Tarea") = "Descargar satellite"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 3
            _row("Tarea") = "Descomprimir ZIP"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 4
            _row("Tarea") = "Mover a Principal"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 5
            _row("Tarea") = "Actualizar BD"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            ' Position decides which StepType reaches this row: DeleteZip (6) minus one is index
            ' 5, this sixth row. The ID 9 matches the delete step's ID in the update list and is
            ' not used for lookup.
            _row("ID") = 9
            _row("Tarea") = "Eliminar Zip"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
#End Region
        Catch ex As Exception
            Throw New Exception(String.Format("FillDefaultSteps: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same schema logic as FillDefaultSteps, but adds the nine update steps in
    ''' StepTypeUpdate order with IDs 1 to 9. Calling either fill method replaces the other's rows
    ''' in the shared table.
    ''' </summary>
    Public Sub FillDefaultStepsUpdate()
        Try
            If _ProcessTable Is Nothing Then
                _ProcessTable = New DataTable()
            End If
            If _ProcessTable.Columns.Count = 0 Then
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.ID, Type.GetType("System.Int32"))
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Tarea, Type.GetType("System.String"))
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Estatus, Type.GetType("System.Byte[]"))
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Proceso, Type.GetType("System.Int32"))
                _ProcessTable.Columns.Add(CLS_Process.ColumnNames.Mensaje, Type.GetType("System.String"))
            End If
            _ProcessTable.Rows.Clear()

            Dim _row As DataRow
            _row = _ProcessTable.NewRow()
#Region "Steps to Download"
            _row("ID") = 1
            _row("Tarea") = "Buscar Satellite"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 2
            _row("Tarea") = "Descargar satellite"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 3
            _row("Tarea") = "Detener Procesos"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 4
            _row("Tarea") = "Respaldando archivos de versión actual"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 5
            _row("Tarea") = "Comprimiendo archivos de versión actual"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 6
            _row("Tarea") = "Descomprimir ZIP"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 7
            _row("Tarea") = "Mover a Principal"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 8
            _row("Tarea") = "Actualizar BD"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
            _row = _ProcessTable.NewRow()
            _row("ID") = 9
            _row("Tarea") = "Eliminar Zip"
            _row("Estatus") = CLS_Process.GetImageFromCollection(CLS_Process.StatusStepType._Waiting)
            _row("Proceso") = 0
            _row("Mensaje") = String.Empty
            _ProcessTable.Rows.Add(_row)
#End Region
        Catch ex As Exception
            Throw New Exception(String.Format("FillDefaultStepsUpdate: {0}", ex.Message))
        End Try
    End Sub

#End Region

#Region "SET PROGRESS IN STEP"
    ''' <summary>
    ''' Stores the value in Proceso as given; no range is applied.
    ''' </summary>
    Public Sub SetProgressToStep(CurrentStep As CLS_Process.StepType, ProgressValue As Integer)
        Try
            ProcessTable.Rows(CurrentStep - 1).BeginEdit()
            ProcessTable.Rows(CurrentStep - 1)("Proceso") = ProgressValue
            ProcessTable.Rows(CurrentStep - 1).EndEdit()
        Catch ex As Exception
            Throw New Exception(String.Format("SetProgressToStep: {0}", ex.Message))
        End Try
    End Sub
#End Region

#Region "SET MESSAGE  IN STEP"
    ''' <summary>
    ''' Overwrites the step's message, unlike AddMessageToStep and ChangeStep, which append to it.
    ''' </summary>
    Public Sub SetMessageToStep(CurrentStep As CLS_Process.StepType, Message As String)
        Try
            ProcessTable.Rows(CurrentStep - 1).BeginEdit()
            ProcessTable.Rows(CurrentStep - 1)("Mensaje") = Message
            ProcessTable.Rows(CurrentStep - 1).EndEdit()
        Catch ex As Exception
            Throw New Exception(String.Format("SetMessageToStep: {0}", ex.Message))
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Its backing field _SatelliteInfo supplies the version in the log file name. While it is
    ''' Nothing and no log name is set yet, WriteOnLog writes nothing.
    ''' </summary>
    Public Shared Property SatelliteInfo As CLS_SatelliteInfo
    ''' <summary>
    ''' True only for 7, which is MoveFiles in StepTypeUpdate and has no StepType member.
    ''' </summary>
    Public Function isFinished(paso As Integer) As Boolean
        Select Case paso
            Case 7
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Encodes the image at the status's numeric index as PNG bytes for the Estatus column. Any
    ''' failure, such as an unset collection or too few images, returns Nothing instead of throwing.
    ''' Each call encodes again into a new stream, so every row gets its own byte array.
    ''' </summary>
    Public Shared Function GetImageFromCollection(StatusStype As CLS_Process.StatusStepType) As Byte()
        Try
            Dim ms As New MemoryStream()
            StatusImageCollection.Images(CInt(StatusStype)).Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            GetImageFromCollection = ms.ToArray()
        Catch ex As Exception
            GetImageFromCollection = Nothing
        End Try
    End Function

End Class
End Namespace
