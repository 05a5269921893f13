Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The headers of the imported vouchers (gComprobante book), one for each gMaestra record.</summary>
    Public Class CLS_gComprobanteBAL

        Public Property ConnectionString As String

        Private Function Dal() As CLS_gComprobanteDAL
            Return New CLS_gComprobanteDAL With {.ConnectionString = ConnectionString}
        End Function

        ''' <summary>Saves the header: a new record when its Id is 0, over record Id otherwise; returns its Id.</summary>
        Public Function Save(ByVal Info As CLS_gComprobanteInfo) As Integer
            If Info.Id > 0 Then
                Dal().Update(Info)
            Else
                Info.Id = Dal().Insert(Info)
            End If
            Return Info.Id
        End Function

        ''' <summary>Saves the header a layout (TXT / outside table) import built, which carries no XML; returns its record number.</summary>
        Public Function SaveLayout(ByVal Info As CLS_gComprobanteInfo) As Integer
            Return Save(Info)
        End Function

        ''' <summary>The header of the gMaestra record IdgMaestra, or Nothing.</summary>
        Public Function GetEntityObject(ByVal IdgMaestra As Integer) As CLS_gComprobanteInfo
            Return Dal().GetWhere("IdgMaestra", IdgMaestra).FirstOrDefault()
        End Function

        ''' <summary>The XML of the voucher with that UUID ("" when there is none).</summary>
        Public Function GetGenericXML(ByVal UUID As String) As String
            Dim info = Dal().GetWhere("UUID", If(UUID, "").Trim.ToUpper).FirstOrDefault()
            Return If(info Is Nothing, "", info.XML)
        End Function

    End Class

End Namespace
