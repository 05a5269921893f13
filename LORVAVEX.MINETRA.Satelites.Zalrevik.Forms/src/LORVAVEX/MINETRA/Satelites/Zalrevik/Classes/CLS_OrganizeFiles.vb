' Sorts XML documents by the rfc attribute of their Emisor and Receptor elements, and moves or
' copies each matching file, optionally with a same-named PDF, into output folders. The Organize
' methods all follow one path. ReadTextFile loads the text, XmlDocument parses it, and
' GetAttributeFromNode pulls both RFCs. MoveToDirectory or CopyToDirectory then places the file.
' GetFiles and GroupFilesByRFC instead report progress and results through a
' CLS_BackgroundCallBack, raising events tagged by StepCustom strings such as MESSAGESPLASH,
' SAVEFILES, SAVELIST and ERROR. The class holds no fields, so its methods need no particular call
' order.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports LORVAVEX.PROCNASA.BackgroundTask

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Public Class CLS_OrganizeFiles

    ''' <summary>
    ''' Scans InputDirectory and every subfolder for *.xml files. Files whose emisor or receptor RFC
    ''' equals RFC are moved or copied, with their PDF companions, into the flat OutputDirectory.
    ''' Process is matched as a substring of each file's full directory path, and an empty Process
    ''' disables that filter.
    ''' </summary>
    Public Sub OrganizeXMLByRFC(RFC As String, InputDirectory As String, OutputDirectory As String, Move As Boolean, Optional Process As String = "")
        Try
            'Cargando listado de archivos XML ignorando los que ya están en el directorio "Organizados"
            Dim F As System.IO.FileInfo() = New IO.DirectoryInfo(InputDirectory) _
                .GetFiles("*.xml", System.IO.SearchOption.AllDirectories) _
                .Where(Function(x) String.IsNullOrEmpty(Process) OrElse Not x.DirectoryName.Contains(Process)) _
                .ToArray()

            If F IsNot Nothing AndAlso F.Length > 0 Then
                For Each _F As System.IO.FileInfo In F
                    ' A missing file yields an empty string and is skipped, and so is an empty
                    ' file.
                    Dim Content As String = ReadTextFile(_F.FullName)
                    If Not String.IsNullOrEmpty(Content) Then
                        Dim Doc As New XmlDocument
                        ' LoadXml throws on malformed text. The Catch below then ends the whole
                        ' run, and files already handled stay in their new place.
                        Doc.LoadXml(Content)
                        Dim ReceptorRFC As String = GetAttributeFromNode(Doc, "Receptor", "rfc")
                        Dim EmisorRFC As String = GetAttributeFromNode(Doc, "Emisor", "rfc")
                        ' A document needs both RFCs. If either is missing or empty, the file is
                        ' left alone even when the other one matches.
                        If Not String.IsNullOrEmpty(ReceptorRFC) AndAlso Not String.IsNullOrEmpty(EmisorRFC) Then
                            If RFC = ReceptorRFC OrElse RFC = EmisorRFC Then
                                If Move Then
                                    ' Only the file name is kept. Files with the same name from
                                    ' different subfolders therefore land on one path, and the
                                    ' later one replaces the earlier.
                                    MoveToDirectory(_F.FullName, OutputDirectory, IO.Path.GetFileName(_F.FullName), True)
                                Else
                                    CopyToDirectory(_F.FullName, OutputDirectory, IO.Path.GetFileName(_F.FullName), True)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Only the message is kept, prefixed with the method name, so callers can see which
            ' routine failed.
            Throw New Exception(String.Format("OrganizeXMLByRFC: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Works like the overload above, but only takes files created at or after fhInicio and
    ''' strictly before fhFin. Here a file is skipped only when its full directory path equals
    ''' Process exactly, not when Process merely appears within it.
    ''' </summary>
    Public Sub OrganizeXMLByRFC(RFC As String, InputDirectory As String, OutputDirectory As String, Move As Boolean, fhInicio As Date, fhFin As Date, Optional Process As String = "")
        Try
            'Cargando listado de archivos XML ignorando los que ya están en el directorio "Organizados"
            Dim F As System.IO.FileInfo() = New IO.DirectoryInfo(InputDirectory) _
                .GetFiles("*.xml", System.IO.SearchOption.AllDirectories) _
                .Where(Function(x) x.CreationTime >= fhInicio AndAlso x.CreationTime < fhFin AndAlso Not x.DirectoryName.Equals(Process)) _
                .ToArray()

            If F IsNot Nothing AndAlso F.Length > 0 Then
                For Each _F As System.IO.FileInfo In F
                    Dim Content As String = ReadTextFile(_F.FullName)
                    If Not String.IsNullOrEmpty(Content) Then
                        Dim Doc As New XmlDocument
                        Doc.LoadXml(Content)
                        Dim ReceptorRFC As String = GetAttributeFromNode(Doc, "Receptor", "rfc")
                        Dim EmisorRFC As String = GetAttributeFromNode(Doc, "Emisor", "rfc")
                        If Not String.IsNullOrEmpty(ReceptorRFC) AndAlso Not String.IsNullOrEmpty(EmisorRFC) Then
                            If RFC = ReceptorRFC OrElse RFC = EmisorRFC Then
                                If Move Then
                                    MoveToDirectory(_F.FullName, OutputDirectory, IO.Path.GetFileName(_F.FullName), True)
                                Else
                                    CopyToDirectory(_F.FullName, OutputDirectory, IO.Path.GetFileName(_F.FullName), True)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("OrganizeXMLByRFC: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Handles one file. It checks the RFCs like the bulk overloads and, on a match, moves or
    ''' copies the file into OutputDirectory. PDF decides whether a same-named .pdf beside it
    ''' travels too. A missing path or a non-matching document leaves everything untouched.
    ''' </summary>
    Public Sub OrganizeFIleXMLByRFC(RFC As String, PathFile As String, OutputDirectory As String, Move As Boolean, PDF As Boolean)
        Try
            If IO.File.Exists(PathFile) Then
                Dim Content As String = ReadTextFile(PathFile)
                If Not String.IsNullOrEmpty(Content) Then
                    Dim Doc As New XmlDocument
                    Doc.LoadXml(Content)
                    Dim ReceptorRFC As String = GetAttributeFromNode(Doc, "Receptor", "rfc")
                    Dim EmisorRFC As String = GetAttributeFromNode(Doc, "Emisor", "rfc")
                    If Not String.IsNullOrEmpty(ReceptorRFC) AndAlso Not String.IsNullOrEmpty(EmisorRFC) Then
                        If RFC = ReceptorRFC OrElse RFC = EmisorRFC Then
                            If Move Then
                                MoveToDirectory(PathFile, OutputDirectory, IO.Path.GetFileName(PathFile), PDF)
                            Else
                                CopyToDirectory(PathFile, OutputDirectory, IO.Path.GetFileName(PathFile), PDF)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("OrganizeFIleXMLByRFC: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the whole file decoded as UTF-8, or an empty string when the name is empty or the
    ''' file does not exist. Callers treat an empty result as a file to skip. Read errors are
    ''' rethrown with a ReadTextFile prefix.
    ''' </summary>
    Public Function ReadTextFile(FileName As String) As String
        Try
            Dim Content As String = String.Empty
            If Not String.IsNullOrEmpty(FileName) AndAlso IO.File.Exists(FileName) Then
                Using Reader As New IO.StreamReader(FileName, Encoding.UTF8)
                    Content = Reader.ReadToEnd()
                End Using
            End If
            Return Content
        Catch ex As Exception
            Throw New Exception(String.Format("ReadTextFile: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Runs a fixed chain of replacements, each turning a listed character sequence into a single
    ''' character or removing it, then strips control characters. Null or empty input returns an
    ''' empty string. No return type is declared, so the result comes back as an Object holding a
    ''' String.
    ''' </summary>
    Public Function DeleteCharacters(Content As String)
        Try
            If String.IsNullOrEmpty(Content) Then
                Return String.Empty
            Else
                ' Each Replace works on the output of the one before it. A sequence consumed by an
                ' earlier entry is gone before later entries run, so reordering the list can
                ' change the result.
                Dim _Tmp As String = Content _
                 .Replace("ï»¿", "") _
                 .Replace("Â" & ChrW(&H81), "") _
                 .Replace("Ã±", "ñ") _
                 .Replace("Âº", "º") _
                 .Replace("Ã" & ChrW(&H81), "Á") _
                 .Replace("Ã" & ChrW(&H89), "É") _
                 .Replace("Ã" & ChrW(&H8D), "Í") _
                 .Replace("Ã" & ChrW(&H93), "Ó") _
                 .Replace("Ã" & ChrW(&H94), "Ô") _
                 .Replace("Ã" & ChrW(&H9A), "Ú") _
                 .Replace("Ã¡", "á") _
                 .Replace("Ã©", "é") _
                 .Replace("Ã¨", "è") _
                 .Replace("Ã" & ChrW(&HAD), "í") _
                 .Replace("Ã³", "ó") _
                 .Replace("Ãº", "ú") _
                 .Replace("Ã" & ChrW(&H91), "Ñ") _
                 .Replace("Ã" & ChrW(&H9C), "Ü") _
                 .Replace("Ã¼", "ü") _
                 .Replace("â?º", "›") _
                 .Replace("Â", "") _
                 .Replace("Â°", "°") _
                 .Replace("Ã" & ChrW(&H88), "È") _
                 .Replace("Ã" & ChrW(&H99), "Ù") _
                 .Replace("Âª" & ChrW(&H99), "ª") _
                 .Replace("Ã" & ChrW(&H83) & ChrW(&H8D), "Í") _
                 .Replace("Ã" & ChrW(&H83) & ChrW(&H89), "É") _
                 .Replace("Ã" & ChrW(&H83) & ChrW(&H93), "Ó") _
                 .Replace("Ã" & ChrW(&H98), "Ø") _
                 .Replace("o;?", "")

                ' The class removes code points 0x00-0x08, 0x0B, 0x0C and 0x0E-0x1F, which keeps
                ' tab, line feed and carriage return. It also removes every '&' (0x26).
                Return Regex.Replace(_Tmp, "[\x00-\x08\x0B\x0C\x0E-\x1F\x26]", "", RegexOptions.Compiled)
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("DeleteCharacters: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Finds the first element named cfdi:&lt;NodeName&gt;, falling back to plain &lt;NodeName&gt;
    ''' when the prefixed name is absent. It returns the value of that element's attribute whose
    ''' name equals AttributeName, ignoring case. Any missing input, element or attribute gives an
    ''' empty string.
    ''' </summary>
    Public Function GetAttributeFromNode(Document As Xml.XmlDocument, NodeName As String, AttributeName As String) As String
        Try
            Dim Response As String = String.Empty
            If Document IsNot Nothing AndAlso Not String.IsNullOrEmpty(NodeName) AndAlso Not String.IsNullOrEmpty(AttributeName) Then
                ' GetElementsByTagName matches the qualified name as written. A document using
                ' some other prefix is therefore missed by both lookups.
                Dim NodeList As XmlNodeList = Document.GetElementsByTagName(String.Format("cfdi:{0}", NodeName))
                If NodeList Is Nothing OrElse NodeList.Count <= 0 Then
                    NodeList = Document.GetElementsByTagName(NodeName)
                End If

                If NodeList IsNot Nothing AndAlso NodeList.Count > 0 Then
                    ' Only the first matching element is read, and later elements of the same name
                    ' are ignored.
                    If NodeList.Item(0).Attributes IsNot Nothing AndAlso NodeList.Item(0).Attributes.Count > 0 Then
                        For Each Attr As XmlAttribute In NodeList.Item(0).Attributes
                            ' Example: AttributeName "rfc" matches an attribute named "Rfc" or
                            ' "RFC". The loop does not stop on a match, so when several attributes
                            ' match ignoring case, the last one wins.
                            If String.Compare(AttributeName, Attr.Name, True) = 0 Then
                                Response = Attr.Value
                            End If
                        Next
                    End If
                End If
            End If
            Return Response
        Catch ex As Exception
            Throw New Exception(String.Format("GetAttributeFromNode: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Moves FilePath to TargetDirectory\TargetName, creating the directory when needed and
    ''' replacing any file already there. With PDF set, the source's sibling .pdf, if it exists,
    ''' moves next to it under TargetName with a .pdf extension. An empty TargetDirectory or a
    ''' missing source makes the call do nothing.
    ''' </summary>
    Public Sub MoveToDirectory(FilePath As String, TargetDirectory As String, TargetName As String, PDF As Boolean)
        Try
            If Not String.IsNullOrEmpty(TargetDirectory) AndAlso IO.File.Exists(FilePath) Then
                Dim FInfo As IO.FileInfo = New IO.FileInfo(FilePath)

                If Not IO.Directory.Exists(TargetDirectory) Then
                    IO.Directory.CreateDirectory(TargetDirectory)
                End If

                Dim TargetFile As String = IO.Path.Combine(TargetDirectory, TargetName)
                Dim PDFSource As String = String.Empty, PDFTarget As String = String.Empty
                If PDF Then
                    ' The companion PDF path is the same path with its extension changed to "pdf".
                    PDFSource = IO.Path.ChangeExtension(FilePath, "pdf")
                    PDFTarget = IO.Path.Combine(TargetDirectory, IO.Path.ChangeExtension(TargetName, "pdf"))
                End If

                ' Nothing happens when the source already is the target. The compare uses full
                ' paths and ignores case.
                If String.Compare(IO.Path.GetFullPath(FilePath), IO.Path.GetFullPath(TargetFile), StringComparison.OrdinalIgnoreCase) <> 0 Then
                    ' The existing target is deleted first because File.Move fails when the
                    ' destination exists.
                    If IO.File.Exists(TargetFile) Then
                        IO.File.Delete(TargetFile)
                    End If
                    ' The XML moves before the PDF, so if the PDF step throws, the XML has already
                    ' left its source.
                    IO.File.Move(FilePath, TargetFile)
                    ' Example: FilePath C:\in\a.xml with TargetName a.xml moves C:\in\a.pdf to
                    ' TargetDirectory\a.pdf when that file exists. A missing PDF is not an error.
                    If PDF AndAlso IO.File.Exists(PDFSource) Then
                        If IO.File.Exists(PDFTarget) Then
                            IO.File.Delete(PDFTarget)
                        End If
                        IO.File.Move(PDFSource, PDFTarget)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_FileAccess.MoveToDirectory: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Works like MoveToDirectory but copies, leaving the source XML and PDF in place. The
    ''' same-path check means copying a file onto itself does nothing, where it would otherwise
    ''' delete the file before copying.
    ''' </summary>
    Public Sub CopyToDirectory(FilePath As String, TargetDirectory As String, TargetName As String, PDF As Boolean)
        Try
            If Not String.IsNullOrEmpty(TargetDirectory) AndAlso IO.File.Exists(FilePath) Then
                Dim FInfo As IO.FileInfo = New IO.FileInfo(FilePath)

                If Not IO.Directory.Exists(TargetDirectory) Then
                    IO.Directory.CreateDirectory(TargetDirectory)
                End If

                Dim TargetFile As String = IO.Path.Combine(TargetDirectory, TargetName)
                Dim PDFSource As String = String.Empty, PDFTarget As String = String.Empty
                If PDF Then
                    PDFSource = IO.Path.ChangeExtension(FilePath, "pdf")
                    PDFTarget = IO.Path.Combine(TargetDirectory, IO.Path.ChangeExtension(TargetName, "pdf"))
                End If

                If String.Compare(IO.Path.GetFullPath(FilePath), IO.Path.GetFullPath(TargetFile), StringComparison.OrdinalIgnoreCase) <> 0 Then
                    ' Deleting first is needed because File.Copy without the overwrite flag throws
                    ' when the target exists.
                    If IO.File.Exists(TargetFile) Then
                        IO.File.Delete(TargetFile)
                    End If
                    IO.File.Copy(FilePath, TargetFile)
                    If PDF AndAlso IO.File.Exists(PDFSource) Then
                        If IO.File.Exists(PDFTarget) Then
                            IO.File.Delete(PDFTarget)
                        End If
                        IO.File.Copy(PDFSource, PDFTarget)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("CLS_FileAccess.MoveToDirectory: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a file and the .pdf that shares its path and base name, each only if present. Any
    ''' error is swallowed, so the call never throws and may leave one file of the pair behind.
    ''' </summary>
    Public Sub DeleteXMLAndPDF(FilePath As String)
        Try
            If Not String.IsNullOrEmpty(FilePath) Then
                Dim PDFPath As String = IO.Path.ChangeExtension(FilePath, "pdf")
                If IO.File.Exists(FilePath) Then
                    IO.File.Delete(FilePath)
                End If
                If IO.File.Exists(PDFPath) Then
                    IO.File.Delete(PDFPath)
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Copies or moves each XML found below InputDirectory's subfolders into
    ''' OutputDirectory\&lt;RFC&gt;, once for every entry of RFC that equals its emisor or receptor
    ''' RFC. With Move off, a document matching two listed RFCs is copied into both folders. Folders
    ''' and files whose path contains Process are skipped, unless Process is empty.
    ''' </summary>
    Public Sub OrganizeDirectoryByRFCs(RFC As String(), InputDirectory As String, OutputDirectory As String, Move As Boolean, Optional Process As String = "")
        Try
            Dim Dirs As String() = IO.Directory.GetDirectories(InputDirectory)
            For i As Integer = 0 To Dirs.Length - 1
                Dim SubDirs = IO.Directory.GetDirectories(Dirs(i), "*", IO.SearchOption.AllDirectories)
                For y As Integer = 0 To SubDirs.Length - 1
                    Dim SubDir As String = SubDirs(y)

                    If String.IsNullOrEmpty(Process) OrElse Not SubDir.Contains(Process) Then
                        Dim XMLs As IO.FileInfo() = New IO.DirectoryInfo(SubDir) _
                        .GetFiles("*.xml", System.IO.SearchOption.AllDirectories) _
                        .Where(Function(x) String.IsNullOrEmpty(Process) OrElse Not x.DirectoryName.Contains(Process)) _
                        .ToArray()

                        If XMLs IsNot Nothing AndAlso XMLs.Length > 0 Then
                            For Each _F As System.IO.FileInfo In XMLs
                                Dim Content As String = ReadTextFile(_F.FullName)
                                If Not String.IsNullOrEmpty(Content) Then
                                    Dim Doc As New XmlDocument
                                    Doc.LoadXml(Content)
                                    Dim ReceptorRFC As String = GetAttributeFromNode(Doc, "Receptor", "rfc")
                                    Dim EmisorRFC As String = GetAttributeFromNode(Doc, "Emisor", "rfc")
                                    If Not String.IsNullOrEmpty(ReceptorRFC) AndAlso Not String.IsNullOrEmpty(EmisorRFC) Then
                                        ' Example: RFC = {A, B, C} and a document from A to C give
                                        ' FilteredRFCs = {A, C}. An RFC listed twice in the array
                                        ' yields two entries.
                                        Dim FilteredRFCs As String() = RFC.Where(Function(X) X = EmisorRFC OrElse X = ReceptorRFC).ToArray()
                                        For Each _RFC As String In FilteredRFCs
                                            Dim _TargetOutputDirectory As String = IO.Path.Combine(OutputDirectory, _RFC)
                                            If Not System.IO.Directory.Exists(_TargetOutputDirectory) Then
                                                System.IO.Directory.CreateDirectory(_TargetOutputDirectory)
                                            End If
                                            If Move Then
                                                MoveToDirectory(_F.FullName, _TargetOutputDirectory, IO.Path.GetFileName(_F.FullName), True)
                                            Else
                                                CopyToDirectory(_F.FullName, _TargetOutputDirectory, IO.Path.GetFileName(_F.FullName), True)
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            Throw New Exception(String.Format("OrganizeDirectoryByRFCs: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Walks strPath depth first. Each subfolder is visited by a recursive call before the current
    ''' folder's files are considered, so a folder's own files are reported after all of its
    ''' descendants'. A subfolder that fails is reported as an ERROR event, and its siblings still
    ''' run. A missing strPath does nothing.
    ''' </summary>
    Public Sub GetFiles(CallBack As CLS_BackgroundCallBack, strPath As String, fhInicio As Date, fhFin As Date)
        Try
            Dim DirectoryInfo As New System.IO.DirectoryInfo(strPath)
            If DirectoryInfo.Exists Then
                Dim DirList As System.IO.DirectoryInfo() = DirectoryInfo.GetDirectories
                Dim i As Integer = 0

                For Each DirItem As System.IO.DirectoryInfo In DirList
                    Try
                        ' The counter advances only after a subfolder finishes without error. The
                        ' message therefore shows how many subfolders have finished cleanly,
                        ' against the total.
                        CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "MESSAGESPLASH", .MssgGral = String.Format("Directorio [{0}/{1}] - {2}", i, DirList.Count, DirItem.Name), .MssgDet = ""})
                        GetFiles(CallBack, DirItem.FullName, fhInicio, fhFin)
                        i = i + 1
                    Catch ex As Exception
                        CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", DirItem.FullName, ex.Message)})
                    End Try
                Next

                ' SHOWLOADING is raised once per visited folder, including every recursive level.
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWLOADING"})

                Dim Files As System.IO.FileInfo() = DirectoryInfo _
                    .GetFiles("*.xml") _
                    .Where(Function(x) Date.Parse(x.CreationTime) >= fhInicio AndAlso
                       Date.Parse(x.CreationTime) <= fhFin.AddDays(1).Date.AddSeconds(-1)) _
                    .ToArray()

                ' Each folder's matching files go out in one SAVEFILES event with the FileInfo
                ' array in Obj. A folder with none sends nothing.
                If Files IsNot Nothing AndAlso Files.Count > 0 Then
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SAVEFILES", .Obj = Files})
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetAllFiles: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Reads each listed file and raises one SAVELIST event per configured RFC it matches, with the
    ''' RFC in MssgGral and the FileInfo in Obj. It moves nothing itself. SHOWLOADING is raised
    ''' first, and the Finally block always raises HIDELOADING last.
    ''' </summary>
    Public Sub GroupFilesByRFC(CallBack As CLS_BackgroundCallBack, RFC As String(), ListFiles As List(Of IO.FileInfo), ErrorPath As String)
        CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SHOWLOADING"})

        Try
            Dim FilesByDirectories As New List(Of List(Of String))

            ' A null or empty RFC array skips all work, and only the loading events are raised.
            If RFC IsNot Nothing AndAlso RFC.Count > 0 Then
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Obteniendo Directorios", .MssgDet = ""})

                Dim Dirs As New Generic.Dictionary(Of String, List(Of IO.FileInfo))
                Dim i As Integer = 0
                For Each F As System.IO.FileInfo In ListFiles
                    ' This per-file Try keeps one unreadable or malformed file from stopping the
                    ' rest. Its failure becomes an ERROR event, and the counter does not advance
                    ' for it.
                    Try
                        Dim Content As String = ReadTextFile(F.FullName)
                        If Not String.IsNullOrEmpty(Content) Then
                            Dim Doc As New XmlDocument
                            Doc.LoadXml(Content)
                            Dim ReceptorRFC As String = GetAttributeFromNode(Doc, "Receptor", "rfc")
                            Dim EmisorRFC As String = GetAttributeFromNode(Doc, "Emisor", "rfc")
                            ' Progress is raised only after a document parses, showing i + 1
                            ' against the list's count.
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "MESSAGESPLASH", .MssgGral = "Organizando Comprobantes", .MssgDet = String.Format("{0}/{1}", i + 1, ListFiles.Count)})
                            ' A document missing either RFC raises no event, but still counts
                            ' toward progress.
                            If Not String.IsNullOrEmpty(ReceptorRFC) AndAlso Not String.IsNullOrEmpty(EmisorRFC) Then
                                Dim _RFC As String() = RFC.Where(Function(X) X = EmisorRFC OrElse X = ReceptorRFC).ToArray()
                                If _RFC.Count <= 0 Then
                                    ' A document matching no configured RFC is copied, without its
                                    ' PDF, into ErrorPath\Otros\<EmisorRFC> and reported as ERROR.
                                    ' The folder name comes from the document, so
                                    ' CombineWithinDirectory confines it to ErrorPath\Otros. A
                                    ' value such as ..\x throws, and the Catch below reports that
                                    ' file.
                                    CopyToDirectory(F.FullName, CombineWithinDirectory(IO.Path.Combine(ErrorPath, "Otros"), EmisorRFC), F.Name, False)
                                    i = i + 1
                                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", F.FullName, "Este comprobante no pertenece a un RFC Configurado")})
                                    Continue For
                                End If
                                For Each Rf As String In _RFC
                                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "SAVELIST", .MssgGral = Rf, .Obj = F})
                                Next
                            End If
                        End If
                        i = i + 1
                    Catch ex As Exception
                        CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", F.FullName, ex.Message)})
                    End Try
                Next
            End If
        Catch ex As Exception
            ' Errors outside the per-file handler are shown in a message box rather than rethrown.
            MessageBox.Show(String.Format("GroupFilesByRFC: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "HIDELOADING"})
        End Try
    End Sub

    ''' <summary>
    ''' Returns the full path of Name inside BaseDirectory, and throws when it would resolve outside
    ''' it. Example: base C:\Err\Otros with Name ..\x resolves to C:\Err\x, which does not start
    ''' with C:\Err\Otros\ and throws. Name ABC gives C:\Err\Otros\ABC.
    ''' </summary>
    Private Function CombineWithinDirectory(BaseDirectory As String, Name As String) As String
        ' Trailing separators are trimmed so the check below appends exactly one. That appended
        ' separator stops a sibling such as C:\Err\OtrosX from passing as inside the base.
        Dim FullBase As String = IO.Path.GetFullPath(BaseDirectory).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        Dim Target As String = IO.Path.GetFullPath(IO.Path.Combine(FullBase, Name))
        ' A Name that resolves to the base itself, such as ".", also fails, because the full base
        ' has no trailing separator. A rooted Name on another drive fails the prefix test as well.
        If Not Target.StartsWith(FullBase & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
            Throw New Exception(String.Format("Nombre de directorio no válido: {0}", Name))
        End If
        Return Target
    End Function

End Class
End Namespace
