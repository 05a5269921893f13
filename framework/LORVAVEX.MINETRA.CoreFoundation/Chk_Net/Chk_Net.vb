Imports System.IO
Imports System.Net
Imports System.Xml.Serialization

Namespace CHK_NET.EntityObjects

    ''' <summary>A project (contract) of the installation: its databases and its license.</summary>
    Public Class CLS_ProjectInfo
        Public Property Id As Integer
        Public Property ProjectId As String
        Public Property Nombre As String
        Public Property RFC As String
        Public Property ConfigurationName As String
        Public Property EbookServer As String
        Public Property EbookDatabase As String
        Public Property EbookUser As String
        Public Property EbookPassword As String
        Public Property EstuderServer As String
        Public Property EstuderDatabase As String
        Public Property EstuderUser As String
        Public Property EstuderPassword As String
        Public Property PasswordServer As String
        Public Property PasswordDatabase As String
        Public Property PasswordUser As String
        Public Property PasswordPassword As String
        Public Property LicenseSerial As String
        Public Property LicenseObjectId As String
    End Class

    ''' <summary>A satellite product the license lets the installation use.</summary>
    Public Class CLS_ProductoSatelliteInfo
        Public Property Name As String
        Public Property Description As String
        Public Property Version As String
        Public Property URL As String
    End Class

End Namespace

Namespace Chk_Net.BusinessLayer

    ''' <summary>The projects registered on this machine: Projects.sys (XML list of projects) in the working folder.</summary>
    Public Class CLS_Project

        Public Const ProjectsFileName As String = "Projects.sys"

        Public Property FileName As String = Path.Combine(Environment.CurrentDirectory, ProjectsFileName)

        ''' <summary>The projects of the file; Nothing when there is no file.</summary>
        Public Function DeserializeProjects() As List(Of CHK_NET.EntityObjects.CLS_ProjectInfo)
            If Not File.Exists(FileName) Then Return Nothing
            Using s = File.OpenRead(FileName)
                Return CType(New XmlSerializer(GetType(List(Of CHK_NET.EntityObjects.CLS_ProjectInfo))).Deserialize(s), List(Of CHK_NET.EntityObjects.CLS_ProjectInfo))
            End Using
        End Function

        Public Sub SerializeProjects(ByVal Projects As List(Of CHK_NET.EntityObjects.CLS_ProjectInfo))
            Using s = File.Create(FileName)
                Call New XmlSerializer(GetType(List(Of CHK_NET.EntityObjects.CLS_ProjectInfo))).Serialize(s, Projects)
            End Using
        End Sub

        ''' <summary>The project of that id in Projects.sys, or Nothing.</summary>
        Public Function GetProjectFromSys(ByVal Id As Integer) As CHK_NET.EntityObjects.CLS_ProjectInfo
            Dim l = DeserializeProjects()
            If l Is Nothing Then Return Nothing
            Return l.FirstOrDefault(Function(p) p.Id = Id)
        End Function

        ''' <summary>The settings of the project: its connection strings and databases.</summary>
        Public Function GetConnectionStringsObject(ByVal Project As CHK_NET.EntityObjects.CLS_ProjectInfo) As PROCNASA.BusinessLayer.CLS_Config99
            Dim cfg As New PROCNASA.BusinessLayer.CLS_Config99
            With cfg
                .ProjectName = Project.ConfigurationName
                .ProjectCode = Project.ProjectId
                .LicenseSerial = Project.LicenseSerial
                .LicenseObjectId = Project.LicenseObjectId
                .DbSystem = Project.EbookDatabase
                .DbEstuder = Project.EstuderDatabase
                .DbPass = Project.PasswordDatabase
                .SystemConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                .EstuderConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.EstuderServer, Project.EstuderUser, Project.EstuderPassword, Project.EstuderDatabase)
                .PassConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.PasswordServer, Project.PasswordUser, Project.PasswordPassword, Project.PasswordDatabase)
                .CONN_STRING_BOOK = .SystemConnectionString
                .CONN_STRING_SIST = .EstuderConnectionString
                .CONN_STRING_PASS = .PassConnectionString
            End With
            Return cfg
        End Function

    End Class

    ''' <summary>
    ''' Client of the license service, whose address is the setting LicenseServiceUrl of lorvavex.sys. The
    ''' service decides: a project or product is only taken from an answer it accepts; a refusal gives nothing.
    ''' </summary>
    Public Class CLS_LicenseServiceProxy

        Public Property Url As String

        Public Sub New()
            If PROCNASA.GLOBAL.CONFIG IsNot Nothing Then Url = PROCNASA.GLOBAL.CONFIG.Setting("LicenseServiceUrl")
        End Sub

        Private Function Ask(ByVal Operation As String, ByVal Values As Specialized.NameValueCollection) As String
            If String.IsNullOrEmpty(Url) Then Return Nothing
            Try
                Using wc As New WebClient
                    Return Text.Encoding.UTF8.GetString(wc.UploadValues(Url.TrimEnd("/"c) & "/" & Operation, Values))
                End Using
            Catch ex As WebException
                Return Nothing
            End Try
        End Function

        ''' <summary>Whether the service answers (and accepts) a request.</summary>
        Public Function LicenseServiceActive() As Boolean
            Return Ask("Active", New Specialized.NameValueCollection) IsNot Nothing
        End Function

        ''' <summary>The project as the service gives it for this installation's license; Nothing when it refuses.</summary>
        Public Function GetProject(ByVal ProjectId As Integer) As CHK_NET.EntityObjects.CLS_ProjectInfo
            Dim serial = If(PROCNASA.GLOBAL.CONFIG Is Nothing, String.Empty, PROCNASA.GLOBAL.CONFIG.LicenseSerial)
            Dim answer = Ask("GetProject", New Specialized.NameValueCollection From {{"ProjectId", CStr(ProjectId)}, {"LicenseSerial", serial}})
            If String.IsNullOrEmpty(answer) Then Return Nothing
            Using r As New StringReader(answer)
                Return CType(New XmlSerializer(GetType(CHK_NET.EntityObjects.CLS_ProjectInfo)).Deserialize(r), CHK_NET.EntityObjects.CLS_ProjectInfo)
            End Using
        End Function

    End Class

End Namespace
