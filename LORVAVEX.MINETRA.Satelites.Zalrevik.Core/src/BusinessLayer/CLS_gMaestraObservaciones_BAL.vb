Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>The remarks of the vouchers an outside layout import brings (gMaestraObservaciones book), one record per UUID.</summary>
    Public Class CLS_gMaestraObservaciones_BAL
        Public Const BookName As String = "gMaestraObservaciones"

        Private Shared Function Table() As String
            Return VerifyHeaderBook(BookName, "Observaciones de comprobantes", {"UUID", "Observaciones1", "Observaciones2", "Observaciones3", "Observaciones4", "Observaciones5"})
        End Function

        ''' <summary>The record of the UUID (0 when it has none yet).</summary>
        Public Function GetObservacionesId(ByVal UUID As String, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Dim o = Transaction.ExecuteScalar(String.Format("SELECT MAX(NUM_DOC) FROM {0} WHERE NUM_DOC > 0 AND UUID = @u", Table()), {"@u"}, {UUID})
            Return If(o Is Nothing OrElse IsDBNull(o), 0, CInt(o))
        End Function

        ''' <summary>Saves the remarks: over record Id when it is set, else a new record; returns the record.</summary>
        Public Function Save(ByVal Info As CLS_gMaestraObservaciones_Info, ByVal Transaction As CLS_SqlCommandWithTransaction) As Integer
            Table()
            Dim values = {"UUID", "Observaciones1", "Observaciones2", "Observaciones3", "Observaciones4", "Observaciones5"}.
                Select(Function(n) New CLS_FieldValues(n, CallByName(Info, n, CallType.Get))).ToList()
            If Info.Id > 0 Then
                Functions.UpdateinBook(BookName, values, Transaction, Info.Id, Nothing)
            Else
                Info.Id = Functions.InsertinBook(BookName, values, Transaction, Nothing)
            End If
            Return Info.Id
        End Function
    End Class

End Namespace
