Imports System.ServiceModel
Imports System.Xml.Serialization

''' <summary>
''' Client of the SAP XML list service (SI_ListaXML_OB) that xGDC330010 checks: for a document number, a date range
''' (RSDSSELOPT LOW/HIGH, yyyyMMdd), an RFC and a document type it answers the XML of each voucher (ZW08_ST_LIST_XML).
''' </summary>
Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.ServiceReference1_ALEN

    Public Class RSDSSELOPT
        Public Property SIGN As String
        Public Property [OPTION] As String
        Public Property LOW As String
        Public Property HIGH As String
    End Class

    Public Class ZW08_ST_LIST_XML
        <XmlElement(DataType:="base64Binary")>
        Public Property XML As Byte()
    End Class

    <MessageContract(WrapperName:="MT_ListaXML_Request", IsWrapped:=True)>
    Public Class SI_ListaXML_OBRequest
        <MessageBodyMember(Order:=0), XmlElement(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> Public IM_BELNR As String
        <MessageBodyMember(Order:=1), XmlArrayItem("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> Public IM_REFDOCDT As RSDSSELOPT()
        <MessageBodyMember(Order:=2), XmlElement(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> Public IM_RFC As String
        <MessageBodyMember(Order:=3), XmlElement(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> Public IM_TYPE_DOC As String
    End Class

    <MessageContract(WrapperName:="MT_ListaXML_Response", IsWrapped:=True)>
    Public Class SI_ListaXML_OBResponse
        <MessageBodyMember(Order:=0), XmlArrayItem("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> Public EX_LIST_XML As ZW08_ST_LIST_XML()
    End Class

    <ServiceContract(), XmlSerializerFormat()>
    Public Interface SI_ListaXML_OB
        <OperationContract(Action:="http://sap.com/xi/WebService/soap1.1")>
        Function SI_ListaXML_OB(ByVal request As SI_ListaXML_OBRequest) As SI_ListaXML_OBResponse
    End Interface

    Public Interface SI_ListaXML_OBChannel
        Inherits SI_ListaXML_OB, IClientChannel
    End Interface

    Public Class SI_ListaXML_OBClient
        Inherits ClientBase(Of SI_ListaXML_OB)

        Public Sub New(ByVal binding As Channels.Binding, ByVal remoteAddress As EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>The XML of the vouchers of that document number, dates, RFC and document type.</summary>
        Public Function SI_ListaXML_OB(ByVal IM_BELNR As String, ByVal IM_REFDOCDT As RSDSSELOPT(), ByVal IM_RFC As String, ByVal IM_TYPE_DOC As String) As ZW08_ST_LIST_XML()
            Return Channel.SI_ListaXML_OB(New SI_ListaXML_OBRequest With {.IM_BELNR = IM_BELNR, .IM_REFDOCDT = IM_REFDOCDT, .IM_RFC = IM_RFC, .IM_TYPE_DOC = IM_TYPE_DOC}).EX_LIST_XML
        End Function
    End Class

End Namespace
