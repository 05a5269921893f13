' The dashboard's definition that WinForms.eBOOK.CLS_DashboardReal reads
' (dbDASHBOARDS: ID, NAME, DESCRIPTION, REPORTID — the report whose rows the dashboard charts).
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.EntityObjects.InternalBooks

    Public Class CLS_DashboardInfo
        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property ReportId As Integer
    End Class

End Namespace

Namespace eBook.BusinessLayer.InternalBooks

    Partial Public Class CLS_DashboardBAL

        ''' <summary>The dashboard of that id, or Nothing.</summary>
        Public Function GetDashboard(ByVal Id As Integer) As CLS_DashboardInfo
            Dim dt = DB.Table(ConnectionString, "SELECT * FROM dbDASHBOARDS WHERE ID = @id", DB.P("@id", Id))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r = dt.Rows(0)
            Return New CLS_DashboardInfo With {.Id = DB.Int(r("ID")), .Name = DB.Str(r("NAME")), .Description = DB.Str(r("DESCRIPTION")), .ReportId = DB.Int(r("REPORTID"))}
        End Function

    End Class

End Namespace
