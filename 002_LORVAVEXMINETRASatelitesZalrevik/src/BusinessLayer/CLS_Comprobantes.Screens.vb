' What the imported-vouchers screens of 006 (CfdiImportForm, ZalrevikImportForm, AnnualSummaryForm) call on Core.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Net
Imports System.Xml
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace EntityObjects

    Partial Public Class CLS_AgrupacionesInfo
        ''' <summary>The group's record number (as the monthly screens name it).</summary>
        Public ReadOnly Property IDAgrupacion As Integer
            Get
                Return Id
            End Get
        End Property

        ''' <summary>The origin as a number: 1 Clientes, 2 Proveedores, 3 Recibos de Nómina, 0 any other.</summary>
        Public ReadOnly Property IDOrigen As Integer
            Get
                Return Array.IndexOf(New String() {"Clientes", "Proveedores", "Recibos de Nómina"}, If(Origen, "").Trim) + 1
            End Get
        End Property
    End Class

End Namespace

Namespace BusinessLayer

    ''' <summary>Kinds of entry of the log (bitácora).</summary>
    Public Enum ETipoBitacora
        Informacion = 0
    End Enum

    Partial Public Class CLS_IoXMLBAL
        ''' <summary>The Addenda element of the voucher's XML (a child of its root), or Nothing when it has none.</summary>
        Public Function GetAddendaNode(ByVal XML As String) As XmlNode
            Dim doc As New XmlDocument
            doc.LoadXml(XML)
            Return doc.DocumentElement.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(e) e.LocalName = "Addenda")
        End Function
    End Class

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

    ''' <summary>The credentials of the certification provider (PAC), kept in the web-service configuration (gConfiguracionWS).</summary>
    Public Class CLS_PAC_BAL
        Public Class CLS_PAC_Info
            Public Property Id As Integer
            Public Property Username As String = ""
            Public Property Password As String = ""
        End Class

        ''' <summary>The user and password of provider Id (2: Comercio Digital) as the web-service configuration holds them.</summary>
        Public Shared Function GetPacCredentials(ByVal Id As Integer) As CLS_PAC_Info
            Dim ws = New CLS_gConfiguracionWS_BAL().GetEntityObject()
            Return New CLS_PAC_Info With {.Id = Id, .Username = If(ws.UserName, ""), .Password = If(ws.Password, "")}
        End Function
    End Class

    ''' <summary>The project's accounting database (Espirit) that the vouchers are exported to.</summary>
    Public Class CLS_ExportarEspirit_BAL
        ''' <summary>True when the database of the connection string can be opened.</summary>
        Public Function VerificaConexionEspirit(ByVal StringConexionEspirit As String) As Boolean
            Try
                Using cn As New SqlConnection(StringConexionEspirit)
                    cn.Open()
                    Return True
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>True when the database has no tables yet.</summary>
        Public Function CompruebaBaseVaciaEspirit(ByVal StringConexionEspirit As String) As Boolean
            Using cn As New SqlConnection(StringConexionEspirit)
                cn.Open()
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE'", cn)
                    Return CInt(cmd.ExecuteScalar()) = 0
                End Using
            End Using
        End Function
    End Class

End Namespace
