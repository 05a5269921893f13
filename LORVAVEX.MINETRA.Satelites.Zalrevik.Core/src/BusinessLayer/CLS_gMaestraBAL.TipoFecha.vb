Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_gMaestraBAL
        ''' <summary>
        ''' Month names in calendar order, indexed by Month - 1, so month 1 gives "Enero". The
        ''' period is stored by name, the same form the month filters of GetEntityObjectsbyMesAño
        ''' compare.
        ''' </summary>
        Private Shared ReadOnly MesesTipoFecha As String() = {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}

        ''' <summary>Sets the voucher's period (Anio, Mes) from its stamping date ("Fecha de Timbrado") or else its invoice date.</summary>
        Public Sub CambiarTipoFecha(ByVal Info As CLS_gMaestraInfo, ByVal TipoFecha As String)
            ' Only the exact text "Fecha de Timbrado" picks the stamping date. Any other value,
            ' Nothing included, uses the invoice date.
            Dim fecha As Date = If(TipoFecha = "Fecha de Timbrado", Info.FechaTimbrado, Info.FechaFacturacion)
            Info.Año = fecha.Year
            Info.Mes = MesesTipoFecha(fecha.Month - 1)
            Dim f As New CLS_gMaestraInfo.FieldNames
            ' Writes only the two period columns of record Info.ID, taking the column names from
            ' FieldNames.
            Dal().UpdateWhere(String.Format("{0} = @a, {1} = @m WHERE NUM_DOC = @id", f.Año, f.Mes), {"@a", "@m", "@id"}, {Info.Año, Info.Mes, Info.ID})
        End Sub
    End Class

End Namespace
