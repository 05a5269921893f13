Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace DataLayer

    ''' <summary>
    ''' Reads and writes the voucher headers of the gComprobante book. Its columns are the properties of
    ''' CLS_gComprobanteInfo (all but Id, which is NUM_DOC).
    ''' </summary>
    Public Class CLS_gComprobanteDAL
        Inherits CLS_BaseDataObject

        Public Const BookName As String = "gComprobante"
        ''' <summary>The name the bulk import gives the book's detail rows (its concept lines).</summary>
        Public Const BookDetailName As String = "gComprobanteDET"

        ''' <summary>The columns: every property but Id, in declaration order.</summary>
        Public Shared ReadOnly Property Columns As PropertyInfo()
            Get
                Return GetType(CLS_gComprobanteInfo).GetProperties().Where(Function(p) p.Name <> "Id" AndAlso p.Name <> "Detalle").ToArray()
            End Get
        End Property

        Private Shared Function Value(ByVal p As PropertyInfo, ByVal Info As CLS_gComprobanteInfo) As CLS_FieldValues
            Dim v As Object = p.GetValue(Info, Nothing)
            If TypeOf v Is Date Then Return New CLS_FieldValues(p.Name, If(CDate(v) = Date.MinValue, Nothing, CDate(v).ToString("s")), ModEnums.FieldType.String)
            If TypeOf v Is String Then Return New CLS_FieldValues(p.Name, v, ModEnums.FieldType.String)
            Return New CLS_FieldValues(p.Name, v, ModEnums.FieldType.Numeric)
        End Function

        ''' <summary>Writes a new header with its concept lines (Detalle) as the book's detail; returns its record number.</summary>
        Public Function Insert(ByVal Info As CLS_gComprobanteInfo) As Integer
            Dim lines = If(Info.Detalle, New List(Of CLS_gComprobanteDetalleInfo)).Select(Function(d) GetType(CLS_gComprobanteDetalleInfo).GetProperties().Select(
                Function(p) New CLS_FieldValues(p.Name, p.GetValue(d, Nothing), If(p.PropertyType Is GetType(String), ModEnums.FieldType.String, ModEnums.FieldType.Numeric))).ToList()).ToList()
            Return Functions.InsertinBook(BookName, Columns.Select(Function(p) Value(p, Info)).ToList(), lines, ConnectionString)
        End Function

        Public Function Update(ByVal Info As CLS_gComprobanteInfo) As Integer
            Return Functions.UpdateinBook(BookName, Columns.Select(Function(p) Value(p, Info)).ToList(), Nothing, Info.Id, ConnectionString)
        End Function

        ''' <summary>The active headers whose column equals the value.</summary>
        Public Function GetWhere(ByVal Column As String, ByVal Value As Object) As List(Of CLS_gComprobanteInfo)
            Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            Dim dt = ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND {1} = @v ORDER BY NUM_DOC", table, Column), {"@v"}, {Value})
            Return dt.Rows.Cast(Of DataRow).Select(AddressOf GetEntityObject).ToList()
        End Function

        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_gComprobanteInfo
            Dim info As New CLS_gComprobanteInfo With {.Id = CInt(Row("NUM_DOC"))}
            For Each p In Columns
                If Not Row.Table.Columns.Contains(p.Name) OrElse IsDBNull(Row(p.Name)) Then Continue For
                Dim v As Object = Row(p.Name)
                If p.PropertyType Is GetType(Boolean) Then
                    p.SetValue(info, CDec(v) <> 0, Nothing)
                Else
                    p.SetValue(info, Convert.ChangeType(v, p.PropertyType), Nothing)
                End If
            Next
            Return info
        End Function

    End Class

End Namespace
