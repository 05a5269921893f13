Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Xunit

''' <summary>A payroll receipt (CFDI 3.3 with its Nómina 1.2 complement) read as the XML import (GAB) reads it.</summary>
Public Class PayrollTests

    <Fact>
    Public Sub PayrollReceipt_TotalsComeFromItsNomina12Complement()
        ' A random file name keeps this receipt apart from the files of other tests in the temp
        ' folder.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        ' The figures agree with each other. SubTotal 10500 is 10000 perceptions plus 500 other
        ' payments. Descuento 1500 is the deductions, 1000 ISR plus 500 IMSS. Total is 10500 -
        ' 1500 = 9000. Inside the perceptions, 9000 taxed plus 1000 exempt equals TotalSueldos
        ' 10000.
        IO.File.WriteAllText(path,
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" xmlns:nomina12=""http://www.sat.gob.mx/nomina12"" " &
            "Version=""3.3"" Serie=""N"" Folio=""15"" Fecha=""2026-03-15T10:00:00"" SubTotal=""10500.00"" Descuento=""1500.00"" Moneda=""MXN"" Total=""9000.00"" " &
            "TipoDeComprobante=""N"" MetodoPago=""PUE"" FormaPago=""99"" LugarExpedicion=""64000"">" &
            "<cfdi:Emisor Rfc=""BBB010101BBB"" Nombre=""Empresa Receptora"" RegimenFiscal=""601""/>" &
            "<cfdi:Receptor Rfc=""CCC010101CCC"" Nombre=""Trabajador Uno"" UsoCFDI=""P01""/>" &
            "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""84111505"" Cantidad=""1"" ClaveUnidad=""ACT"" Descripcion=""Pago de nómina"" ValorUnitario=""10500"" Importe=""10500"" Descuento=""1500""/></cfdi:Conceptos>" &
            "<cfdi:Complemento>" &
            "<nomina12:Nomina Version=""1.2"" TipoNomina=""O"" FechaPago=""2026-03-15"" FechaInicialPago=""2026-03-01"" FechaFinalPago=""2026-03-15"" NumDiasPagados=""15"" " &
            "TotalPercepciones=""10000"" TotalDeducciones=""1500"" TotalOtrosPagos=""500"">" &
            "<nomina12:Emisor RegistroPatronal=""A1234567890""/>" &
            "<nomina12:Receptor Curp=""XEXX010101HNEXXXA4"" TipoContrato=""01"" TipoRegimen=""02"" NumEmpleado=""7"" PeriodicidadPago=""04"" ClaveEntFed=""NLE""/>" &
            "<nomina12:Percepciones TotalSueldos=""10000"" TotalGravado=""9000"" TotalExento=""1000"">" &
            "<nomina12:Percepcion TipoPercepcion=""001"" Clave=""P001"" Concepto=""Sueldo"" ImporteGravado=""9000"" ImporteExento=""1000""/></nomina12:Percepciones>" &
            "<nomina12:Deducciones TotalOtrasDeducciones=""500"" TotalImpuestosRetenidos=""1000"">" &
            "<nomina12:Deduccion TipoDeduccion=""002"" Clave=""D002"" Concepto=""ISR"" Importe=""1000""/>" &
            "<nomina12:Deduccion TipoDeduccion=""001"" Clave=""D001"" Concepto=""IMSS"" Importe=""500""/></nomina12:Deducciones>" &
            "<nomina12:OtrosPagos><nomina12:OtroPago TipoOtroPago=""002"" Clave=""O002"" Concepto=""Subsidio"" Importe=""500""><nomina12:SubsidioAlEmpleo SubsidioCausado=""500""/></nomina12:OtroPago>" &
            "<nomina12:OtroPago TipoOtroPago=""999"" Clave=""O999"" Concepto=""Viaticos"" Importe=""0""/></nomina12:OtrosPagos>" &
            "</nomina12:Nomina>" &
            "<tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Guid.NewGuid().ToString().ToUpper & """ FechaTimbrado=""2026-03-15T10:05:00""/>" &
            "</cfdi:Complemento></cfdi:Comprobante>")

        ' As XmlImportForm reads the file: the text without addenda and complements into a data set, the voucher from the file.
        Dim ioBal As New CLS_IoXMLBAL
        ' The data set is built from the text after the addenda and complement nodes are removed.
        ' The voucher object is loaded from the untouched file, so CreateNomina12Object3_3_List
        ' receives both views of the same receipt.
        Dim info As New CLS_ComprobanteInfo With {.CFDXML = IO.File.ReadAllText(path)}
        ioBal.RemoveAddendaNode(info)
        ioBal.RemoveComplementosNode(info)
        Dim ds As New DataSet
        ds.ReadXml(New IO.StringReader(info.CFDXML))
        Dim recibos As New CLS_ReciboBAL
        ' The list is built from both the data set and the voucher, so the two inputs must
        ' describe the same receipt.
        Dim nominas = recibos.CreateNomina12Object3_3_List(ds, cfdv3_3.Comprobante.LoadFromFile(path))

        ' The receipt has one Nomina node, so exactly one object is expected.
        Assert.Single(nominas)
        ' TotalImpuestosRetenidos is the 1000 ISR line alone; the 500 IMSS line is counted under
        ' TotalOtrasDeducciones, yet both lines are listed.
        Assert.Equal(1000D, nominas(0).Deducciones.TotalImpuestosRetenidos)
        Assert.Equal(2, nominas(0).Deducciones.Deducciones.Count)
        ' Only the other payment that holds the subsidy carries it.
        Assert.Equal(500D, nominas(0).OtrosPagos(0).SubsidioAlEmpleo.SubsidioCausado)
        ' The second other payment has no SubsidioAlEmpleo child, so the reader leaves the
        ' property as Nothing rather than an empty object.
        Assert.Null(nominas(0).OtrosPagos(1).SubsidioAlEmpleo)
        Dim maestra As New CLS_gMaestraInfo
        ' Copies the receipt onto a new gMaestra record and returns True when the copy succeeds.
        Assert.True(recibos.FillgMaestraObjectWithRecibo12_3_3_List(maestra, nominas(0)))
        ' The record's amounts equal the voucher's SubTotal, Descuento and Total, which are the
        ' perception, deduction and other-payment sums traced above.
        Assert.Equal(10500.0, maestra.Subtotal)
        Assert.Equal(1500.0, maestra.Descuento)
        Assert.Equal(9000.0, maestra.Total)
        Assert.Equal("O", maestra.TipoNomina)
        Assert.Equal("04", maestra.PeriodicidadPago)
        ' The pay date arrives as a plain date, with no time part.
        Assert.Equal(New Date(2026, 3, 15), maestra.FechaPago)
        ' The import reads the receipt only when the data set holds the Nomina 1.2 table (XmlImportForm.Comprobante33, ComprobanteImportForm.Import33).
        Assert.True(ds.Tables.Contains("Nomina") AndAlso ds.Tables("Nomina").Rows(0)("Version").ToString() = "1.2",
                    "RemoveComplementosNode took the payroll complement out of the text the import reads")
    End Sub

End Class
