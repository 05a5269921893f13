Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The TXT layouts of the voucher imports (options GAV / GBC …): lines of fields separated by "|", the first line naming
    ''' the fields (the names of CLS_gMaestraInfo: uuid, Serie, Folio, RFCEmisor, FechaFacturacion, Total …). After it is read
    ''' the file goes to the month folder (_yyyyMM) of the processed folder; a file that cannot be read goes to the month
    ''' folder of the error folder.
    ''' </summary>
    Public Class CLS_ImportTxtFileBAL

        Private Shared Function Read(ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String) As List(Of CLS_gMaestraInfo)
            Dim list As New List(Of CLS_gMaestraInfo)
            Dim month As String = Now.ToString("_yyyyMM")
            Try
                Dim lines = IO.File.ReadAllLines(FilePath, Text.Encoding.UTF8).Where(Function(l) Not String.IsNullOrWhiteSpace(l)).ToList()
                If lines.Count = 0 Then Throw New Exception("El archivo está vacío.")
                Dim header = lines(0).Split("|"c).Select(Function(h) h.Trim).ToArray()
                Dim props = GetType(CLS_gMaestraInfo).GetProperties().Where(Function(p) p.CanWrite).ToDictionary(Function(p) p.Name, StringComparer.OrdinalIgnoreCase)
                For Each line In lines.Skip(1)
                    Dim values = line.Split("|"c)
                    Dim info As New CLS_gMaestraInfo
                    For i As Integer = 0 To Math.Min(header.Length, values.Length) - 1
                        Dim p As Reflection.PropertyInfo = Nothing
                        If Not props.TryGetValue(If(header(i) = "Anio", "Año", header(i)), p) Then Continue For
                        Dim text = values(i).Trim
                        If text = "" Then Continue For
                        Dim value As Object
                        If p.PropertyType Is GetType(Boolean) Then
                            value = text = "1" OrElse text.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse text.Equals("si", StringComparison.OrdinalIgnoreCase)
                        ElseIf p.PropertyType Is GetType(Date) Then
                            value = Date.Parse(text, Globalization.CultureInfo.InvariantCulture)
                        Else
                            value = Convert.ChangeType(text, p.PropertyType, Globalization.CultureInfo.InvariantCulture)
                        End If
                        p.SetValue(info, value, Nothing)
                    Next
                    info.uuid = info.uuid.Trim.ToUpper
                    list.Add(info)
                Next
            Catch ex As Exception
                If Not String.IsNullOrEmpty(ErrorPath) Then CLS_IoXMLBAL.Movexml(FilePath, ErrorPath, month)
                Throw New Exception(String.Format("No se pudo leer el archivo {0}: {1}", IO.Path.GetFileName(FilePath), ex.Message))
            End Try
            If Not String.IsNullOrEmpty(ProcessedPath) Then CLS_IoXMLBAL.Movexml(FilePath, ProcessedPath, month)
            Return list
        End Function

        ''' <summary>The vouchers of the layout file.</summary>
        Public Function ImportTxtFile(ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String) As List(Of CLS_gMaestraInfo)
            Return Read(FilePath, ProcessedPath, ErrorPath)
        End Function

        Public Function ImportTxtFile2(ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String) As List(Of CLS_gMaestraInfo)
            Return Read(FilePath, ProcessedPath, ErrorPath)
        End Function

        Public Function ImportTxtFileBrinoTix(ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String) As List(Of CLS_gMaestraInfo)
            Return Read(FilePath, ProcessedPath, ErrorPath)
        End Function

        ''' <summary>
        ''' The cancellations of the file: a UUID per line (with RFCEmisor and FechaCancelacion when the header names them); each
        ''' is marked cancelled, dated today when the file gives no date.
        ''' </summary>
        Public Function ImportTxtFileCancelUUIS(ByVal FilePath As String, ByVal ProcessedPath As String, ByVal ErrorPath As String) As List(Of CLS_gMaestraInfo)
            Dim list = Read(FilePath, ProcessedPath, ErrorPath)
            For Each i In list
                i.Cancelado = True
                If i.FechaCancelacion = Date.MinValue Then i.FechaCancelacion = Today
            Next
            Return list
        End Function

    End Class

End Namespace
