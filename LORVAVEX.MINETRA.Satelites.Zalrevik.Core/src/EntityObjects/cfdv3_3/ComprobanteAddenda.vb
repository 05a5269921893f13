Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Collections.Generic
Imports System.ComponentModel
Namespace EntityObjects.cfdv3_3
''' <summary>
''' Generated type for the addenda of a CFDI 3.3 invoice; its content is free-form XML, so no
''' element layout is fixed here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1087.0")> _
<System.SerializableAttribute()> _
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/cfd/3")> _
<System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class ComprobanteAddenda

    Private anyField As List(Of System.Xml.XmlElement)

    Public Sub New()
        ' The list starts empty so Any is not Nothing on a new object; the setter can still assign
        ' Nothing.
        Me.anyField = New List(Of System.Xml.XmlElement)()
    End Sub

    ''' <summary>
    ''' XmlAnyElement captures every child element whatever its name or namespace, so any addenda
    ''' round-trips without a matching class.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)> _
    Public Property Any() As List(Of System.Xml.XmlElement)
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As List(Of System.Xml.XmlElement))
            Me.anyField = value
        End Set
    End Property

#Region "Serializing"
    ''' <summary>
    ''' Serializes current ComprobanteAddenda object into an XML document
    ''' </summary>
    ''' <returns>string Xml document</returns>
    Public Overridable Function Serialize(encoding As System.Text.Encoding) As String
        Dim sReader As StreamReader = Nothing
        Dim xXmlWriterSettings As New XmlWriterSettings()
        xXmlWriterSettings.Encoding = encoding

        Dim oStream As Stream = Nothing
        Try
            oStream = New MemoryStream()
            Dim xWriter As XmlWriter = XmlWriter.Create(oStream, xXmlWriterSettings)

            Serializer.Serialize(xWriter, Me)
            ' Rewind is required: after serializing, the position is at the end, and ReadToEnd
            ' would return an empty string.
            oStream.Seek(0, SeekOrigin.Begin)
            ' StreamReader picks the encoding from a byte order mark if one is present and
            ' otherwise reads the requested encoding.
            sReader = New StreamReader(oStream, encoding)
            Return sReader.ReadToEnd()
        Finally
            If sReader IsNot Nothing Then : sReader.Dispose() : End If
            If oStream IsNot Nothing Then : oStream.Dispose() : End If
        End Try
    End Function

    ''' <summary>
    ''' Serializes current ComprobanteAddenda object into an XML document
    ''' </summary>
    ''' <returns>string Xml document</returns>
    Public Overridable Function Serialize() As String
        Return Serialize(System.Text.Encoding.UTF8)
    End Function

    ''' <summary>
    ''' Deserializes workflow markup into an ComprobanteAddenda object
    ''' </summary>
    ''' <param name="xml">string workflow markup to deserialize</param>
    ''' <param name="obj">Output ComprobanteAddenda object</param>
    ''' <param name="exception">output Exception value if deserialize failed</param>
    ''' <returns>true if this Xml serializer is successfuly deserialized</returns>
    Public Shared Function Deserialize(xml As String, ByRef obj As ComprobanteAddenda, ByRef exception As Exception) As Boolean
        ' Outputs are reset first, so on failure obj is Nothing and exception holds the cause.
        exception = Nothing
        obj = Nothing
        Try
            obj = Deserialize(xml)
            Return True
        Catch ex As Exception
            exception = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Discards the exception; only the Boolean reports failure.
    ''' </summary>
    Public Shared Function Deserialize(xml As String, ByRef obj As ComprobanteAddenda) As Boolean
        Dim exception As Exception = Nothing
        Return Deserialize(xml, obj, exception)
    End Function

    Public Shared Function Deserialize(xml As String) As ComprobanteAddenda
        Dim sReader As StringReader = Nothing
        Try
            sReader = New StringReader(xml)
            ' Malformed markup throws here; the Boolean overloads turn that into a False return.
            Return CType(Serializer.Deserialize(XmlReader.Create(sReader)), ComprobanteAddenda)
        Finally
            If sReader IsNot Nothing Then : sReader.Dispose() : End If
        End Try
    End Function

    Public Overridable Function SaveToFile(fileName As String, encoding As System.Text.Encoding, ByRef exception As Exception) As Boolean
        exception = Nothing
        Try
            SaveToFile(fileName, encoding)
            Return True
        Catch ex As Exception
            exception = ex
            Return False
        End Try
    End Function

    Public Overridable Function SaveToFile(fileName As String, ByRef exception As Exception) As Boolean
        Return SaveToFile(fileName, System.Text.Encoding.UTF8, exception)
    End Function

    Public Overridable Sub SaveToFile(fileName As String)
        SaveToFile(fileName, System.Text.Encoding.UTF8)
    End Sub

    Public Overridable Sub SaveToFile(fileName As String, encoding As System.Text.Encoding)
        ' The XML is built before the file is opened, so a serialization failure leaves an
        ' existing file untouched.
        Dim xmlString As String = Serialize(encoding)
        Dim xmlFile As StreamWriter = Nothing
        Try
            ' False overwrites an existing file. The file bytes use the same encoding that the
            ' XML declaration names.
            xmlFile = New StreamWriter(fileName, False, encoding)
            ' WriteLine adds a line break after the document.
            xmlFile.WriteLine(xmlString)
            xmlFile.Close()
        Finally
            If xmlFile IsNot Nothing Then : xmlFile.Dispose() : End If
        End Try
    End Sub

    ''' <summary>
    ''' Deserializes xml markup from file into an ComprobanteAddenda object
    ''' </summary>
    ''' <param name="fileName">string xml file to load and deserialize</param>
    ''' <param name="obj">Output ComprobanteAddenda object</param>
    ''' <param name="exception">output Exception value if deserialize failed</param>
    ''' <returns>true if this ComprobanteAddenda object is successfuly loaded and deserialized; false otherwise</returns>
    Public Shared Function LoadFromFile(fileName As String, encoding As System.Text.Encoding, ByRef obj As ComprobanteAddenda, ByRef exception As Exception) As Boolean
        exception = Nothing
        obj = Nothing
        Try
            obj = LoadFromFile(fileName, encoding)
            Return True
        Catch ex As Exception
            exception = ex
            Return False
        End Try
    End Function

    Public Shared Function LoadFromFile(fileName As String, ByRef obj As ComprobanteAddenda, ByRef exception As Exception) As Boolean
        Return LoadFromFile(fileName, System.Text.Encoding.UTF8, obj, exception)
    End Function

    Public Shared Function LoadFromFile(fileName As String, ByRef obj As ComprobanteAddenda) As Boolean
        Dim exception As Exception = Nothing
        Return LoadFromFile(fileName, obj, exception)
    End Function

    Public Shared Function LoadFromFile(fileName As String) As ComprobanteAddenda
        Return LoadFromFile(fileName, System.Text.Encoding.UTF8)
    End Function

    Public Shared Function LoadFromFile(fileName As String, encoding As System.Text.Encoding) As ComprobanteAddenda
        Dim file As FileStream = Nothing
        Dim reader As StreamReader = Nothing
        Try
            ' FileMode.Open throws if the file does not exist.
            file = New FileStream(fileName, FileMode.Open, FileAccess.Read)
            ' The encoding decodes the file bytes, but a byte order mark in the file takes
            ' precedence.
            reader = New StreamReader(file, encoding)
            Dim xmlString As String = reader.ReadToEnd()
            reader.Close()
            file.Close()

            ' Parsing happens after the file is closed, so a parse failure does not keep the file
            ' locked.
            Return Deserialize(xmlString)
        Finally
            If file IsNot Nothing Then : file.Dispose() : End If
            If reader IsNot Nothing Then : reader.Dispose() : End If
        End Try
    End Function

    Private Shared sSerializer As XmlSerializer

    Private Shared ReadOnly Property Serializer() As XmlSerializer
        Get
            ' Building an XmlSerializer is costly; it is created on first use and reused by every
            ' later call.
            If sSerializer Is Nothing Then
                sSerializer = New XmlSerializer(GetType(ComprobanteAddenda))
            End If
            Return sSerializer
        End Get
    End Property

#End Region

End Class
End Namespace
