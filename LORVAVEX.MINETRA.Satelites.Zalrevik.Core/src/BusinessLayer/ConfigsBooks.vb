Namespace BusinessLayer

    ''' <summary>Creates a module book of header fields when it is missing; returns its header table.</summary>
    Friend Module ConfigsBooks
        ''' <summary>
        ''' Builds a template with one text field per name and runs CLS_BookStructure for the book
        ''' under module "Zalrevik". It returns the header table name CLS_MAESTRA gives for the
        ''' book, and callers use that name in their SQL.
        ''' </summary>
        Friend Function VerifyHeaderBook(ByVal BookName As String, ByVal Title As String, ByVal Fields As String()) As String
            Dim template As New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Version = "1"}
            ' Fields go down one column 20 apart: the first at Y 25, the second at 45. TabIndex
            ' takes the same numbers, so tab order follows screen order.
            Dim y As Integer = 5
            For Each name As String In Fields
                y += 20
                ' A field named "Mensaje" gets length 2000; every other field gets 500.
                template.Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = name, .Description = name, .FieldType = "TEXTO",
                    .Length = If(name = "Mensaje", 2000, 500), .SectionType = "E", .Coord_X = 5, .Coord_Y = y, .TabIndex = y, .Width = 200, .DefaultValue = ""})
            Next
            Dim book As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = "Zalrevik"}
            Call New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure("Zalrevik", book, Title, template).Execute()
            Return New CoreFoundation.eBook.DataLayer.CLS_MAESTRA().GetHeaderTableName(BookName)
        End Function
    End Module

End Namespace
