Imports System.ServiceModel
Imports System.Xml.Serialization

''' <summary>
''' Client of the SAP XML list service (SI_ListaXML_OB) that CfdiImportForm2 reads vouchers from: for a date range
''' (RSDSSELOPT LOW/HIGH, yyyyMMdd), an RFC and a document type it answers one ZW08_ST_LIST_XML (the XML bytes) each.
''' </summary>
Namespace ServiceReference1_LANTERO

    Public Class ZW08_ST_LIST_XML
        <XmlElement(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>
        Public Property XML As Byte()
    End Class

    Public Class RSDSSELOPT
        Public Property SIGN As String
        Public Property [OPTION] As String
        Public Property LOW As String
        Public Property HIGH As String
    End Class

    <ServiceContract(), XmlSerializerFormat()>
    Public Interface SI_ListaXML_OB
        <OperationContract(Action:="SI_ListaXML_OB")>
        Function SI_ListaXML_OB(ByVal Sociedad As String, ByVal Fechas As RSDSSELOPT(), ByVal RFC As String, ByVal TipoDocumento As String) As <XmlArrayItem("ZW08_ST_LIST_XML")> ZW08_ST_LIST_XML()
    End Interface

    Public Class SI_ListaXML_OBClient
        Inherits ClientBase(Of SI_ListaXML_OB)
        Implements SI_ListaXML_OB

        Public Sub New(ByVal binding As Channels.Binding, ByVal remoteAddress As EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function SI_ListaXML_OB(ByVal Sociedad As String, ByVal Fechas As RSDSSELOPT(), ByVal RFC As String, ByVal TipoDocumento As String) As ZW08_ST_LIST_XML() Implements SI_ListaXML_OB.SI_ListaXML_OB
            Return Channel.SI_ListaXML_OB(Sociedad, Fechas, RFC, TipoDocumento)
        End Function
    End Class

End Namespace
