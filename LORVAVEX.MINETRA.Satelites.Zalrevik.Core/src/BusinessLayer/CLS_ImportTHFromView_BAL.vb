Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace BusinessLayer

    ''' <summary>The vouchers of the outside views of option IMPORTTH (issued and received), read by date range.</summary>
    Partial Public Class CLS_ImportTHFromView_BAL

        ''' <summary>The connection of the outside database the views live in.</summary>
        Public Property ConnectionString As String

        ''' <summary>The rows of the view for the company's RFC whose date column falls between the two dates.</summary>
        Public Function GetEntityObjectsByFechas(ByVal Vista As String, ByVal FechaBusquedaField As String, ByVal RFC As String, ByVal FechaInicial As Date, ByVal FechaFinal As Date) As DataTable
            Dim dal As New CLS_ImportTHFromView_DAL
            If Not String.IsNullOrEmpty(ConnectionString) Then dal.ConnectionString = ConnectionString
            Return dal.GetEntityObjectsByFechas(Vista, FechaBusquedaField, RFC, FechaInicial, FechaFinal)
        End Function

    End Class

    ''' <summary>Turns a row of the IMPORTTH views into the gMaestra voucher the import grid shows.</summary>
    Public Class CLS_ImportTHRowFromViewBAL

        ''' <summary>
        ''' The voucher of the view row (a list of one); its origin is the row's ORIGEN or, without one, Clientes for the issued
        ''' view and Proveedores for the received one. Nothing for no row.
        ''' </summary>
        Public Function ImportRowFromView(ByVal Row As DataRow, ByVal Vista As CLS_ImportTHFromView_Info.Vistas) As List(Of CLS_gMaestraInfo)
            If Row Is Nothing Then Return Nothing
            Dim v = New CLS_ImportTHFromView_DAL().GetEntityObject(Row)
            Dim info As New CLS_gMaestraInfo With {
                .uuid = If(v.UUID, "").Trim.ToUpper, .VersionCFDI = If(v.VERSION, ""), .Serie = If(v.SERIE, ""), .Folio = If(v.FACTURA, ""),
                .FechaTimbrado = v.FECHA_TIMBRADO, .FechaFacturacion = v.FECHA_FACTURACION, .RFCEmisor = If(v.RFC_EMISOR, ""), .RFCReceptor = If(v.RFC_RECEPTOR, ""),
                .RazonSocialEmisor = If(v.NOMBRE_EMISOR, ""), .RazonSocialReceptor = If(v.NOMBRE_RECEPTOR, ""), .FormaDePago = If(v.FORMA_PAGO, ""),
                .MetodoDePago = If(v.METODO_PAGO, ""), .Moneda = If(v.MONEDA, ""), .TipoDeCambio = CDbl(v.TIPO_CAMBIO), .Subtotal = CDbl(v.SUBTOTAL),
                .Iva = CDbl(v.IVA), .Total = CDbl(v.TOTAL), .ClaveNomina = If(v.CLAVE_NOMINA, ""), .TipoNomina = If(v.TIPO_NOMINA, ""),
                .PeriodicidadPago = If(v.PERIODICIDAD_PAGO, ""), .XML = If(String.IsNullOrEmpty(v.XML_VALUE), If(v.XML_CADENA, ""), v.XML_VALUE),
                .Cancelado = {"1", "S", "SI", "TRUE"}.Contains(If(v.CANCELADO, "").Trim.ToUpper), .IsValid = True}
            info.Origen = If(Not String.IsNullOrWhiteSpace(v.ORIGEN), v.ORIGEN.Trim, If(Vista = CLS_ImportTHFromView_Info.Vistas.Emitidos, "Clientes", "Proveedores"))
            Select Case If(v.TIPO_COMPROBANTE, "").Trim.ToUpper
                Case "I" : info.TipoComprobante = "ingreso"
                Case "E" : info.TipoComprobante = "egreso"
                Case "T" : info.TipoComprobante = "traslado"
                Case "N" : info.TipoComprobante = "nomina"
                Case "P" : info.TipoComprobante = "pago"
                Case Else : info.TipoComprobante = If(v.TIPO_COMPROBANTE, "").Trim.ToLower
            End Select
            Return New List(Of CLS_gMaestraInfo) From {info}
        End Function

    End Class

End Namespace
