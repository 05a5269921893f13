' Wraps two interchangeable SOAP client types, FacturakService.Service1 and
' FacturakMxService.Service1, and a third client, FacturakCFDIService.Service, behind one set of
' methods. The constructor loads configuration that may supply HTTP proxy settings.
' FacturakServiceActive probes the two Service1 endpoints in order and stores the first one that
' answers in ActiveService. Most later calls switch on ActiveService to choose a client, so that
' probe, or a direct set of the property, must come first; while the value is Ninguno those calls
' reach no service and return their type's default. Each call creates and disposes its own client
' inside a Using block, and most failures are rethrown as a new Exception whose message starts
' with a method label.
Option Explicit On

Imports System.Web.Services
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports System.Net

Namespace BusinessLayer
Public Class CLS_FacturakServiceProxy

    ''' <summary>
    ''' Selects which remote endpoint the dispatching methods call. Ninguno is the first member, so
    ''' it has the value 0. That makes it the default of an unset field, and of an enum-returning
    ''' function that ends without Return.
    ''' </summary>
    Enum eActiveService
        Ninguno
        Facturak_Com_Mx
        Facturak_Mx
    End Enum

    ''' <summary>
    ''' Stays Nothing when no connection string is configured, and then every proxy block below is
    ''' skipped.
    ''' </summary>
    Private GeneralCfg As CLS_EstuderConfigurationInfo

    ''' <summary>
    ''' Starts as Ninguno and changes only through the property setter, which FacturakServiceActive
    ''' uses.
    ''' </summary>
    Private m_ActiveService As CLS_FacturakServiceProxy.eActiveService
    Public Property ActiveService() As eActiveService
        Get
            Return m_ActiveService
        End Get
        Set(ByVal value As eActiveService)
            m_ActiveService = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the greeting of the first Service1 endpoint that answers. The Facturak_Com_Mx client
    ''' is tried first and any exception is swallowed; then the Mx client is tried. It neither reads
    ''' nor writes ActiveService and sets no proxy. If both calls throw, the initial empty string is
    ''' returned.
    ''' </summary>
    Public Function HelloWorld() As String

        Dim s As String = ""

        Try

            Using oWS As New FacturakService.Service1

                s = oWS.HelloWorld()
                Return s
            End Using

        Catch ex As Exception

        End Try

        Try

            Using oWS As New FacturakMxService.Service1

                s = oWS.HelloWorld()
                Return s
            End Using

        Catch ex As Exception

        End Try

        Return s

    End Function

    ''' <summary>
    ''' Probes the endpoints in the same order as HelloWorld, with proxy settings applied. The first
    ''' one that returns a non-empty greeting is stored in ActiveService. An empty or Nothing reply
    ''' counts as unavailable, just as an exception does. If neither endpoint qualifies, the
    ''' function ends without Return, so it yields Ninguno (0), while ActiveService keeps whatever
    ''' value it already had.
    ''' </summary>
    Public Function FacturakServiceActive() As eActiveService

        Try

            Using oWS As New FacturakService.Service1
                Dim s As String
                'Proxy
                If (Not GeneralCfg Is Nothing AndAlso GeneralCfg.IsProxy) Then
                    ' Only reached when configuration exists and IsProxy is set. The WebProxy
                    ' takes its host from ProxyServer and its port from SmtpPort, and carries the
                    ' configured proxy login and password as credentials.
                    Dim Credential As New NetworkCredential(GeneralCfg.ProxyLogin, GeneralCfg.ProxyPass)
                    Dim proxy As New WebProxy(GeneralCfg.ProxyServer, GeneralCfg.SmtpPort)
                    proxy.Credentials = Credential
                    oWS.Proxy = proxy
                End If

                s = oWS.HelloWorld()

                ' Any non-empty reply selects Facturak_Com_Mx and returns at once. An empty reply
                ' leaves the Using block and falls through to the Mx probe.
                If Not String.IsNullOrEmpty(s) Then
                    Me.ActiveService = eActiveService.Facturak_Com_Mx
                    Return Me.ActiveService
                End If
            End Using

        Catch ex As Exception

        End Try

        ' Reached when the first endpoint threw an exception or answered with an empty string.
        Try

            Using oWS As New FacturakMxService.Service1
                Dim s As String
                'Proxy
                If (Not GeneralCfg Is Nothing AndAlso GeneralCfg.IsProxy) Then
                    Dim Credential As New NetworkCredential(GeneralCfg.ProxyLogin, GeneralCfg.ProxyPass)
                    Dim proxy As New WebProxy(GeneralCfg.ProxyServer, GeneralCfg.SmtpPort)
                    proxy.Credentials = Credential
                    oWS.Proxy = proxy
                End If

                s = oWS.HelloWorld()

                If Not String.IsNullOrEmpty(s) Then
                    Me.ActiveService = eActiveService.Facturak_Mx
                    Return Me.ActiveService
                End If
            End Using

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Sends the caller's DataTable to the selected endpoint's ValidateSATRequirementsWebService
    ''' operation and returns the table that comes back. The proxy is set the same way as in the
    ''' probe. When ActiveService is Ninguno, no call is made and Nothing is returned.
    ''' </summary>
    Public Function ValidateSATRequirementsWebService(ByVal eCFDDirection As CLS_ComprobanteInfo.eCFDDirection, ByVal sProcessedDirectory As String, ByVal ImportStatusCFD As FacturakService.eImportStatusCFD, ByVal dtCFDIn As DataTable) As DataTable
        Dim dt As DataTable = Nothing
        Try

            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1()
                        'Proxy
                        If (Not GeneralCfg Is Nothing AndAlso GeneralCfg.IsProxy) Then
                            Dim Credential As New NetworkCredential(GeneralCfg.ProxyLogin, GeneralCfg.ProxyPass)
                            Dim proxy As New WebProxy(GeneralCfg.ProxyServer, GeneralCfg.SmtpPort)
                            proxy.Credentials = Credential
                            oWS.Proxy = proxy
                        End If

                        dt = oWS.ValidateSATRequirementsWebService(eCFDDirection, sProcessedDirectory, ImportStatusCFD, dtCFDIn)
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1()
                        'Proxy
                        If (Not GeneralCfg Is Nothing AndAlso GeneralCfg.IsProxy) Then
                            Dim Credential As New NetworkCredential(GeneralCfg.ProxyLogin, GeneralCfg.ProxyPass)
                            Dim proxy As New WebProxy(GeneralCfg.ProxyServer, GeneralCfg.SmtpPort)
                            proxy.Credentials = Credential
                            oWS.Proxy = proxy
                        End If

                        dt = oWS.ValidateSATRequirementsWebService(eCFDDirection, sProcessedDirectory, ImportStatusCFD, dtCFDIn)
                    End Using
                Case eActiveService.Ninguno

            End Select

        Catch ex As Exception
            ' Any failure, including a proxy or SOAP error, is written to the console. It is then
            ' rethrown as a plain Exception that carries only the formatted text, so callers see
            ' the label followed by the original message.
            Dim msg As String = String.Format("CLS_LicenseService.ValidateSATRequirementsWebService: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Uses the same dispatch, proxy handling and error wrapping as
    ''' ValidateSATRequirementsWebService. The Facturak_Com_Mx branch calls the remote
    ''' ValidateSATRequirementsDetallado operation. Returns Nothing when no service is selected.
    ''' </summary>
    Public Function ValidateSATRequirementsDetallado(ByVal eCFDDirection As CLS_ComprobanteInfo.eCFDDirection, ByVal sProcessedDirectory As String, ByVal ImportStatusCFD As FacturakService.eImportStatusCFD, ByVal dtCFDIn As DataTable) As DataTable
        Dim dt As DataTable = Nothing
        Try

            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1()
                        'Proxy
                        If (Not GeneralCfg Is Nothing AndAlso GeneralCfg.IsProxy) Then
                            Dim Credential As New NetworkCredential(GeneralCfg.ProxyLogin, GeneralCfg.ProxyPass)
                            Dim proxy As New WebProxy(GeneralCfg.ProxyServer, GeneralCfg.SmtpPort)
                            proxy.Credentials = Credential
                            oWS.Proxy = proxy
                        End If

                        dt = oWS.ValidateSATRequirementsDetallado(eCFDDirection, sProcessedDirectory, ImportStatusCFD, dtCFDIn)
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1()
                        'Proxy
                        If (Not GeneralCfg Is Nothing AndAlso GeneralCfg.IsProxy) Then
                            Dim Credential As New NetworkCredential(GeneralCfg.ProxyLogin, GeneralCfg.ProxyPass)
                            Dim proxy As New WebProxy(GeneralCfg.ProxyServer, GeneralCfg.SmtpPort)
                            proxy.Credentials = Credential
                            oWS.Proxy = proxy
                        End If

                        dt = oWS.ValidateSATRequirementsWebService(eCFDDirection, sProcessedDirectory, ImportStatusCFD, dtCFDIn)
                    End Using
                Case eActiveService.Ninguno

            End Select

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_LicenseService.ValidateSATRequirementsWebService: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Asks the selected endpoint about a request identified by program, id and RFC. Unlike the
    ''' validation methods, it sets no proxy on the client. With Ninguno the Select falls through
    ''' and the function ends without Return, which gives False.
    ''' </summary>
    Public Function ExistRequest(ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal RFC As String) As Boolean
        Try
            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1
                        Return oWS.ExistRequest(ProgramSec, IdSec, RFC)
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1
                        Return oWS.ExistRequest(ProgramSec, IdSec, RFC)
                    End Using
                Case eActiveService.Ninguno

            End Select

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_LicenseService.ExistRequest: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Uploads a report file's bytes with its metadata and returns the integer the endpoint
    ''' reports. ProjectId and IdSec arrive as strings and are converted with CInt before the call,
    ''' so "42" becomes 42. A non-numeric string makes CInt throw, and the Catch turns that into the
    ''' labelled exception. Returns 0 when no service is selected.
    ''' </summary>
    Public Function UploadRPTFile(ByVal serialKey As String, ByVal ProjectId As String, ByVal RFC As String, ByVal fileName As String, ByVal eMail As String, ByVal comment As String, ByVal file() As Byte, ByVal ProgramSec As String, ByVal IdSec As String) As Integer
        Try
            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1
                        Return oWS.UploadRPTFile(serialKey, CInt(ProjectId), RFC, fileName, eMail, comment, file, ProgramSec, CInt(IdSec))
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1
                        Return oWS.UploadRPTFile(serialKey, CInt(ProjectId), RFC, fileName, eMail, comment, file, ProgramSec, CInt(IdSec))
                    End Using
                Case eActiveService.Ninguno

            End Select

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_LicenseService.UploadRPTFile: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

    ''' <summary>
    ''' Returns the endpoint's integer for a request id. When ActiveService is Ninguno the function
    ''' ends without Return, so it gives 0.
    ''' </summary>
    Public Function GetStatusForRequest(ByVal idRequest As Integer) As Integer
        Try
            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1
                        Return oWS.GetStatusForRequest(idRequest)
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1
                        Return oWS.GetStatusForRequest(idRequest)
                    End Using
                Case eActiveService.Ninguno

            End Select

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_LicenseService.GetStatusForRequest: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Returns whatever object the selected endpoint sends back, typed as Object so one signature
    ''' covers both client types. Gives Nothing when no service is selected.
    ''' </summary>
    Public Function GetReportInfo(ByVal idRequest As Integer) As Object
        Try
            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1
                        Return oWS.GetReportInfo(idRequest)
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1
                        Return oWS.GetReportInfo(idRequest)
                    End Using
                Case eActiveService.Ninguno

            End Select

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_LicenseService.GetReportInfo: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Passes the issuer RFC, approval number and year, series and folio to the selected endpoint
    ''' and returns its string answer unchanged. With Ninguno, the initial empty string is returned.
    ''' </summary>
    Public Function FoliosIsValid(ByVal emisorRFC As String, ByVal numAprobac As String, ByVal anioAprobac As String, ByVal serie As String, ByVal folio As String) As String
        Dim result As String = ""
        Try

            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1

                        result = oWS.FoliosIsValid(emisorRFC, numAprobac, anioAprobac, serie, folio)
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1
                        result = oWS.FoliosIsValid(emisorRFC, numAprobac, anioAprobac, serie, folio)
                    End Using
                Case eActiveService.Ninguno

            End Select

        Catch ex As Exception
            Dim msg As String = String.Format("CLS_LicenseService.FoliosIsValid: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Passes the RFC, certificate number and emission date to the selected endpoint and returns
    ''' its string answer. With Ninguno, the empty default is returned.
    ''' </summary>
    Public Function CertificateIsValid(ByVal emisorRFC As String, ByVal numCertificado As String, ByVal fechaEmisionCFD As DateTime) As String
        Try

            Dim result As String = ""
            Select Case (ActiveService)
                Case eActiveService.Facturak_Com_Mx
                    Using oWS As New FacturakService.Service1

                        result = oWS.CertificateIsValid(emisorRFC, numCertificado, fechaEmisionCFD)
                    End Using
                Case eActiveService.Facturak_Mx
                    Using oWS As New FacturakMxService.Service1
                        result = oWS.CertificateIsValid(emisorRFC, numCertificado, fechaEmisionCFD)
                    End Using
                Case eActiveService.Ninguno

            End Select

            Return result
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_LicenseService.CertificateIsValid: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Always uses the FacturakService client, whatever ActiveService holds, and returns the table
    ''' it sends for the RFC and date range.
    ''' </summary>
    Public Function GetCFDIsXFechas(ByVal EmisorRFC As String, ByVal FechaInicio As Date, ByVal FechaFin As Date) As DataTable
        Try
            Using oWS As New FacturakService.Service1
                Return oWS.GetCFDIsXFechas(EmisorRFC, FechaInicio, FechaFin)
            End Using
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_FacturakServiceProxy.GetCFDIsXFechas: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' Goes to the separate FacturakCFDIService client, independent of ActiveService, and returns
    ''' its Boolean answer for the RFC and UUID.
    ''' </summary>
    Public Function CancelaCFDI(ByVal EmisorRFC As String, ByVal UUID As String) As Boolean
        Try
            Using oWS As New FacturakCFDIService.Service
                Return oWS.CancelaCFDI(EmisorRFC, UUID)
            End Using
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_FacturakServiceProxy.CancelaCFDI: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    ''' <summary>
    ''' The parameter has no declared type, so it is converted with CStr before the call. Unlike the
    ''' other methods, any exception here is not rethrown; the method returns "-1" instead, so
    ''' callers must treat that value as failure.
    ''' </summary>
    Public Function GetPACByRFC(EmisorRFC) As String
        Try
            Using oWS As New FacturakCFDIService.Service
                Return oWS.GetPACByCFDI(CStr(EmisorRFC))
            End Using
        Catch ex As Exception
            Return "-1"
        End Try
    End Function

    ''' <summary>
    ''' Sends a greeting call to the FacturakCFDIService client. It is not part of the
    ''' FacturakServiceActive probe and leaves ActiveService unchanged.
    ''' </summary>
    Public Function HellowWorldCFDI() As String

        Try
            Using oWS As New FacturakCFDIService.Service
                Return oWS.HelloWorld()
            End Using
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_FacturakServiceProxy.CancelaCFDI: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Function

    ''' <summary>
    ''' Keeps the loaded configuration only when its connection string is non-empty. ActiveService
    ''' is not set here, so a new instance must be probed or assigned before dispatching calls do
    ''' anything.
    ''' </summary>
    Sub New()
        Dim config As New CLS_ClientConfiguration

        If (Not String.IsNullOrEmpty(config.ConnectionString)) Then
            Me.GeneralCfg = config.GetConfig()
        End If
    End Sub

End Class
End Namespace
