' What 006's CLS_MenuOption (option EXPORTARPDFPAGOS) calls on Core.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_gMaestraBAL
        ''' <summary>The voucher's output file name in the default format ([RFCRECEPTOR]_[SERIE][FOLIO]).</summary>
        Public Function GetMaestraOutputFileName(ByVal Info As CLS_gMaestraInfo) As String
            Return GetMaestraOutputFileName(Info, String.Empty)
        End Function
    End Class

End Namespace
