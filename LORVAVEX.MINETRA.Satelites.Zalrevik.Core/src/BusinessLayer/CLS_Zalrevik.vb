Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.Data.GeneralTables

Namespace BusinessLayer

    ''' <summary>
    ''' The table verification of Zalrevik (options GAA and CHKAUTO): creates the books Zalrevik keeps its data in
    ''' (with their tables) when they are missing, adds the fields an existing book lacks, and writes the default
    ''' records (voucher types, the document types of the SAP list, the unclassified group of each origin and voucher type).
    ''' </summary>
    Public Class CLS_Zalrevik

        ''' <summary>Raised after each step with the percentage done.</summary>
        Public Event ProgressPercent(ByVal Porcentaje As Integer)

        ''' <summary>One row (Caption, Description, Value of MaxValue) that a progress window shows.</summary>
        Public ReadOnly Property ProgressTable As New ProgressTableDataTable

        ''' <summary>
        ''' Every template that GetBookStructure builds carries this version.
        ''' </summary>
        Private Const TemplateVersion As String = "1"

        ''' <summary>
        ''' The books and their fields: "Name:Type[:Length][:D]", Type T text (Length -1: no limit), N number, F date; D for a detail field.
        ''' </summary>
        Private Shared ReadOnly Books As New Dictionary(Of String, String()) From {
            {CLS_gMaestraDAL.m_BookName, {"uuid:T:50", "Version:T:10", "Serie:T:50", "Folio:T:50", "FechaFacturacion:F", "FechaTimbrado:F", "Anio:N", "Mes:T:20",
                "Origen:T:50", "TipoComprobante:T:20", "RFCEmisor:T:20", "RazonSocialEmisor:T:500", "RFCReceptor:T:20", "RazonSocialReceptor:T:500",
                "Subtotal:N", "Descuento:N", "Iva:N", "Total:N", "Moneda:T:10", "TipoDeCambio:N", "FormaDePago:T:50", "MetodoDePago:T:50",
                "LugarExpedicion:T:50", "XML:T:-1", "IsValid:N", "Informacion:T:500", "Cancelado:N", "FechaCancelacion:F", "AcuseCancelado:T:-1",
                "CanceladoContabilizado:N", "AgrupacionId:N", "IdPDF:N", "PolizaGenerada:N", "FechaGeneracionPoliza:F", "ClaveNomina:T:50",
                "TipoNomina:T:1000", "PeriodicidadPago:T:20", "FechaPago:F", "MontoPago:N", "Sucursal:T:100", "ISHImporte:N", "ISHPorcentaje:N",
                "EstatusSAT:T:50", "FechaIniSAT:F", "FechaUltSAT:F", "FechaCambioEstatus:F",
                "SeConvirtioMXN:N", "Observaciones1:T:500", "Observaciones2:T:500", "Observaciones3:T:500", "Observaciones4:T:500", "Observaciones5:T:500", "Observaciones6:T:500", "Observaciones7:T:500", "Observaciones8:T:500", "Observaciones9:T:500", "Observaciones10:T:500",
                "ExtraNumerico1:N", "ExtraNumerico2:N", "ExtraNumerico3:N", "ExtraNumerico4:N", "ExtraNumerico5:N", "ExtraNumerico6:N", "ExtraNumerico7:N", "ExtraNumerico8:N", "ExtraNumerico9:N", "ExtraNumerico10:N"}},
            {CLS_BitacoraDAL.BookName, {"IdgMaestra:N", "Evento:T:100", "FechaDeEvento:F", "FechaImportacion:F", "FileName:T:260", "FullFileName:T:1000",
                "Origen:T:50", "XML:T:-1", "Message:T:2000", "Usuario:T:50"}},
            {CLS_AgrupacionesDAL.BookName, {"Nombre:T:200", "ParentId:N", "Origen:T:50", "TipoComprobante:T:20"}},
            {CLS_GeneralConfigDAL.BookName, {"ImportXmlPath:T:2000", "ImportErrorPath:T:500", "ImportProcesedPath:T:500", "CtaIvaXCobrar:T:50",
                "CtaIvaXPagar:T:50", "TipoFecha:T:50", "MostrarImpuestos:N", "MostrarImpuestosDet:N", "MostrarImpuestosSum:N", "ImportSource:N",
                "AutoImportClient:N", "AutoImportSupplier:N", "AutoImportTrabajador:N", "AutoImportProducts:N", "AutoImportSupplierProducts:N",
                "AutoImportTrabajadorProducts:N", "ImportarEspirit:N", "IDProyEspirit:T:50", "ExportNameFormat:T:200", "ValidarEstatusSAT:N",
                "LayoutToUse:N", "EstadoDeCuentaCombustible:N", "TipoMigracion:N"}},
            {CLS_TipoComprobanteDAO.m_BookNamePrefix, {"TypeDescription:T:200", "CfdType:N", "CFDDirection:N", "EsRetencion:N", "TipoOperacion:N",
                "ReportName:T:260", "Report:T:4000", "ReportType:T:20"}},
            {CLS_gConf_ImportVirtualDAL.BookName, {"Destination_Book:T:200", "Book_ID_Destino:N", "Origin_Book:T:200", "Book_ID_Origin:N",
                "Procedure_Name:T:200", "Destination_Field:T:200:D", "Origin_Field:T:200:D"}},
            {CLS_GruposDAL.NombresBook, {"Nombre:T:200", "Descripcion:T:1000", "MesGrupo:N", "AnioGrupo:N"}},
            {CLS_GruposDAL.ComprobantesBook, {"GruposNombreId:N", "gMaestraId:N", "UUID:T:50", "Mes:T:20", "Anio:N", "RFC:T:20", "Monto:N"}},
            {CLS_gConfiguracionWS_DAL.BookName, {"URL:T:500", "UserName:T:100", "Password:T:100", "wsSing:T:200", "wsOption:T:200"}},
            {DataLayer.DIOT.CLS_CuentasTerceros_DAL.BookName, {"NumeroCuenta:T:50", "Origen:T:50"}},
            {CLS_gComprobanteDAL.BookName, {"IdgMaestra:N", "UUID:T:50", "Serie:T:50", "Folio:T:50", "InvoiceDate:F", "FechaFacturacion:F", "FechaTimbrado:F",
                "Subtotal:N", "Descuento:N", "Iva:N", "Total:N", "FormaDePago:T:100", "CondicionesDePago:T:1000", "SelloCFD:T:1000", "SelloSAT:T:1000", "NoCertificadoSAT:T:50",
                "EmisorRFC:T:20", "EmisorRazonSocial:T:500", "EmisorCalle:T:200", "EmisorNoExterior:T:50", "EmisorColonia:T:200", "EmisorMunicipio:T:200", "EmisorEstado:T:100", "EmisorPais:T:100", "EmisorCodigoPostal:T:10",
                "ReceptorRFC:T:20", "ReceptorRazonSocial:T:500", "ReceptorCalle:T:200", "ReceptorNoExterior:T:50", "ReceptorColonia:T:200", "ReceptorMunicipio:T:200", "ReceptorEstado:T:100", "ReceptorPais:T:100", "ReceptorCodigoPostal:T:10",
                "Origen:T:50", "XML:T:-1", "IsValid:N", "Informacion:T:500", "Cancelado:N", "AcuseCancelado:T:-1", "PolizaGenerada:N",
                "ClaveProdServ:T:20:D", "NoIdentificacion:T:100:D", "Cantidad:N:0:D", "ClaveUnidad:T:20:D", "Unidad:T:50:D", "Descripcion:T:1000:D",
                "ValorUnitario:N:0:D", "Importe:N:0:D", "Descuento:N:0:D"}},
            {"ComplementosPagosPago", {"OperacionId:N", "FechaPago:T:30", "FormaDePagoP:T:10", "MonedaP:T:10", "TipoCambioP:N", "Monto:N", "NumOperacion:T:100",
                "RfcEmisorCtaOrd:T:20", "NomBancoOrdExt:T:300", "CtaOrdenante:T:50", "RfcEmisorCtaBen:T:20", "CtaBeneficiario:T:50"}},
            {"ComplementosPagosDoctoRelacionado", {"OperacionId:N", "IdDocumento:T:50", "Serie:T:50", "Folio:T:50", "MonedaDR:T:10", "TipoCambioDR:N",
                "MetodoDePagoDR:T:10", "NumParcialidad:N", "ImpSaldoAnt:N", "ImpPagado:N", "ImpSaldoInsoluto:N"}},
            {"ComplementosPagosImpuestos", {"OperacionId:N", "TotalImpuestosRetenidos:N", "TotalImpuestosTrasladados:N"}},
            {"ComplementosPagosRetencion", {"OperacionId:N", "Impuesto:T:10", "Importe:N"}},
            {"ComplementosPagosTraslado", {"OperacionId:N", "Impuesto:T:10", "TipoFactor:T:20", "TasaOCuota:N", "Importe:N"}},
            {"gComercioExterior", {"OperacionId:N", "UUID:T:50", "Version:T:10", "TipoOperacion:T:10", "ClaveDePedimento:T:10", "CertificadoOrigen:T:10",
                "Incoterm:T:10", "Subdivision:T:10", "TipoCambioUSD:N", "TotalUSD:N"}},
            {"gComercioExteriorMercancia", {"OperacionId:N", "NoIdentificacion:T:100", "FraccionArancelaria:T:20", "CantidadAduana:N", "UnidadAduana:T:10",
                "ValorUnitarioAduana:N", "ValorDolares:N"}},
            {"gMercanciaDescripcionEspecifica", {"OperacionId:N", "Marca:T:100", "Modelo:T:100", "SubModelo:T:100", "NumeroSerie:T:100"}},
            {"AddendaNumOrden", {"UUID:T:50", "numOrden:T:100"}},
            {"EstadoDeCuentaCombustible", {"UUID:T:50", "TipoOperacion:T:50", "NumeroDeCuenta:T:50", "SubTotal:N", "Total:N"}},
            {CLS_QRCodeBAL.BookName, {"ObjectId:N", "IdgMaestra:N", "Cadena:T:1000"}},
            {"ValesDeDespensa", {"UUID:T:50", "version:N", "tipoOperacion:T:50", "registroPatronal:T:50", "numeroDeCuenta:T:50", "total:N",
                "identificador:T:50:D", "fecha:F:0:D", "rfc:T:20:D", "curp:T:20:D", "nombre:T:300:D", "numSeguridadSocial:T:20:D", "importe:N:0:D"}},
            {"gRecibos", {"FHA_ALTA:F", "NUMDOCPADRE:N", "BLQPADRE:N", "CONT_ENC:N", "ClaveNomina:T:50", "ComprobanteBookId:N", "ComprobanteId:N",
                "TipoNomina:T:1000", "EmisorCurp:T:20", "Sindicalizado:T:10", "ClaveEntFed:T:10", "SubRFCLabora:T:20", "TipoOtroPago:T:10",
                "OtroPagoClave:T:50", "Version:T:10", "Series_Folios:T:100", "ConceptoPago:T:500", "FormaPago:T:50", "CondicionesDePago:T:500",
                "MetodoPago:T:50", "ErrorMessage:T:2000", "NoInterior:T:50", "IdOperation:N", "Folio:T:50", "TipoRegimen:T:10",
                "TipoPercepcion_Deduccion:T:10", "TipoMovimiento:T:10", "TipoJornada:T:10", "TipoHorasExtra:T:10", "TipoContrato:T:10",
                "Sucursal:T:100", "Serie:T:50", "RiesgoPuesto:T:10", "RFC:T:20", "RegistroPatronal:T:50", "RfcPatronOrigen:T:20", "Referencia:T:100",
                "RazonSocial:T:500", "Puesto:T:200", "PeriodicidadPago:T:20", "Pais:T:100", "NumSeguridadSocial:T:20", "NumEmpleado:T:50",
                "NoExterior:T:50", "NoControl:T:50", "Municipio:T:200", "Moneda:T:10", "Localidad:T:200", "Estado:T:100", "Email:T:200",
                "Departamento:T:200", "CURP:T:20", "Concepto:T:500", "Colonia:T:200", "CodigoPostal:T:10", "Clave:T:50", "CLABE:T:20", "Calle:T:200",
                "Banco:T:10", "CuentaBancaria:T:50", "Antiguedad:T:20", "OrigenRecurso:T:10", "OtroPagoConcepto:T:500", "FechaPago:F",
                "FechaInicioRelLaboral:F", "FechaInicialPago:F", "FechaFinalPago:F", "IsInZalrevik:N", "IsCanceled:N", "IdBitacora:N", "Procesado:N",
                "Total:N", "TipoIncapacidad:T:10", "TipodeCambio:N", "Subtotal:N", "SalarioDiarioIntegrado:N", "SalarioBaseCotApor:N",
                "NumDiasPagados:N", "IVAImporte:N", "ImportePagadoHorasExtra:N", "ImporteGravado:N", "ImporteExento:N", "HorasExtra:N",
                "DiasIncapacidad:N", "DiasHorasExtra:N", "DescuentoIncapacidad:N", "MontoRecursoPropio:N", "SubPorcentajeTiempo:N",
                "AccionValorMercado:N", "AccionPrecioAlOtorgarse:N", "JubTotalPagado:N", "JubTotalParcialidad:N", "JubMontoDiario:N",
                "JubIngresoAcumulable:N", "JubIngresoNoAcumulable:N", "SepTotalPagado:N", "SepNumAniosServicio:N", "SepUltimoSueldoMensOrd:N",
                "SepIngresoAcumulable:N", "SepIngresoNoAcumulable:N", "OtroPagoImporte:N", "OtroPagoSubsidioCausado:N", "CompensacionSaldoAFavor:N",
                "CompensacionAnio:N", "CompensacionRemanenteSalFav:N", "DeduccionImporte:N", "ImporteMonetario:N"}},
            {CLS_gImpuestosDAL.TrasladosBook, {"IdComprobante:N", "OperacionId:N", "Clave_Impuesto:T:10", "impuesto:T:20", CLS_gImpuestosDAL.TipoFactorColumn & ":T:20", "tasa:N", "importe:N"}},
            {CLS_gImpuestosDAL.RetencionesBook, {"IdComprobante:N", "OperacionId:N", "Clave_Impuesto:T:10", "impuesto:T:20", "importe:N"}},
            {CLS_ComConBAL.BookName, {"RFC:T:20", "Conn:T:1000"}},
            {CLS_gTipoDocumentoBAL.BookName, {"TypeDocument:T:50", "Description:T:200"}},
            {CLS_gMaestraObservaciones_BAL.BookName, {"UUID:T:500", "Observaciones1:T:500", "Observaciones2:T:500", "Observaciones3:T:500", "Observaciones4:T:500", "Observaciones5:T:500"}},
            {CLS_gImportFail_BAL.FailBookName, {"UUID:T:500", "Serie:T:500", "Folio:T:500", "Mensaje:T:2000"}}}

        ''' <summary>Origins and voucher types that each get an unclassified group.</summary>
        Private Shared ReadOnly Origenes As String() = {"Clientes", "Proveedores", "Pagos", "Recibos de Nómina"}
        ''' <summary>
        ''' Each of the four origins is paired with each of these five types, so the classification
        ''' step checks 20 combinations.
        ''' </summary>
        Private Shared ReadOnly Tipos As String() = {"ingreso", "egreso", "traslado", "pago", "nomina"}

        Public Sub New()
            ' The single progress row is created here; ReportStep and any window showing
            ' ProgressTable work on row 0.
            ProgressTable.Rows.Add(ProgressTable.NewProgressTableRow())
            ProgressTable(0).Caption = "Verificación de tablas de Zalrevik"
            ' There is one step per book in Books, plus the purchase-order book, the voucher and
            ' document types, and the classifications. That way the last ReportStep brings Value
            ' exactly to MaxValue, so adding a step to ExecuteAssemblyBookStructure means raising
            ' this total too.
            ProgressTable(0).MaxValue = Books.Count + 3
            ProgressTable(0).Value = 0
        End Sub

        Private Sub ReportStep(ByVal Description As String)
            ProgressTable(0).Description = Description
            ' Each step is reported as it begins, so 100% is raised just before the
            ' classifications are checked rather than after.
            ProgressTable(0).Value += 1
            ' The / operator divides as Double and CInt rounds the result. With MaxValue 33, step
            ' 1 gives 3 and step 33 gives 100.
            RaiseEvent ProgressPercent(CInt(ProgressTable(0).Value * 100 / ProgressTable(0).MaxValue))
        End Sub

        ''' <summary>The structure (book and template) of one of Zalrevik's books.</summary>
        Public Shared Function GetBookStructure(ByVal AssemblyName As String, ByVal BookName As String) As CLS_BookStructure
            Dim template As New CLS_Template With {.Description = BookName, .Version = TemplateVersion}
            ' y and tab grow before each field. So fields are laid out downwards from Coord_Y 25
            ' in steps of 20, with tab order 5, 10, 15 and so on.
            Dim y As Integer = 5, tab As Integer = 0
            ' BookName must be a key of Books; any other name makes the dictionary lookup throw
            ' KeyNotFoundException.
            For Each spec As String In Books(BookName)
                ' A spec splits on colons: "Cantidad:N:0:D" gives name Cantidad, type N, length 0
                ' and section D.
                Dim v() As String = spec.Split(":"c)
                y += 20 : tab += 5
                ' SectionType is the fourth part when present, else "E", so only specs ending in
                ' :D become detail fields.
                Dim fld As New CLS_Template_Fields With {.FieldName = v(0), .Description = v(0), .Coord_X = 5, .Coord_Y = y, .TabIndex = tab,
                                                         .SectionType = If(v.Length > 3, v(3), "E"), .ActualizaChecka = True, .DefaultValue = ""}
                ' Any type letter other than N or F is taken as text.
                fld.FieldType = If(v(1) = "N", "NUMERO", If(v(1) = "F", "FECHA", "TEXTO"))
                If v(1) = "N" Then fld.Letter = ""
                ' Length is set only when the spec gives one, so "FechaFacturacion:F" keeps the
                ' template field's default length.
                If v.Length > 2 Then fld.Length = CInt(v(2))
                ' Width is the length clamped to 112..500. For example, "RFCEmisor:T:20" gives
                ' 112, "RazonSocialEmisor:T:500" gives 500, "TipoNomina:T:1000" gives 500, and the
                ' unlimited "XML:T:-1" gives 112.
                fld.Width = Math.Max(112, Math.Min(500, fld.Length))
                template.Fields.Add(fld)
            Next
            ' IsForModule and ModuleName tie the book to the assembly passed in.
            Dim book As New CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = AssemblyName}
            Return New CLS_BookStructure(AssemblyName, book, String.Format("Book de Zalrevik {0}", BookName), template)
        End Function

        ''' <summary>
        ''' Verifies every book of Zalrevik and its default records. Returns how many books and records were created
        ''' (0 when everything was there already).
        ''' </summary>
        Public Function ExecuteAssemblyBookStructure() As Integer
            Dim created As Integer = 0
            ' This assembly's name becomes the module name of every book built here.
            Dim assemblyName As String = GetType(CLS_Zalrevik).Assembly.GetName().Name
            For Each bookName As String In Books.Keys
                ReportStep(String.Format("Verificando {0}", bookName))
                ' Each book's Execute result is added to the count the method returns.
                created += GetBookStructure(assemblyName, bookName).Execute()
            Next

            ReportStep(String.Format("Verificando {0}", OC.CLS_gControlOrdenCompra_BAL.BookName))
            ' The purchase-order book is not in Books; its own BAL supplies the structure, and it
            ' takes one of the three extra progress steps.
            created += New OC.CLS_gControlOrdenCompra_BAL().GetBookStructure(assemblyName).Execute()

            ReportStep("Verificando tipos de comprobante")
            Dim tiposDao As New CLS_TipoComprobanteDAO
            ' These two checks do not add to the returned count.
            tiposDao.VerifyDefaultCFDTypes()
            tiposDao.VerifyReciboNEtCFDTypes()
            ' The document types the SAP list import asks its service for (ALL stands for every one).
            Dim tiposDocumento As New CLS_BookDataset(CLS_gTipoDocumentoBAL.BookName, "NUM_DOC > 0")
            ' The list is seeded only when it has no records at all, so an existing list, even a
            ' partial one, is left as it is.
            If tiposDocumento.HeaderTable.Rows.Count = 0 Then
                ' Each entry is code:description, so "N:Nómina" gives TypeDocument N and
                ' Description Nómina.
                For Each t As String In {"ALL:Todos", "I:Ingreso", "E:Egreso", "T:Traslado", "N:Nómina", "P:Pago"}
                    Dim row As DataRow = tiposDocumento.HeaderTable.NewRow()
                    row("TypeDocument") = t.Split(":"c)(0)
                    row("Description") = t.Split(":"c)(1)
                    tiposDocumento.HeaderTable.Rows.Add(row)
                Next
                ' The new rows reach the database only through Update, and its result is added to
                ' the count.
                created += tiposDocumento.Update()
            End If

            ReportStep("Verificando clasificaciones")
            ' No connection string is set here, unlike the group lookup in CreategMaestraObject.
            Dim groups As New CLS_AgrupacionesBAL
            For Each origen As String In Origenes
                For Each tipo As String In Tipos
                    ' Only combinations without a group get one, so running the verification again
                    ' creates nothing new here.
                    If groups.GetAgrupacionSinClasificar(origen, tipo) Is Nothing Then
                        groups.Save(New CLS_AgrupacionesInfo With {.Nombre = CLS_AgrupacionesInfo.SinClasificar, .Origen = origen, .TipoComprobante = tipo})
                        ' Each saved group counts as one created record.
                        created += 1
                    End If
                Next
            Next
            ' The total sums the books created, the document types written and the groups saved.
            Return created
        End Function

    End Class

End Namespace
