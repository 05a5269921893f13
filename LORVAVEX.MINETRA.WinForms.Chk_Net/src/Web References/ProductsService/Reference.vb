Imports System.ComponentModel
Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

' Client proxy (service-reference code) of the products web service that CLS_ProductsProcess calls:
' a plain SOAP 1.1 client. Its address is the appSettings key ProductsServiceUrl of the host program's
' configuration file, never an address written here.

Namespace ProductsService

    <WebServiceBinding(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/"), DesignerCategory("code")>
    Public Class Service
        Inherits SoapHttpClientProtocol

        ''' <summary>appSettings key that holds this service's address.</summary>
        Public Const UrlSetting As String = "ProductsServiceUrl"

        ''' <summary>Credentials sent in the SOAP header of every call.</summary>
        Public AuthSoapHdValue As AuthSoapHd

        Public Sub New()
            Me.Url = ConfigurationManager.AppSettings(UrlSetting)
        End Sub

        <SoapHeader("AuthSoapHdValue"), SoapDocumentMethod("http://tempuri.org/GetProductos")>
        Public Function GetProductos(ByVal Serial As String, ByVal ProjectId As Integer) As CLS_ProductoInfo()
            Return CType(Invoke("GetProductos", New Object() {Serial, ProjectId})(0), CLS_ProductoInfo())
        End Function

        <SoapHeader("AuthSoapHdValue"), SoapDocumentMethod("http://tempuri.org/GetInstalacion")>
        Public Function GetInstalacion(ByVal Satellite As String, ByVal Version As String) As CLS_InstalacionInfo
            Return CType(Invoke("GetInstalacion", New Object() {Satellite, Version})(0), CLS_InstalacionInfo)
        End Function

    End Class

    <XmlRoot([Namespace]:="http://tempuri.org/", IsNullable:=False)>
    Public Class AuthSoapHd
        Inherits SoapHeader
        Public Property UserName As String
        Public Property Password As String
    End Class

    ''' <summary>A product the service offers for the license.</summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_ProductoInfo
        Public Property Nombre As String
        Public Property Version As String
        Public Property URL As String
        Public Property Descripcion As String
    End Class

    ''' <summary>Where to download a satellite's version, and its bulletin.</summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_InstalacionInfo
        Public Property URLDescarga As String
        Public Property Boletin As String
        Public Property URLBoletin As String
    End Class

End Namespace
