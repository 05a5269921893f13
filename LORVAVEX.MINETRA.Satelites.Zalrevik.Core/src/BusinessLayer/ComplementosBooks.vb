Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace BusinessLayer

    ''' <summary>Writes a record into a book by name: the simple properties of the object (all but Id) are its columns.</summary>
    Friend Module ComplementosBooks
        ''' <summary>
        ''' Builds one column value per public property of Item by reflection, then inserts it with
        ''' no transaction. Id is skipped because the book assigns the record number, and indexers
        ''' are skipped because they cannot be read without arguments. Returns whatever InsertinBook
        ''' returns.
        ''' </summary>
        Friend Function InsertObject(ByVal BookName As String, ByVal Item As Object, ByVal ConnectionString As String) As Integer
            Dim values As New List(Of CLS_FieldValues)
            For Each p In Item.GetType().GetProperties()
                If p.Name = "Id" OrElse p.GetIndexParameters().Length > 0 Then Continue For
                Dim v = p.GetValue(Item, Nothing)
                ' A String property holding Nothing fails this test and is not a value type, so it
                ' is not written at all.
                If TypeOf v Is String Then
                    values.Add(New CLS_FieldValues(p.Name, v, ModEnums.FieldType.String))
                ElseIf TypeOf v Is Date Then
                    ' A date is written as text in the sortable "s" form (yyyy-MM-ddTHH:mm:ss). An
                    ' unset date (Date.MinValue) is written as Nothing instead of year 1.
                    values.Add(New CLS_FieldValues(p.Name, If(CDate(v) = Date.MinValue, Nothing, CDate(v).ToString("s")), ModEnums.FieldType.String))
                ElseIf p.PropertyType.IsValueType Then
                    ' Booleans become 1 or 0. Other value types, such as numbers and enums, pass
                    ' unchanged as numeric values.
                    values.Add(New CLS_FieldValues(p.Name, If(TypeOf v Is Boolean, If(CBool(v), 1, 0), v), ModEnums.FieldType.Numeric))
                End If
            Next
            Return Functions.InsertinBook(BookName, values, Nothing, ConnectionString)
        End Function

        Friend Function Dbl(ByVal Text As String) As Double
            Return CLS_IoXMLBAL.Amount(Text)
        End Function
    End Module

End Namespace
