Imports System.IO

Namespace BusinessLayer

    ''' <summary>
    ''' The settings of a project, read from the settings file "lorvavex.sys" in a folder: plain text,
    ''' one "Key=Value" a line; blank lines and lines starting with # or ; are skipped, keys are not
    ''' case-sensitive. Keys: SystemConnectionString, EstuderConnectionString, PassConnectionString,
    ''' DbMinetraConnectionString, DbSystem, DbEstuder, DbPass, ProjectName, ProjectCode, LicenseSerial,
    ''' LicenseObjectId. Other keys are kept and reached through Setting(key).
    ''' </summary>
    Partial Public Class CLS_Config99

        Public Const SettingsFileName As String = "lorvavex.sys"

        Private ReadOnly _values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Property Name As String = String.Empty
        Public Property Folder As String = String.Empty

        Public Property SystemConnectionString As String = String.Empty
        Public Property EstuderConnectionString As String = String.Empty
        Public Property PassConnectionString As String = String.Empty
        Public Property DbSystem As String = String.Empty
        Public Property DbEstuder As String = String.Empty
        Public Property DbPass As String = String.Empty
        Public Property ProjectName As String = String.Empty
        Public Property ProjectCode As String = String.Empty
        Public Property LicenseSerial As String = String.Empty
        Public Property LicenseObjectId As String = String.Empty

        ''' <summary>Connection strings in use (books, system/Estuder, passwords); the callers copy them after Read.</summary>
        Public Property CONN_STRING_BOOK As String = String.Empty
        Public Property CONN_STRING_SIST As String = String.Empty
        Public Property CONN_STRING_PASS As String = String.Empty
        ''' <summary>Key of the running system (the program's SystemName).</summary>
        Public Property CLAVE_SISTEMA As String = String.Empty

        ''' <summary>The SQL user of SystemConnectionString ("" when it has none).</summary>
        Public ReadOnly Property Username As String
            Get
                Return SystemConnection().UserID
            End Get
        End Property

        ''' <summary>The SQL password of SystemConnectionString ("" when it has none).</summary>
        Public ReadOnly Property Password As String
            Get
                Return SystemConnection().Password
            End Get
        End Property

        Private Function SystemConnection() As System.Data.SqlClient.SqlConnectionStringBuilder
            Return New System.Data.SqlClient.SqlConnectionStringBuilder(If(SystemConnectionString, String.Empty))
        End Function

        Public Sub New()
        End Sub

        Public Sub New(name As String, folder As String)
            Me.Name = name
            Me.Folder = folder
        End Sub

        ''' <summary>Full path of the settings file this object reads.</summary>
        Public ReadOnly Property FileName As String
            Get
                Return Path.Combine(If(Folder, String.Empty), SettingsFileName)
            End Get
        End Property

        ''' <summary>
        ''' Reads the settings file. A missing file throws FileNotFoundException naming it. The Minetra
        ''' connection string goes to GLOBAL.CONFIG_CORP.
        ''' </summary>
        Public Sub Read()
            If Not File.Exists(FileName) Then Throw New FileNotFoundException(String.Format("No existe el archivo de configuración {0}", FileName), FileName)
            _values.Clear()
            For Each rawLine As String In File.ReadAllLines(FileName)
                Dim line As String = rawLine.Trim()
                If line.Length = 0 OrElse line.StartsWith("#") OrElse line.StartsWith(";") Then Continue For
                Dim pos As Integer = line.IndexOf("="c)
                If pos <= 0 Then Continue For
                _values(line.Substring(0, pos).Trim()) = line.Substring(pos + 1).Trim()
            Next
            SystemConnectionString = Setting("SystemConnectionString")
            EstuderConnectionString = Setting("EstuderConnectionString")
            PassConnectionString = Setting("PassConnectionString")
            DbSystem = Setting("DbSystem")
            DbEstuder = Setting("DbEstuder")
            DbPass = Setting("DbPass")
            ProjectName = Setting("ProjectName")
            ProjectCode = Setting("ProjectCode")
            LicenseSerial = Setting("LicenseSerial")
            LicenseObjectId = Setting("LicenseObjectId")
            If [GLOBAL].CONFIG_CORP Is Nothing Then [GLOBAL].CONFIG_CORP = New CLS_ConfigCorp
            [GLOBAL].CONFIG_CORP.DbMinetraConnectionString = Setting("DbMinetraConnectionString")
        End Sub

        ''' <summary>The value of a key of the settings file, or "" when the file has no such key.</summary>
        Public Function Setting(key As String) As String
            Dim value As String = Nothing
            Return If(_values.TryGetValue(key, value), value, String.Empty)
        End Function

    End Class

    ''' <summary>Corporate settings shared by the projects of one installation.</summary>
    Public Class CLS_ConfigCorp
        Public Property DbMinetraConnectionString As String = String.Empty
    End Class

End Namespace
