Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace DataLayer

    ''' <summary>Reads and writes the log entries of the gBitacora book.</summary>
    Public Class CLS_BitacoraDAL
        Inherits CLS_BaseDataObject

        Public Const BookName As String = "gBitacora"

        ''' <summary>Adds the entry as a new row of the book and returns its number.</summary>
        Public Function Insert(ByVal Info As CLS_BitacoraInfo) As Integer
            ' Each entry is one header row of ten fields with no detail rows.
            Dim values As New List(Of CLS_FieldValues)
            With Info
                values.Add(New CLS_FieldValues("IdgMaestra", .IdgMaestra, ModEnums.FieldType.Numeric))
                values.Add(New CLS_FieldValues("Evento", .Evento, ModEnums.FieldType.String))
                ' Both dates are stored as text in the sortable "s" form (yyyy-MM-ddTHH:mm:ss), so
                ' text order matches date order.
                values.Add(New CLS_FieldValues("FechaDeEvento", .FechaDeEvento.ToString("s"), ModEnums.FieldType.String))
                values.Add(New CLS_FieldValues("FechaImportacion", .FechaImportacion.ToString("s"), ModEnums.FieldType.String))
                values.Add(New CLS_FieldValues("FileName", .FileName, ModEnums.FieldType.String))
                values.Add(New CLS_FieldValues("FullFileName", .FullFileName, ModEnums.FieldType.String))
                values.Add(New CLS_FieldValues("Origen", .Origen, ModEnums.FieldType.String))
                values.Add(New CLS_FieldValues("XML", .XML, ModEnums.FieldType.String))
                values.Add(New CLS_FieldValues("Message", .Message, ModEnums.FieldType.String))
                values.Add(New CLS_FieldValues("Usuario", .Usuario, ModEnums.FieldType.String))
            End With
            ' ConnectionString comes from the CLS_BaseDataObject base class; the new row's number
            ' is returned.
            Return Functions.InsertinBook(BookName, values, Nothing, ConnectionString)
        End Function

    End Class

End Namespace
