Imports System.Xml.Serialization

Namespace EntityObjects

    ''' <summary>
    ''' The outside SQL servers vouchers are imported from, and how their columns bind to Zalrevik's fields, as kept
    ''' in an XML file beside the program (ExternalServerConfig.xml).
    ''' </summary>
    <XmlRoot("ExternalTable")>
    Public Class CLS_ExternalTable_Info
        <XmlElement("ServerConfig")> Public Property ServerConfig As New List(Of CLS_ExternalTable_InfoServerConfig)
        <XmlElement("BindingFields")> Public Property BindingFields As New List(Of CLS_ExternalTable_InfoBindingFields)

        ''' <summary>Writes the configuration to the file.</summary>
        Public Sub SaveToFile(ByVal FileName As String)
            Using w As New IO.StreamWriter(FileName, False, Text.Encoding.UTF8)
                Call New XmlSerializer(GetType(CLS_ExternalTable_Info)).Serialize(w, Me)
            End Using
        End Sub

        ''' <summary>The configuration in the file; when there is no file yet, this one, written to it.</summary>
        Public Function LoadOrSaveFromFile(ByVal FileName As String) As CLS_ExternalTable_Info
            If Not IO.File.Exists(FileName) Then
                SaveToFile(FileName)
                Return Me
            End If
            Using r As New IO.StreamReader(FileName)
                Return CType(New XmlSerializer(GetType(CLS_ExternalTable_Info)).Deserialize(r), CLS_ExternalTable_Info)
            End Using
        End Function
    End Class

    ''' <summary>One outside server: where it is, how to sign in, and the table the vouchers are in.</summary>
    Public Class CLS_ExternalTable_InfoServerConfig
        <XmlAttribute()> Public Property Id As Integer
        <XmlAttribute()> Public Property Key As String
        Public Property Server As String
        Public Property UserName As String
        Public Property Password As String
        Public Property DataBaseName As String
        Public Property TableName As String
        Public Property CustomField As String
        Public Property CustomField2 As String
    End Class

    ''' <summary>The bindings of one configuration and import function.</summary>
    Public Class CLS_ExternalTable_InfoBindingFields
        <XmlAttribute()> Public Property ConfigId As Integer
        <XmlAttribute()> Public Property ConfigKey As String
        <XmlAttribute()> Public Property ServerConfigId As Integer
        <XmlAttribute()> Public Property FunctionName As String
        <XmlElement("Field")> Public Property Field As New List(Of CLS_ExternalTable_InfoBindingFieldsField)
    End Class

    ''' <summary>One Zalrevik field and the outside column it is read from.</summary>
    Public Class CLS_ExternalTable_InfoBindingFieldsField
        <XmlAttribute()> Public Property FieldName As String
        <XmlAttribute()> Public Property BindingFieldName As String
    End Class

End Namespace
