Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The taxes transferred by the vouchers.</summary>
    Public Class CLS_gTrasladosBAL

        Public Property ConnectionString As String

        ''' <summary>Adds the tax (Id 0) or saves over record Id; returns its Id.</summary>
        Public Function Save(ByVal Info As CLS_gTrasladosInfo) As Integer
            Return New CLS_gImpuestosDAL With {.ConnectionString = ConnectionString}.SaveTraslado(Info)
        End Function

        ''' <summary>The first tax matching the condition (SQL over the book's columns), on that database; Nothing when none does.</summary>
        Public Function GetEntityObjects(ByVal Filter As String, ByVal ConnectionString As String) As CLS_gTrasladosInfo
            Return New CLS_gImpuestosDAL With {.ConnectionString = ConnectionString}.GetTraslados(Filter).FirstOrDefault()
        End Function

    End Class

    ''' <summary>The taxes withheld by the vouchers.</summary>
    Public Class CLS_gRetencionesBAL

        Public Property ConnectionString As String

        Public Function Save(ByVal Info As CLS_gRetencionesInfo) As Integer
            Return New CLS_gImpuestosDAL With {.ConnectionString = ConnectionString}.SaveRetencion(Info)
        End Function

        ''' <summary>The first tax matching the condition (SQL over the book's columns), on that database; Nothing when none does.</summary>
        Public Function GetEntityObjects(ByVal Filter As String, ByVal ConnectionString As String) As CLS_gRetencionesInfo
            Return New CLS_gImpuestosDAL With {.ConnectionString = ConnectionString}.GetRetenciones(Filter).FirstOrDefault()
        End Function

    End Class

End Namespace
