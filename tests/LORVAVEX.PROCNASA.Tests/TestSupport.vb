Imports System.Data.SqlClient
Imports Xunit

' The tests share LORVAVEX.PROCNASA.GLOBAL, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport

    ''' <summary>
    ''' The connection string of the SQL Server stand-in that the test run started (env var ZALREVIK_TEST_SQL),
    ''' with its database changed to database when one is given. Without it the test fails, it is not skipped.
    ''' </summary>
    Public Function StandInConnection(Optional database As String = Nothing) As String
        Dim cs As String = Environment.GetEnvironmentVariable("ZALREVIK_TEST_SQL")
        If String.IsNullOrWhiteSpace(cs) Then
            Assert.Fail("ZALREVIK_TEST_SQL is not set: start the SQL Server stand-in loaded with database/*.sql and set ZALREVIK_TEST_SQL to its connection string (tools/build-and-test.sh does both).")
        End If
        If database Is Nothing Then Return cs
        Return New SqlConnectionStringBuilder(cs) With {.InitialCatalog = database}.ConnectionString
    End Function

End Module
