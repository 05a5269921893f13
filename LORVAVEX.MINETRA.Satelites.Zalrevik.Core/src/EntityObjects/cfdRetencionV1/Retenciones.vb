Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Xml.Serialization

Namespace EntityObjects.cfdRetencionV1
''' <summary>
''' Root of a withholding certificate. Elements and attributes are written and read in the
''' retencionpago/1 namespace, so a document whose root uses another namespace does not deserialize
''' into this class.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34230"), _
 System.SerializableAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1", IsNullable:=False)> _
Public Class Retenciones

    ''' <summary>
    ''' Every child section exists from the start, so callers can set nested values without null
    ''' checks, and each section is written even if left empty. XmlSerializer also runs this
    ''' constructor on load, so sections absent from the XML stay as these empty instances rather
    ''' than Nothing.
    ''' </summary>
    Public Sub New()
        Me.Addenda = New RetencionesAddenda()
        Me.Complemento = New RetencionesComplemento()
        Me.Totales = New RetencionesTotales()
        Me.Periodo = New RetencionesPeriodo()
        Me.Receptor = New RetencionesReceptor()
        Me.Emisor = New RetencionesEmisor()
        ' Set through the field; any other value set later is written as is.
        versionField = "1.0"
    End Sub

#Region "Propiedades"

    ''' <summary>
    ''' DATOS DEL EMISOR
    ''' </summary>
    Public Property Emisor() As RetencionesEmisor


    ''' <summary>
    ''' DATOS DEL RECEPTOR
    ''' </summary>
    Public Property Receptor() As RetencionesReceptor

    ''' <summary>
    ''' DATOS DEL PERIODO QUE SE RETIENE
    ''' </summary>
    Public Property Periodo() As RetencionesPeriodo

    ''' <summary>
    ''' DATOS DE TOTALES
    ''' </summary>
    Public Property Totales() As RetencionesTotales


    ''' <summary>
    ''' DATOS DE COMPLEMENTOS
    ''' </summary>
    Public Property Complemento() As RetencionesComplemento

    ''' <summary>
    ''' ADENDA SERA EL CONTENIDO QUE EL CONTRIBUYENTE INCLUYA EN EL DOCUMENTO ELECTRÓNICO, LO CUAL PUEDE CONTENER UN CONJUNTO ABIERTO DE ELEMENTOS Y ATRIBUTOS.
    ''' </summary>
    Public Property Addenda() As RetencionesAddenda

    Private versionField As String
    ''' <summary>
    ''' VERSION
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Version() As String
        Get
            Return versionField
        End Get
        Set(ByVal value As String)
            versionField = value
        End Set
    End Property


    Private folioIntField As String
    ''' <summary>
    ''' ATRIBUTO OPCIONAL PARA FOLIO INTERNO
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property FolioInt() As String
        Get
            Return folioIntField
        End Get
        Set(ByVal value As String)
            folioIntField = value
        End Set
    End Property

    Private selloField As String
    ''' <summary>
    ''' ATRIBUTO REQUERIDO PARA CONTENER EL SELLO DIGITAL DEL XML
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Sello() As String
        Get
            Return selloField
        End Get
        Set(ByVal value As String)
            selloField = value
        End Set
    End Property

    Private numCertField As String
    ''' <summary>
    ''' ATRIBUTO REQUERIDO PARA EXPRESAR EL No. DE SERIE DEL CERTIFICADO DE SELLO DIGITAL DEL EMISOR DEL COMPROBANTE
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property NumCert() As String
        Get
            Return numCertField
        End Get
        Set(ByVal value As String)
            numCertField = value
        End Set
    End Property

    Private certField As String
    ''' <summary>
    ''' ATRIBUTO REQUERIDO QUE CONTIENE EL CERTIFICADO DE SELLO DIGITAL DEL EMISOR
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Cert() As String
        Get
            Return certField
        End Get
        Set(ByVal value As String)
            certField = value
        End Set
    End Property

    Private fechaExpField As Date
    ''' <summary>
    ''' ATRIBUTO REQUERIDO CON LA FECHA Y HORA DE EXPEDICION QUE EL EMISOR CERTIFICA.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property FechaExp() As Date
        Get
            Return fechaExpField
        End Get
        Set(ByVal value As Date)
            fechaExpField = value
        End Set
    End Property

    Private cveRetencField As c_Retenciones
    ''' <summary>
    ''' ATRIBUTO REQUERIDO PARA EXPRESAR LA CLAVE DEL TIPO DE RETENCION. COMO SE MUESTRA EN TABLA ADJUNTA
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CveRetenc() As c_Retenciones
        Get
            Return cveRetencField
        End Get
        Set(ByVal value As c_Retenciones)
            cveRetencField = value
        End Set
    End Property

    Private descRetencField As String
    ''' <summary>
    ''' DESCRIPTIVO PARA LA CLAVE DEL TIPO DE RETENCION. LIMITADA A 200 CARACTERES, ES ACLARATORIA Y NO LIMITATIVA
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property DescRetenc() As String
        Get
            Return descRetencField
        End Get
        Set(ByVal value As String)
            descRetencField = value
        End Set
    End Property

