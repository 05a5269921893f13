Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace BusinessLayer

    Public Class CLS_DateTime

        ''' <summary>
        ''' The short date pattern of the current culture with day and month in two digits and the
        ''' year in four (e.g. "d/M/yy" gives "dd/MM/yyyy", "M/d/yyyy" gives "MM/dd/yyyy").
        ''' </summary>
        Public Shared Function GetCurrentDateFormatsCustom() As String
            Dim pattern As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            pattern = Regex.Replace(pattern, "d+", "dd")
            pattern = Regex.Replace(pattern, "M+", "MM")
            pattern = Regex.Replace(pattern, "y+", "yyyy")
            Return pattern
        End Function

    End Class

End Namespace
