Imports System.Globalization
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

' In the root namespace of Core: a namespace BusinessLayer.Funciones would hide PROCNASA.Funciones from the
' code of BusinessLayer that calls Funciones.sqlEscape (002 and 007 are one assembly here).
''' <summary>Helpers of the purchase-order module: button icons and the script that fills a book's detail.</summary>
Public Class CLS_Funciones

    ''' <summary>The icon file of a button (Name.png beside the program), or "" when it isn't there.</summary>
    Public Function GetResourceIcon_Path(ByVal Name As String) As String
        Dim path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Name & ".png")
        Return If(IO.File.Exists(path), path, "")
    End Function

    ''' <summary>
    ''' The INSERT statements that add the rows of the table as detail lines (NUM_REN 1, 2 …) of document Id
    ''' of the book: one statement a row, with the template's fields of that section that the table has.
    ''' The values are written as SQL literals (text quoted, numbers invariant, dates ISO). "" when there is
    ''' nothing to insert.
    ''' </summary>
    Public Function CreateScriptsTable(ByVal Table As DataTable, ByVal TemplateId As Integer, ByVal Section As String, ByVal Id As Integer, ByVal BookName As String) As String
        Dim detailTable As String = New CLS_MAESTRA().GetDetailTableName(BookName)
        If String.IsNullOrEmpty(detailTable) OrElse Table Is Nothing OrElse Table.Rows.Count = 0 Then Return ""
        Dim fields = CLS_Template_Field_Collection.getTemplateFields(TemplateId, Section).Where(Function(f) Table.Columns.Contains(f.FieldName)).ToList()
        Dim script As New Text.StringBuilder
        Dim ren As Integer = 0
        For Each row As DataRow In Table.Rows
            ren += 1
            script.AppendFormat("INSERT INTO {0} (NUM_DOC, NUM_REN{1}) VALUES ({2}, {3}{4});", detailTable,
                                String.Concat(fields.Select(Function(f) ", " & f.FieldName)), Id, ren,
                                String.Concat(fields.Select(Function(f) ", " & Literal(row(f.FieldName))))).AppendLine()
        Next
        Return script.ToString
    End Function

    Private Shared Function Literal(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return "NULL"
        If TypeOf Value Is Date Then Return "'" & CDate(Value).ToString("s") & "'"
        If TypeOf Value Is Boolean Then Return If(CBool(Value), "1", "0")
        If TypeOf Value Is Decimal OrElse TypeOf Value Is Double OrElse TypeOf Value Is Single OrElse TypeOf Value Is Integer OrElse TypeOf Value Is Long OrElse TypeOf Value Is Short Then
            Return Convert.ToString(Value, CultureInfo.InvariantCulture)
        End If
        Return "'" & Value.ToString.Replace("'", "''") & "'"
    End Function

End Class