#End Region


    Private Shared sSerializer As System.Xml.Serialization.XmlSerializer

    ''' <summary>
    ''' Built on first use and then reused, because creating an XmlSerializer for a type is costly.
    ''' </summary>
    Private Shared ReadOnly Property Serializer() As System.Xml.Serialization.XmlSerializer
        Get
            If (sSerializer Is Nothing) Then
                sSerializer = New System.Xml.Serialization.XmlSerializer(GetType(Retenciones))
            End If
            Return sSerializer
        End Get
    End Property

    ''' <summary>
    ''' Serializes current Retenciones object into an XML document
    ''' </summary>
    ''' <returns>string XML value</returns>
    Public Overridable Function Serialize() As String
        ' Both locals start as Nothing so the Finally block can tell which ones were created.
        Dim streamReader As System.IO.StreamReader = Nothing
        Dim memoryStream As System.IO.MemoryStream = Nothing
        Try
            memoryStream = New System.IO.MemoryStream
            Serializer.Serialize(memoryStream, Me)
            ' Writing leaves the position at the end. Without this rewind, ReadToEnd would return
            ' an empty string.
            memoryStream.Seek(0, System.IO.SeekOrigin.Begin)
            streamReader = New System.IO.StreamReader(memoryStream)
            Return streamReader.ReadToEnd
        Finally
            ' Disposing the reader also closes the memory stream. The second Dispose then does
            ' nothing more.
            If (Not (streamReader) Is Nothing) Then
                streamReader.Dispose()
            End If
            If (Not (memoryStream) Is Nothing) Then
                memoryStream.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Deserializes xml markup into a Retenciones object
    ''' </summary>
    ''' <param name="xml">string xml markup to deserialize</param>
    ''' <param name="obj">Output Retenciones object</param>
    ''' <param name="exception">output Exception value if deserialize failed</param>
    ''' <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
    Public Shared Function Deserialize(ByVal xml As String, ByRef obj As Retenciones, ByRef exception As System.Exception) As Boolean
        ' obj is cleared first, so on failure the caller gets Nothing and never a partly filled
        ' object.
        exception = Nothing
        obj = Nothing
        Try
            obj = Deserialize(xml)
            Return True
        Catch ex As System.Exception
            exception = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above, but the error is thrown away; only the Boolean tells of failure.
    ''' </summary>
    Public Shared Function Deserialize(ByVal xml As String, ByRef obj As Retenciones) As Boolean
        Dim exception As System.Exception = Nothing
        Return Deserialize(xml, obj, exception)
    End Function

    Public Shared Function Deserialize(ByVal xml As String) As Retenciones
        Dim stringReader As System.IO.StringReader = Nothing
        Try
            ' A Nothing xml throws here. The Boolean overloads report that as False.
            stringReader = New System.IO.StringReader(xml)
            Return CType(Serializer.Deserialize(System.Xml.XmlReader.Create(stringReader)), Retenciones)
        Finally
            If (Not (stringReader) Is Nothing) Then
                stringReader.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Serializes current Retenciones object into file
    ''' </summary>
    ''' <param name="fileName">full path of outupt xml file</param>
    ''' <param name="exception">output Exception value if failed</param>
    ''' <returns>true if can serialize and save into file; otherwise, false</returns>
    Public Overridable Function SaveToFile(ByVal fileName As String, ByRef exception As System.Exception) As Boolean
        ' Wraps the throwing overload, returning False and the exception instead of raising it.
        exception = Nothing
        Try
            SaveToFile(fileName)
            Return True
        Catch e As System.Exception
            exception = e
            Return False
        End Try
    End Function

    Public Overridable Sub SaveToFile(ByVal fileName As String)
        Dim streamWriter As System.IO.StreamWriter = Nothing
        Try
            ' Serializing before the file is opened means a serialization error leaves any
            ' existing file untouched.
            Dim xmlString As String = Serialize()
            Dim xmlFile As System.IO.FileInfo = New System.IO.FileInfo(fileName)
            ' Creates the file, or overwrites it if it exists, and writes UTF-8 text.
            streamWriter = xmlFile.CreateText()
            ' WriteLine adds a line break after the closing root tag.
            streamWriter.WriteLine(xmlString)
            streamWriter.Close()
        Finally
            If (Not (streamWriter) Is Nothing) Then
                streamWriter.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deserializes xml markup from file into a Retenciones object
    ''' </summary>
    ''' <param name="fileName">string xml file to load and deserialize</param>
    ''' <param name="obj">Output Retenciones object</param>
    ''' <param name="exception">output Exception value if deserialize failed</param>
    ''' <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
    Public Shared Function LoadFromFile(ByVal fileName As String, ByRef obj As Retenciones, ByRef exception As System.Exception) As Boolean
        exception = Nothing
        obj = Nothing
        Try
            obj = LoadFromFile(fileName)
            Return True
        Catch ex As System.Exception
            exception = ex
            Return False
        End Try
    End Function

    Public Shared Function LoadFromFile(ByVal fileName As String, ByRef obj As Retenciones) As Boolean
        Dim exception As System.Exception = Nothing
        Return LoadFromFile(fileName, obj, exception)
    End Function

    Public Shared Function LoadFromFile(ByVal fileName As String) As Retenciones
        Dim file As System.IO.FileStream = Nothing
        Dim sr As System.IO.StreamReader = Nothing
        Try
            ' FileMode.Open throws if the file does not exist; nothing is created.
            file = New System.IO.FileStream(fileName, FileMode.Open, FileAccess.Read)
            sr = New System.IO.StreamReader(file)
            ' The whole file is read and the handles closed before parsing, so the file is
            ' released even while a large document is deserialized.
            Dim xmlString As String = sr.ReadToEnd()
            sr.Close()
            file.Close()
            Return Deserialize(xmlString)
        Finally
            If (Not (file) Is Nothing) Then
                file.Dispose()
            End If
            If (Not (sr) Is Nothing) Then
                sr.Dispose()
            End If
        End Try
    End Function

End Class
End Namespace
