Imports System.Data.SqlClient
Imports LORVAVEX.PROCNASA.DataAccess
Imports Xunit

Public Class SqlHelperTests

    <Fact>
    Public Sub RoundTrip_InsertSelectUpdateWithParameters_AndRolledBackTransaction()
        Dim cs As String = StandInConnection()
        ' A GUID in "N" format is 32 hex digits with no dashes, so "PN_" plus the first 12 gives a
        ' 15-character table name that is new on each run.
        Dim table As String = "PN_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' Identifiers cannot be SQL parameters, so the table name goes into the text while the
        ' values below go as parameters.
        SqlHelper.ExecuteNonQuery(String.Format("CREATE TABLE {0} (ID int NOT NULL, NOMBRE nvarchar(50) NULL, IMPORTE decimal(18,2) NULL)", table), cs)

        ' The apostrophe in O'Brien shows that values travel as parameters, not as spliced text.
        Dim inserted = SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} (ID, NOMBRE, IMPORTE) VALUES (@ID, @NOMBRE, @IMPORTE)", table), cs,
                                                 New SqlParameter("@ID", 1), New SqlParameter("@NOMBRE", "O'Brien"), New SqlParameter("@IMPORTE", 10.5D))
        Assert.Equal(1, inserted)
        SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET IMPORTE = @IMPORTE WHERE ID = @ID", table), cs,
                                  New SqlParameter("@IMPORTE", 12.25D), New SqlParameter("@ID", 1))

        Dim dt = SqlHelper.ExecuteDatatable(String.Format("SELECT ID, NOMBRE, IMPORTE FROM {0} WHERE NOMBRE = @NOMBRE", table), cs, New SqlParameter("@NOMBRE", "O'Brien"))
        Assert.Equal(1, dt.Rows.Count)
        ' Reading 12.25 rather than 10.5 shows that the UPDATE reached the row the SELECT finds by
        ' name.
        Assert.Equal(12.25D, Convert.ToDecimal(dt.Rows(0)("IMPORTE")))

        Using cn As New SqlConnection(cs)
            cn.Open()
            Using tx = cn.BeginTransaction()
                ' This insert runs on the open connection inside its transaction, which is rolled
                ' back, so the count below stays 1.
                SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} (ID, NOMBRE) VALUES (2, 'x')", table), cn, tx, 0)
                tx.Rollback()
            End Using
        End Using
        Assert.Equal(1, Convert.ToInt32(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM {0}", table), cs)))
    End Sub

    <Fact>
    Public Sub VerifyDatabaseConnection_IsFalseWhenNothingListensOrNoStringIsGiven()
        ' Nothing listens on port 1 of loopback, and the 3-second ConnectTimeout keeps the failing
        ' check short.
        Dim cs = New SqlConnectionStringBuilder(SqlHelper.BuildSQLConnectionString("127.0.0.1,1", "sa", "x", "master")) With {.ConnectTimeout = 3}.ConnectionString
        Assert.False(SqlHelper.VerifyDatabaseConnection(cs))
        Assert.False(SqlHelper.VerifyDatabaseConnection(""))
        Assert.True(SqlHelper.VerifyDatabaseConnection(StandInConnection()))
    End Sub

End Class
