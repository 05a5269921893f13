Option Strict On
Option Explicit On

Imports System.ServiceModel

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.RallanixServiceReference

    ''' <summary>
    ''' Service contract of SI_Get_CFDI: one operation that takes MT_Get_CFDI and answers
    ''' MT_Get_CFDI_Response, both in the service namespace (document/literal, XmlSerializer).
    ''' </summary>
    <ServiceContract([Namespace]:="urn:com:lh:selling:mx:facturas:send_cfdi", ConfigurationName:="RallanixServiceReference.SI_Get_CFDI")>
    Public Interface SI_Get_CFDI

        <OperationContract(Action:="http://sap.com/xi/WebService/soap1.1", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function SI_Get_CFDI(ByVal request As SI_Get_CFDIRequest) As SI_Get_CFDIResponse

        <OperationContract(Action:="http://sap.com/xi/WebService/soap1.1", ReplyAction:="*")>
        Function SI_Get_CFDIAsync(ByVal request As SI_Get_CFDIRequest) As System.Threading.Tasks.Task(Of SI_Get_CFDIResponse)

    End Interface

    ''' <summary>Request message: the body is the MT_Get_CFDI element itself (not wrapped).</summary>
    <MessageContract(IsWrapped:=False)>
    Public Class SI_Get_CFDIRequest

        <MessageBodyMember([Namespace]:="urn:com:lh:selling:mx:facturas:send_cfdi", Order:=0)>
        Public MT_Get_CFDI As Get_CFDI

        Public Sub New()
        End Sub

        Public Sub New(ByVal MT_Get_CFDI As Get_CFDI)
            Me.MT_Get_CFDI = MT_Get_CFDI
        End Sub
    End Class

    ''' <summary>Response message: the body is the MT_Get_CFDI_Response element itself.</summary>
    <MessageContract(IsWrapped:=False)>
    Public Class SI_Get_CFDIResponse

        <MessageBodyMember([Namespace]:="urn:com:lh:selling:mx:facturas:send_cfdi", Order:=0)>
        Public MT_Get_CFDI_Response As Get_CFDI_Response

        Public Sub New()
        End Sub

        Public Sub New(ByVal MT_Get_CFDI_Response As Get_CFDI_Response)
            Me.MT_Get_CFDI_Response = MT_Get_CFDI_Response
        End Sub
    End Class

End Namespace
