Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT
Imports Xunit

''' <summary>The DIOT of a month: the supplier vouchers imported, each supplier's VAT bases summed in one row of the return.</summary>
Public Class DiotTests

    ''' <summary>A supplier's CFDI 3.3 of November 2025 to BBB010101BBB, of one concept with its VAT transfer.</summary>
    Private Shared Function Cfdi(ByVal Rfc As String, ByVal Metodo As String, ByVal Base As Decimal, ByVal Tasa As String) As IO.FileInfo
        ' The VAT is the base times the rate, rounded to 2 places: 1000 times 0.160000 gives
        ' 160.00 and a Total of 1160.00, and a rate of 0.000000 gives 0.
        Dim iva = Math.Round(Base * Decimal.Parse(Tasa, Globalization.CultureInfo.InvariantCulture), 2)
        ' Invariant culture keeps a dot as the decimal sign in the XML, whatever the machine's
        ' culture.
        Dim b = Base.ToString(Globalization.CultureInfo.InvariantCulture), i = iva.ToString(Globalization.CultureInfo.InvariantCulture)
        Dim t = (Base + iva).ToString(Globalization.CultureInfo.InvariantCulture)
        Dim uuid = Guid.NewGuid().ToString().ToUpper
        ' The file is named by its UUID in the temp folder.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), uuid & ".xml")
        ' The emisor is the given RFC and the receptor is BBB010101BBB, dated 10 November 2025;
        ' the single concept and the voucher totals carry the same IVA 002 transfer at the given
        ' rate.
        IO.File.WriteAllText(path,
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" " &
            "Version=""3.3"" Serie=""D"" Folio=""1"" Fecha=""2025-11-10T10:00:00"" SubTotal=""" & b & """ Moneda=""MXN"" Total=""" & t & """ " &
            "TipoDeComprobante=""I"" MetodoPago=""" & Metodo & """ FormaPago=""03"" LugarExpedicion=""64000"">" &
            "<cfdi:Emisor Rfc=""" & Rfc & """ Nombre=""Proveedor DIOT"" RegimenFiscal=""601""/>" &
            "<cfdi:Receptor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora"" UsoCFDI=""G03""/>" &
            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" Cantidad=""1"" ClaveUnidad=""H87"" Descripcion=""Pieza"" ValorUnitario=""" & b & """ Importe=""" & b & """>" &
            "<cfdi:Impuestos><cfdi:Traslados><cfdi:Traslado Base=""" & b & """ Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""" & Tasa & """ Importe=""" & i & """/></cfdi:Traslados></cfdi:Impuestos>" &
            "</cfdi:Concepto></cfdi:Conceptos>" &
            "<cfdi:Impuestos TotalImpuestosTrasladados=""" & i & """><cfdi:Traslados><cfdi:Traslado Impuesto=""002"" TipoFactor=""Tasa"" TasaOCuota=""" & Tasa & """ Importe=""" & i & """/></cfdi:Traslados></cfdi:Impuestos>" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & uuid & """ FechaTimbrado=""2025-11-10T10:05:00""/></cfdi:Complemento>" &
            "</cfdi:Comprobante>")
        Return New IO.FileInfo(path)
    End Function

    <Fact>
    Public Sub Diot_SumsTheBasesOfEachSuppliersPaidVouchersInForce()
        UseStandIn()
        ' Each RFC is a letter plus 11 uppercase hex digits, 12 characters in all, new on each run
        ' so vouchers from earlier runs do not join these sums.
        Dim paid = "D" & Guid.NewGuid().ToString("N").Substring(0, 11).ToUpper, unpaid = "U" & Guid.NewGuid().ToString("N").Substring(0, 11).ToUpper
        ' Paid (PUE) at 16% and at 0%, one cancelled, and one in installments (PPD) with no payment yet.
        Dim files As New Dictionary(Of IO.FileInfo, String) From {
            {Cfdi(paid, "PUE", 1000D, "0.160000"), "0"}, {Cfdi(paid, "PUE", 500D, "0.000000"), "0"}, {Cfdi(paid, "PUE", 2000D, "0.160000"), "1"},
            {Cfdi(unpaid, "PPD", 3000D, "0.160000"), "0"}}
        Dim bulk As New CLS_IoXMLBAL With {.FacturakInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "BBB010101BBB"},
                                         .GuardarBitacora = False, .BitacoraInfo = New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Multiempresa.CLS_BitacoraMultiempresa_Info}
        bulk.ImportarXMLBULKAndStatus(Nothing, files, False, False)
        ' All four are imported, the cancelled and unpaid ones included, so leaving them out is
        ' done by the DIOT itself.
        Assert.Equal(4, bulk.BitacoraInfo.NumImportados)

        Dim diot = New CLS_DIOT_BAL().GetData(2025, 11)
        ' The paid supplier's three vouchers come back as a single row.
        Dim row = Assert.Single(diot.Select(String.Format("RFC = '{0}'", paid)))
        Assert.Equal(CLS_DIOT_BAL.TipoTercero, row("TIPOTERCERO"))
        ' Only the 1000 base counts at 16%, because the 2000 voucher is cancelled.
        Assert.Equal(1000D, CDec(row("VALOR ACTOS 16%")))
        Assert.Equal(500D, CDec(row("VALOR ACTOS 0%")))
        ' The PPD voucher with no payment gives its supplier no row.
        Assert.Empty(diot.Select(String.Format("RFC = '{0}'", unpaid)))
    End Sub

End Class
