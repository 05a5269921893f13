Namespace eBook.EntityObjects

    ''' <summary>The saved layout (XML) of a control of a form; ExtraKey tells apart the instances (e.g. the subset id).</summary>
    Public Class CLS_eControlLayout_Info
        Public Property Id As Integer
        Public Property FormName As String
        Public Property LayoutName As String
        Public Property ExtraKey As Integer
        Public Property LayoutXml As String
    End Class

End Namespace

Namespace eBook.BusinessLayer

    ''' <summary>The default layouts of the controls (dbCONTROL_LAYOUTS), one per form, control and key.</summary>
    Public Class CLS_eControlLayout_BAL
        Inherits Common.DataLayer.CLS_BaseDataObject

        ''' <summary>The stored layout, or Nothing.</summary>
        Public Function GetDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As Integer) As EntityObjects.CLS_eControlLayout_Info
            Dim dt = DB.Table(ConnectionString, "SELECT * FROM dbCONTROL_LAYOUTS WHERE FORMNAME = @f AND LAYOUTNAME = @l AND EXTRAKEY = @k", DB.P("@f", FormName, "@l", LayoutName, "@k", ExtraKey))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r = dt.Rows(0)
            Return New EntityObjects.CLS_eControlLayout_Info With {.Id = DB.Int(r("ID")), .FormName = DB.Str(r("FORMNAME")), .LayoutName = DB.Str(r("LAYOUTNAME")), .ExtraKey = DB.Int(r("EXTRAKEY")), .LayoutXml = DB.Str(r("LAYOUTXML"))}
        End Function

        ''' <summary>Writes the layout over the one of the same form, control and key (or adds it).</summary>
        Public Function SaveDefaultLayout(ByVal Layout As EntityObjects.CLS_eControlLayout_Info) As Integer
            Dim pars = DB.P("@f", Layout.FormName, "@l", Layout.LayoutName, "@k", Layout.ExtraKey, "@x", Layout.LayoutXml)
            If DB.NonQuery(ConnectionString, "UPDATE dbCONTROL_LAYOUTS SET LAYOUTXML = @x WHERE FORMNAME = @f AND LAYOUTNAME = @l AND EXTRAKEY = @k", pars) = 0 Then
                Layout.Id = DB.Insert(ConnectionString, "INSERT INTO dbCONTROL_LAYOUTS (FORMNAME, LAYOUTNAME, EXTRAKEY, LAYOUTXML) VALUES (@f, @l, @k, @x)", pars)
            End If
            Return Layout.Id
        End Function

    End Class

End Namespace
