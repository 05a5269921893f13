Namespace EntityObjects

    ''' <summary>A voucher placed in a named group (gGruposComprobantes book); a group holds vouchers of one month.</summary>
    Public Class CLS_GruposComprobantesInfo
        Public Property Id As Integer
        Public Property GruposNombreId As Integer
        Public Property gMaestraId As Integer
        Public Property UUID As String = ""
        Public Property Mes As String = ""
        Public Property Año As Integer
        Public Property RFC As String = ""
        Public Property Monto As Double
    End Class

    ''' <summary>A company of the multi-company import and the project (database) it lives in.</summary>
    Public Class CLS_gConfigMultiempresa_Info
        Public Property Id As Integer
        Public Property IdProject As Integer
        Public Property RFC As String = ""
        Public Property RazonSocial As String = ""
    End Class

    ''' <summary>The web service the CFDI list is downloaded from (option of CfdiImportForm2 / xGDC330010).</summary>
    Public Class CLS_gConfiguracionWS_Info
        Public Property Id As Integer
        Public Property URL As String = ""
        Public Property UserName As String = ""
        Public Property Password As String = ""
        Public Property wsSing As String = ""
        Public Property wsOption As String = ""
    End Class

End Namespace

Namespace EntityObjects

    ''' <summary>A named group of vouchers (gGruposNombre book), for one month (MesGrupo) and year (AnioGrupo).</summary>
    Public Class CLS_GruposNombresInfo
        Public Property Id As Integer
        Public Property Nombre As String = ""
        Public Property Descripcion As String = ""
        Public Property MesGrupo As Integer
        Public Property AnioGrupo As Integer
    End Class

End Namespace
