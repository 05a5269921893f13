Namespace EntityObjects
''' <summary>
''' A value type, so assigning or passing it copies all three members. The value is held as text,
''' and FieldType records which type to convert it to.
''' </summary>
Public Structure FieldValue

    ''' <summary>
    ''' Get or set FieldName.
    ''' </summary>
    Public Property FieldName As String

    ''' <summary>
    ''' Get or set FieldValue.
    ''' </summary>
    Public Property FieldValue As String

    ''' <summary>
    ''' Get or set FieldType
    ''' </summary>
    Public Property FieldType As Type

End Structure
End Namespace
