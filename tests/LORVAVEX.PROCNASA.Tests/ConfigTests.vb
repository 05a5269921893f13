Imports System.IO
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports Xunit

''' <summary>
''' Checks how CLS_Config99.Read parses lorvavex.sys in the folder given to its constructor. Keys
''' are matched regardless of case and surrounding spaces. A line starting with #, a blank line and
''' a line without = do not stop the read. WriteSettings puts the lines in a new temporary folder.
''' Read also fills GLOBAL.CONFIG_CORP, which the whole process shares.
''' </summary>
Public Class ConfigTests

    Private Shared Function WriteSettings(ParamArray lines() As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "procnasa-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllLines(Path.Combine(folder, "lorvavex.sys"), lines)
        Return folder
    End Function

    <Fact>
    Public Sub Read_TakesEachKeyFromTheSettingsFile()
        Dim folder = WriteSettings("# comment",
                                   "",
                                   "SystemConnectionString=Data Source=127.0.0.1,1433;Initial Catalog=Books;User ID=sa;Password=a=b;",
                                   "  estuderconnectionstring = Data Source=h;Initial Catalog=Est;",
                                   "PassConnectionString=Data Source=h;Initial Catalog=Pass;",
                                   "DbMinetraConnectionString=Data Source=h;Initial Catalog=Minetra;",
                                   "ProjectName=Demo",
                                   "LicenseSerial=",
                                   "line without equals sign")
        Dim config As New CLS_Config99("Lorvavex", folder)
        config.Read()

        ' The value runs from the first "=" to the end of the line, so connection strings keep theirs.
        Assert.Equal("Data Source=127.0.0.1,1433;Initial Catalog=Books;User ID=sa;Password=a=b;", config.SystemConnectionString)
        Assert.Equal("Data Source=h;Initial Catalog=Est;", config.EstuderConnectionString)
        Assert.Equal("Data Source=h;Initial Catalog=Pass;", config.PassConnectionString)
        Assert.Equal("Demo", config.ProjectName)
        ' An empty value after = gives an empty string. DbSystem has no key in the file, so it is
        ' empty as well.
        Assert.Equal("", config.LicenseSerial)
        Assert.Equal("", config.DbSystem)
        ' DbMinetraConnectionString goes to the module-wide CONFIG_CORP, not to this config
        ' object.
        Assert.Equal("Data Source=h;Initial Catalog=Minetra;", [GLOBAL].CONFIG_CORP.DbMinetraConnectionString)
    End Sub

    <Fact>
    Public Sub Read_WithoutSettingsFile_ThrowsNamingTheFile()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "procnasa-missing-" & Guid.NewGuid().ToString("N"))
        Dim config As New CLS_Config99("Lorvavex", folder)
        ' With no settings file, Read throws FileNotFoundException, and its message names
        ' lorvavex.sys.
        Dim ex = Assert.Throws(Of FileNotFoundException)(Sub() config.Read())
        Assert.Contains("lorvavex.sys", ex.Message)
    End Sub

End Class
