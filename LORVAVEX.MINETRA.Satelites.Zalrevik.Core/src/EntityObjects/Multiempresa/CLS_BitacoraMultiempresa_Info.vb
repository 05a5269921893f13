' Models a multi-company run log. The header holds execution and termination times, the searched
' date range, an RFC, and counts of searched, failed and imported items, plus one detailsInfo row
' for each processed file. Column names sit in FieldName, with Details nested inside it for the
' row columns.
Namespace EntityObjects.Multiempresa
Public Class CLS_BitacoraMultiempresa_Info
    Public Class FieldName
        ''' <summary>
        ''' Both the header Id and the detail Id map to NUM_DOC, which is upper case here, unlike
        ''' Num_Doc in the other entity classes.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const FechaEjecucion As String = "FechaEjecucion"
        Public Const FechaTerminacion As String = "FechaTerminacion"
        Public Const FechaInicio As String = "FechaInicio"
        Public Const FechaFin As String = "FechaFin"
        Public Const RFC As String = "RFC"
        Public Const NumBuscados As String = "NumBuscados"
        Public Const NumError As String = "NumError"
        Public Const NumImportados As String = "NumImportados"
        Public Class Details
            Public Const Id As String = "NUM_DOC"
            Public Const UUID As String = "UUID"
            Public Const FechaCreacion As String = "FechaCreacion"
            Public Const RealizadoPor As String = "RealizadoPor"
            Public Const Archivo As String = "Archivo"
            Public Const RFCEmpresa As String = "RFCEmpresa"
            Public Const Status As String = "Status"
            Public Const Mensaje As String = "Mensaje"
        End Class
    End Class
    Public Class detailsInfo
        Public Property Id As Integer
        Public Property UUID As String
        Public Property FechaCreacion As Date
        Public Property RealizadoPor As String
        Public Property Archivo As String
        Public Property RFCEmpresa As String
        Public Property Status As String
        Public Property Mensaje As String

    End Class
    Public Property Id As Integer
    Public Property FechaEjecucion As Date
    Public Property FechaTerminacion As Date
    Public Property FechaInicio As Date
    Public Property FechaFin As Date
    Public Property RFC As String
    Public Property NumBuscados As Integer
    Public Property NumError As Integer
    Public Property NumImportados As Integer
    ''' <summary>
    ''' details is a public field, not a property, and starts as Nothing, so a caller must assign a
    ''' list before adding rows.
    ''' </summary>
    Public details As List(Of detailsInfo)
End Class
End Namespace
