Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports Xunit

' The tests share LORVAVEX.PROCNASA.GLOBAL, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport

    ''' <summary>
    ''' Points GLOBAL.CONFIG at the system database (ZalrevikSys) of the SQL Server stand-in that the test run
    ''' started (env var ZALREVIK_TEST_SQL, loaded with database/*.sql). Without it the test fails.
    ''' </summary>
    Public Function UseStandIn() As String
        Dim cs As String = Environment.GetEnvironmentVariable("ZALREVIK_TEST_SQL")
        If String.IsNullOrWhiteSpace(cs) Then
            Assert.Fail("ZALREVIK_TEST_SQL is not set: start the SQL Server stand-in loaded with database/*.sql and set ZALREVIK_TEST_SQL to its connection string.")
        End If
        Dim sys = New SqlConnectionStringBuilder(cs) With {.InitialCatalog = "ZalrevikSys"}.ConnectionString
        LORVAVEX.PROCNASA.GLOBAL.CONFIG = New LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99 With {.SystemConnectionString = sys,
            .EstuderConnectionString = New SqlConnectionStringBuilder(cs) With {.InitialCatalog = "Estuder"}.ConnectionString}
        Return sys
    End Function

    Public Function Field(ByVal Name As String, ByVal Type As String, ByVal Length As Integer, Optional ByVal Section As String = "E") As CLS_Template_Fields
        Return New CLS_Template_Fields With {.FieldName = Name, .Description = Name, .FieldType = Type, .Length = Length, .SectionType = Section}
    End Function

    ''' <summary>Creates a book of its own for one test (a new name each run): Clave text, Importe number, and a detail Linea.</summary>
    Public Function NewBook(ByRef bookStructure As CLS_BookStructure) As CLS_BookInfo
        Dim name = "TST_" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim template As New CLS_Template With {.Description = name, .Version = "1"}
        template.Fields.Add(Field("Clave", "TEXTO", 20))
        template.Fields.Add(Field("Importe", "NUMERO", 0))
        template.Fields.Add(Field("Linea", "TEXTO", 50, "D"))
        bookStructure = New CLS_BookStructure("Tests", New CLS_BookInfo With {.Name = name, .Description = name, .IsForModule = True, .ModuleName = "Tests"}, "Book de prueba", template)
        Assert.Equal(1, bookStructure.Execute())
        Return New CLS_Book().GetBook(name)
    End Function

End Module
