Imports System.ComponentModel
Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

' Client proxies (service-reference code) of the Facturak web services that CLS_FacturakServiceProxy
' calls. Plain SOAP 1.1 clients; each takes its address from an appSettings key of the program's
' configuration file, never from an address written here.

Namespace FacturakService

    ''' <summary>Which vouchers the SAT validation is asked about.</summary>
    Public Enum eImportStatusCFD
        ''' <summary>
        ''' Values are sent by member name in the SOAP body, so these names must match the
        ''' enumeration the service declares.
        ''' </summary>
        Todos
        Importados
        NoImportados
    End Enum

    ''' <summary>
    ''' The binding name and namespace, together with each method's SOAP action, must match the
    ''' service description for Invoke to build requests the server accepts.
    ''' </summary>
    <WebServiceBinding(Name:="Service1Soap", [Namespace]:="http://tempuri.org/"), DesignerCategory("code")>
    Public Class Service1
        Inherits SoapHttpClientProtocol

        ''' <summary>appSettings key that holds this service's address.</summary>
        Public Const UrlSetting As String = "FacturakServiceUrl"

        Public Sub New()
            ' Chains to the protected constructor with this class's key. The mirror proxy reuses
            ' that constructor with its own key.
            Me.New(UrlSetting)
        End Sub

        Protected Sub New(ByVal urlKey As String)
            ' There is no fallback address, so a missing key leaves Url as Nothing. Timeout and
            ' the other settings keep their SoapHttpClientProtocol defaults, for example 100
            ' seconds for Timeout.
            Me.Url = ConfigurationManager.AppSettings(urlKey)
        End Sub

        <SoapDocumentMethod("http://tempuri.org/HelloWorld")>
        Public Function HelloWorld() As String
            ' Invoke returns the return value and any out parameters as an array whose first
            ' element is the result, which CStr converts.
            Return CStr(Invoke("HelloWorld", New Object() {})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/ValidateSATRequirementsWebService")>
        Public Function ValidateSATRequirementsWebService(ByVal eCFDDirection As CLS_ComprobanteInfo.eCFDDirection, ByVal sProcessedDirectory As String, ByVal ImportStatusCFD As eImportStatusCFD, ByVal dtCFDIn As DataTable) As DataTable
            ' Invoke maps the object array onto this method's parameters by position, so the array
            ' order must follow the parameter list. The DataTable travels both ways through XML
            ' serialization.
            Return CType(Invoke("ValidateSATRequirementsWebService", New Object() {eCFDDirection, sProcessedDirectory, ImportStatusCFD, dtCFDIn})(0), DataTable)
        End Function

        <SoapDocumentMethod("http://tempuri.org/ValidateSATRequirementsDetallado")>
        Public Function ValidateSATRequirementsDetallado(ByVal eCFDDirection As CLS_ComprobanteInfo.eCFDDirection, ByVal sProcessedDirectory As String, ByVal ImportStatusCFD As eImportStatusCFD, ByVal dtCFDIn As DataTable) As DataTable
            ' Same parameters and positional order as ValidateSATRequirementsWebService; only the
            ' operation name and SOAP action differ.
            Return CType(Invoke("ValidateSATRequirementsDetallado", New Object() {eCFDDirection, sProcessedDirectory, ImportStatusCFD, dtCFDIn})(0), DataTable)
        End Function

        <SoapDocumentMethod("http://tempuri.org/ExistRequest")>
        Public Function ExistRequest(ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal RFC As String) As Boolean
            Return CBool(Invoke("ExistRequest", New Object() {ProgramSec, IdSec, RFC})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/UploadRPTFile")>
        Public Function UploadRPTFile(ByVal serialKey As String, ByVal ProjectId As Integer, ByVal RFC As String, ByVal fileName As String, ByVal eMail As String, ByVal comment As String, ByVal file() As Byte, ByVal ProgramSec As String, ByVal IdSec As Integer) As Integer
            ' The whole file is sent as a byte array in the request body, so it is held fully in
            ' memory before sending.
            Return CInt(Invoke("UploadRPTFile", New Object() {serialKey, ProjectId, RFC, fileName, eMail, comment, file, ProgramSec, IdSec})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetStatusForRequest")>
        Public Function GetStatusForRequest(ByVal idRequest As Integer) As Integer
            Return CInt(Invoke("GetStatusForRequest", New Object() {idRequest})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetReportInfo")>
        Public Function GetReportInfo(ByVal idRequest As Integer) As DataTable
            Return CType(Invoke("GetReportInfo", New Object() {idRequest})(0), DataTable)
        End Function

        <SoapDocumentMethod("http://tempuri.org/FoliosIsValid")>
        Public Function FoliosIsValid(ByVal emisorRFC As String, ByVal numAprobac As String, ByVal anioAprobac As String, ByVal serie As String, ByVal folio As String) As String
            Return CStr(Invoke("FoliosIsValid", New Object() {emisorRFC, numAprobac, anioAprobac, serie, folio})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/CertificateIsValid")>
        Public Function CertificateIsValid(ByVal emisorRFC As String, ByVal numCertificado As String, ByVal fechaEmisionCFD As DateTime) As String
            ' The date is sent as an XML dateTime value.
            Return CStr(Invoke("CertificateIsValid", New Object() {emisorRFC, numCertificado, fechaEmisionCFD})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetCFDIsXFechas")>
        Public Function GetCFDIsXFechas(ByVal EmisorRFC As String, ByVal FechaInicio As Date, ByVal FechaFin As Date) As DataTable
            ' Both dates are sent as XML dateTime values, and the result table is rebuilt from the
            ' response.
            Return CType(Invoke("GetCFDIsXFechas", New Object() {EmisorRFC, FechaInicio, FechaFin})(0), DataTable)
        End Function

    End Class

End Namespace

Namespace FacturakMxService

    ''' <summary>The second mirror of the same service: same operations, its own address setting.</summary>
    <WebServiceBinding(Name:="Service1Soap", [Namespace]:="http://tempuri.org/"), DesignerCategory("code")>
    Public Class Service1
        Inherits FacturakService.Service1

        Public Sub New()
            ' Inherits every operation of the first proxy; only the appSettings key read for the
            ' address differs.
            MyBase.New("FacturakMxServiceUrl")
        End Sub

    End Class

End Namespace

Namespace FacturakCFDIService

    ''' <summary>The CFDI service: cancellation and PAC look-up.</summary>
    <WebServiceBinding(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/"), DesignerCategory("code")>
    Public Class Service
        Inherits SoapHttpClientProtocol

        Public Sub New()
            ' Reads its own key and shares no code with the Service1 proxies, so its address is
            ' configured independently.
            Me.Url = ConfigurationManager.AppSettings("FacturakCFDIServiceUrl")
        End Sub

        <SoapDocumentMethod("http://tempuri.org/HelloWorld")>
        Public Function HelloWorld() As String
            Return CStr(Invoke("HelloWorld", New Object() {})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/CancelaCFDI")>
        Public Function CancelaCFDI(ByVal EmisorRFC As String, ByVal UUID As String) As Boolean
            ' Same positional mapping as the other proxies: EmisorRFC first, then UUID.
            Return CBool(Invoke("CancelaCFDI", New Object() {EmisorRFC, UUID})(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetPACByCFDI")>
        Public Function GetPACByCFDI(ByVal EmisorRFC As String) As String
            Return CStr(Invoke("GetPACByCFDI", New Object() {EmisorRFC})(0))
        End Function

    End Class

End Namespace
