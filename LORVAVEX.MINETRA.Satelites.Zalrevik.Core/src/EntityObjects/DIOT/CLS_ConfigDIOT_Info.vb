' Keeps the DIOT settings as XML: Deserialize reads a whole file into a string and lets
' XmlSerializer build the object, and Serialize writes an object back, creating or overwriting the
' file. The root element is CLS_ConfigDIOT_Info with one configGeneral element whose attributes
' hold the General values. Both methods rethrow any failure as a plain Exception carrying only the
' original message.
Imports System.Xml.Serialization
Imports System.IO

Namespace EntityObjects.DIOT
<XmlRoot("CLS_ConfigDIOT_Info")>
Public Class CLS_ConfigDIOT_Info
    Public Const FIleName As String = "ConfigurationDIOT<0>.xml"
    <XmlElement("configGeneral")> _
    Public Property configGeneral As General = New General

    Public Shared Function Deserialize(path As String) As CLS_ConfigDIOT_Info
        Try
            Dim deSerlizer As New XmlSerializer(GetType(CLS_ConfigDIOT_Info))
            Using textReader As TextReader = New StringReader(File.ReadAllText(path))
                Return DirectCast(deSerlizer.Deserialize(textReader), CLS_ConfigDIOT_Info)
            End Using

        Catch ex As Exception
            Throw New Exception(String.Format("Deserialize: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns True on success and never False; any error, including a configInfo that is not a
    ''' CLS_ConfigDIOT_Info, surfaces as an exception.
    ''' </summary>
    Public Shared Function Serialize(path As String, configInfo As Object) As Boolean
        Try
            Dim serializer As New XmlSerializer(GetType(CLS_ConfigDIOT_Info))
            Using fs As Stream = File.Create(path)
                serializer.Serialize(fs, configInfo)
            End Using
            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("Deserialize: {0}", ex.Message))
        End Try
    End Function
End Class
    Public Class General
    <XmlAttribute("Origin")>
    Public Property Origin As Integer
    <XmlAttribute("useContaNET")>
    Public Property useContaNET As Boolean
    ''' <summary>Where the DIOT reads the vouchers from (a CLS_DIOT_BAL.Origen name).</summary>
    <XmlAttribute("OriginCFDI")>
    Public Property OriginCFDI As String
    ''' <summary>Origin of the account catalog the third-party accounts are chosen from.</summary>
    <XmlAttribute("OriginCuentas")>
    Public Property OriginCuentas As String = ""
End Class
End Namespace
