' Holds arbitrary XML child elements for an element in the namespace declared on the class, and
' converts the object to and from XML text and files. Every conversion goes through one shared
' XmlSerializer, created on first use. Serialize writes to memory and returns a string, and
' SaveToFile writes that string to disk. LoadFromFile reads a whole file into a string and passes
' it to Deserialize. Each operation that can fail also has an overload that returns Boolean and
' reports the Exception through ByRef parameters instead of throwing it.
Option Explicit On
Option Strict On

Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO


Namespace EntityObjects.cfdRetencionV1
''' <summary>
''' The anonymous XmlType means this class has no named schema type of its own; its element name
''' comes from whatever contains it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34230"),  _
 System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.sat.gob.mx/esquemas/retencionpago/1")>  _
Public Class RetencionesAddenda
    
    Private anyField As Collections.Generic.List(Of XmlElement)
    
    Public Sub New()
        MyBase.New
        ' The list starts empty, not Nothing, so callers can add elements right away.
        Me.anyField = New Collections.Generic.List(Of XmlElement)
    End Sub
    
    ''' <summary>
    ''' XmlAnyElement collects every child element on deserialize; no other serialized members are
    ''' shown.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()>  _
    Public Property Any() As Collections.Generic.List(Of XmlElement)
        Get
            Return Me.anyField
        End Get
        Set
            Me.anyField = value
        End Set
    End Property
    
#Region "Serialize/Deserialize"
    
    Private Shared ReadOnly Property Serializer() As System.Xml.Serialization.XmlSerializer
        Get
            ' The serializer is built once and then reused, because building an XmlSerializer for
            ' a type is costly.
            If (sSerializer Is Nothing) Then
                sSerializer = New System.Xml.Serialization.XmlSerializer(GetType(RetencionesAddenda))
            End If
            Return sSerializer
        End Get
    End Property
    Private Shared sSerializer As System.Xml.Serialization.XmlSerializer
    ''' <summary>
    ''' Serializes current EntityBase object into an XML document
    ''' </summary>
    ''' <returns>string XML value</returns>
    Public Overridable Function Serialize() As String
        Dim xml As StreamReader = Nothing
        Dim stream As MemoryStream = Nothing
        Try
            stream = New MemoryStream()
            Serializer.Serialize(stream, Me)
            ' The stream must be rewound after writing, or ReadToEnd would start at the end and
            ' return an empty string.
            stream.Seek(0, SeekOrigin.Begin)
            xml = New StreamReader(stream)
            Return xml.ReadToEnd
        Finally
            If (xml IsNot Nothing) Then
                ' Disposing the reader also closes the memory stream, so the second Dispose below
                ' has no further effect.
                xml.Dispose
            End If
            If (stream IsNot Nothing) Then
                stream.Dispose
            End If
        End Try
    End Function
    ''' <summary>
    ''' Deserializes a XML value into an RetencionesAddenda object
    ''' </summary>
    ''' <param name="xml">string XML value</param>
    ''' <param name="obj">Output RetencionesAddenda object</param>
    ''' <param name="exception">output Exception value if deserialize failed</param>
    ''' <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
    Public Shared Function Deserialize(ByVal xml As String, ByRef obj As RetencionesAddenda, ByRef exception As System.Exception) As Boolean
        ' Both outputs are reset first, so a failure always leaves obj as Nothing.
        exception = Nothing
        obj = Nothing
        Try
            obj = RetencionesAddenda.Deserialize(xml)
            Return true
        Catch ex As System.Exception
            exception = ex
            Return false
        End Try
    End Function
    
    ''' <summary>
    ''' This overload discards the exception and reports only success or failure.
    ''' </summary>
    Public Shared Function Deserialize(ByVal xml As String, ByRef obj As RetencionesAddenda) As Boolean
        Dim exception As System.Exception = Nothing
        Return Deserialize(xml, obj, exception)
    End Function
    
    Public Shared Function Deserialize(ByVal xml As String) As RetencionesAddenda
        Dim stream As StringReader = Nothing
        Try
            ' A Nothing xml makes the StringReader constructor throw, and malformed XML throws
            ' during Deserialize; the overloads above turn either failure into False.
            stream = New StringReader(xml)
            Return CType(Serializer.Deserialize(System.Xml.XmlReader.Create(stream)),RetencionesAddenda)
        Finally
            If (stream IsNot Nothing) Then
                stream.Dispose
            End If
        End Try
    End Function
    ''' <summary>
    ''' Saves current RetencionesAddenda object into an file
    ''' </summary>
    ''' <param name="fileName">full path of outupt xml file</param>
    ''' <param name="exception">output Exception value if failed</param>
    ''' <returns>true if can save the object; otherwise, false</returns>
    Public Overridable Function SaveToFile(ByVal fileName As String, ByRef exception As System.Exception) As Boolean
        exception = Nothing
        Try
            ' Any exception from serialization or file I/O is captured rather than rethrown.
            SaveToFile(fileName)
            Return true
        Catch ex As System.Exception
            exception = ex
            Return false
        End Try
    End Function
    
    Public Overridable Sub SaveToFile(ByVal fileName As String)
        Dim streamWriter As StreamWriter = Nothing
        Try
            ' The XML is built before the file is opened, so a serialization error leaves an
            ' existing file untouched.
            Dim xmlString As String = Serialize
            Dim xmlfile As FileInfo = New FileInfo(fileName)
            ' CreateText creates the file, or overwrites it if it already exists.
            streamWriter = xmlfile.CreateText
            ' WriteLine adds a line break after the XML.
            streamWriter.WriteLine(xmlString)
            streamWriter.Close
        Finally
            If (streamWriter IsNot Nothing) Then
                streamWriter.Dispose
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deserializes xml markup from file into an RetencionesAddenda object
    ''' </summary>
    ''' <param name="fileName">string xml file to load and deserialize</param>
    ''' <param name="obj">Output RetencionesAddenda object</param>
    ''' <param name="exception">output Exception value if deserialize failed</param>
    ''' <returns>true if can deserialize the object; otherwise, false</returns>
    Public Shared Function LoadFromFile(ByVal fileName As String, ByRef obj As RetencionesAddenda, ByRef exception As System.Exception) As Boolean
        exception = Nothing
        obj = Nothing
        Try
            ' Missing files, read errors and bad XML are all reported through the return value.
            obj = RetencionesAddenda.LoadFromFile(fileName)
            Return true
        Catch ex As System.Exception
            exception = ex
            Return false
        End Try
    End Function
    
    Public Shared Function LoadFromFile(ByVal fileName As String, ByRef obj As RetencionesAddenda) As Boolean
        Dim exception As System.Exception = Nothing
        Return LoadFromFile(fileName, obj, exception)
    End Function
    
    Public Shared Function LoadFromFile(ByVal fileName As String) As RetencionesAddenda
        Dim file As FileStream = Nothing
        Dim sr As StreamReader= Nothing
        Try
            ' FileMode.Open throws if the file does not exist, and FileAccess.Read opens it
            ' read-only.
            file = New FileStream(fileName, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(file)
            Dim xmlString As String = sr.ReadToEnd
            ' The file is closed before parsing, so the handle is released even while
            ' deserialization is running.
            sr.Close
            file.Close
            Return RetencionesAddenda.Deserialize(xmlString)
        Finally
            If (file IsNot Nothing) Then
                file.Dispose
            End If
            If (sr IsNot Nothing) Then
                sr.Dispose
            End If
        End Try
    End Function
#End Region
    
End Class


End Namespace
