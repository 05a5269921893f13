Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace eBOOK
    ''' <summary>Finds a book's name and visible fields from its id or from one of its views (templates).</summary>
    Friend Module CLS_BookLookup

        Public Function GetBookName(ByVal BookId As Integer) As String
            Dim help As DataTable = (New CLS_Book()).GetSimpleHelpTable()
            For Each r As DataRow In help.Rows
                If CInt(r("Id")) = BookId Then Return CStr(r("Name"))
            Next
            Throw New Exception(String.Format("No existe el book {0}", BookId))
        End Function

        ''' <summary>The template's fields the screens show (not hidden), in tab order.</summary>
        Public Function VisibleFields(ByVal TemplateId As Integer) As List(Of CLS_Template_Fields)
            If TemplateId <= 0 Then Return New List(Of CLS_Template_Fields)
            Dim template As New CLS_Template(TemplateId)
            Return template.Fields.Cast(Of CLS_Template_Fields)().Where(Function(f) Not f.Hide).OrderBy(Function(f) f.TabIndex).ToList()
        End Function

    End Module
End Namespace
