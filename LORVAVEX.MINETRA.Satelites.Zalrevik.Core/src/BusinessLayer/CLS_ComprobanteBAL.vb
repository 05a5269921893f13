Imports System.Configuration
Imports System.Net
Imports System.Xml

Namespace BusinessLayer

    ''' <summary>The vouchers against the SAT.</summary>
    Partial Public Class CLS_ComprobanteBAL
        ''' <summary>appSettings key of the address of the SAT's voucher-status service (ConsultaCFDIService).</summary>
        Public Const ConsultaCFDIUrlSetting As String = "ConsultaCFDIServiceUrl"

        ''' <summary>
        ''' The SAT's status of the voucher (VIGENTE, CANCELADO, or the service's other answer such as "No Encontrado"),
        ''' asked with its issuer, receiver, total and UUID.
        ''' </summary>
        Public Function EstatusAnteSAT(ByVal RFCEmisor As String, ByVal RFCReceptor As String, ByVal Total As Double, ByVal UUID As String) As String
            Dim url As String = ConfigurationManager.AppSettings(ConsultaCFDIUrlSetting)
            If String.IsNullOrEmpty(url) Then Throw New Exception(String.Format("No está configurada la dirección del servicio de consulta del SAT ({0}).", ConsultaCFDIUrlSetting))
            Dim expresion As String = String.Format("?re={0}&rr={1}&tt={2:0.000000}&id={3}", RFCEmisor, RFCReceptor, Total, UUID)
            Dim envelope As String = "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body><Consulta xmlns=""http://tempuri.org/""><expresionImpresa>" &
                                     System.Security.SecurityElement.Escape(expresion) & "</expresionImpresa></Consulta></s:Body></s:Envelope>"
            Using client As New WebClient
                client.Encoding = Text.Encoding.UTF8
                client.Headers(HttpRequestHeader.ContentType) = "text/xml; charset=utf-8"
                client.Headers("SOAPAction") = """http://tempuri.org/IConsultaCFDIService/Consulta"""
                Dim answer As New XmlDocument
                answer.LoadXml(client.UploadString(url, envelope))
                Dim estado = answer.GetElementsByTagName("*").OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Estado")
                Return If(estado Is Nothing, "", estado.InnerText.Trim.ToUpper)
            End Using
        End Function
    End Class

End Namespace
