' Imports one row of the XML validation grid into the database, choosing a path by the row's
' Version value. For 2.2 and single-record 3.2 receipts it saves a master record, then the receipt
' detail and the withheld and transferred taxes, and moves the file into the processed folder.
' Version 3.3 is handed to importar_comprobante3_3. A 3.2 payroll receipt whose payroll is version
' 1.1 is split into one master record per payroll node. Row("ResultMessage"), Row("IsValid") and
' BitacoraInfo report the outcome; a caught exception moves the file to the error folder, and the
' log entry is saved in Finally on every path.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos

Partial Public Class XmlImportForm
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Row must carry the UUID, IsValid, ResultMessage, Version, FullFileName, Serie, Folio,
    ''' IdgMaestra and Origen columns. AddendanumOrden is saved only on the 3.2 and 3.3 paths and
    ''' only when IsMisatix is set. ValesDeDespensa is saved only on the single-record 3.2 path.
    ''' Counter only sets which grid row gets focus.
    ''' </summary>
    Private Sub Import(Row As DataRow, Counter As Integer, BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String, AddendanumOrden As CLS_AddendaNumOrden_Info, ValesDeDespensa As CLS_ValesDeDespensa_Info)
        Dim gMaestraBAL As New CLS_gMaestraBAL()
        Dim gMaestraInfo As CLS_gMaestraInfo
        Dim GcomprobanteBAL As New CLS_gComprobanteBAL()
        Dim BitacoraBAL As New CLS_BitacoraBAL()
        Dim GComprobanteInfo As CLS_gComprobanteInfo
        Dim gTrasladosBAL As New CLS_gTrasladosBAL
        Dim gRetencionesBAL As New CLS_gRetencionesBAL
        ' This instance is needed for the instance members SetImpuestoISH and
        ' GetTrasladosLocales32; the other IoXML calls use shared members of CLS_IoXMLBAL.
        Dim IoXMLBAL As New CLS_IoXMLBAL

        Try
            ' Processes pending window messages so the form can repaint before the database work
            ' for this row starts.
            Application.DoEvents()
            'Recibo que la Bitacora ya venga creada
            If gMaestraBAL.ExistComprobante(Row("UUID").ToString().Trim()) = False Then
                ' Only rows flagged 1 are imported. A DBNull or any other flag leaves the row
                ' untouched: no message, no file move, no SAT check. Only the log entry in Finally
                ' is saved.
                If Not IsDBNull(Row("IsValid")) AndAlso Row("IsValid").ToString() = 1 Then
                    Row("ResultMessage") = "Procesando.."

                    ' A version other than 2.2, 3.2 or 3.3 saves nothing and leaves the message at
                    ' "Procesando..". It can still reach the SAT check below.
                    If Row("Version") = 2.2 Then

                        ' The master object is built from the grid row, while the typed
                        ' comprobante is loaded from the file itself. Later steps read its
                        ' concepts and taxes.
                        gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)
                        Dim vComprobante As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv2_2.Comprobante = LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv2_2.Comprobante.LoadFromFile(Row("FullFileName"))

                        Dim vMensaje As String


                        If gMaestraInfo Is Nothing Then
                            Throw New Exception("No he podido crear el objeto gMaestraInfo")
                        End If

                        Dim recibo As New CLS_ReciboBAL()
                        ' For payroll receipts, recibo.Save returns the payroll key stored in
                        ' ClaveNomina. TipoNomina takes the first concept's description, so at
                        ' least one concept must exist.
                        If gMaestraInfo.Origen = "Recibos de Nómina" Then
                            vMensaje = ""
                            gMaestraInfo.ClaveNomina = recibo.Save(Row("FullFileName"), vComprobante, vMensaje, gMaestraInfo.uuid)
                            gMaestraInfo.TipoNomina = vComprobante.Conceptos(0).descripcion
                            recibo.FillgMaestraObjectWithRecibo(gMaestraInfo, Row("FullFileName"))
                        End If

                        ' A result that is not positive skips the detail, the taxes and the file
                        ' move. The file stays in place and the row keeps "Procesando..".
                        Dim gMaestraId As Integer = gMaestraBAL.Save(gMaestraInfo, Row("FullFileName"), Nothing)
                        If gMaestraId > 0 Then
                            Row("ResultMessage") = "Creando detalle.."
                            GComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, gMaestraId, "2.2", "")
                            If GComprobanteInfo Is Nothing Then Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                            GcomprobanteBAL.Save(GComprobanteInfo)

                            ' Tax rows are built from the grid row, but only when the loaded XML
                            ' actually has withheld taxes. The same holds for transferred taxes
                            ' below.
                            If vComprobante.Impuestos.Retenciones().Count > 0 Then
                                Dim ImpuestosRetenciones As List(Of CLS_gRetencionesInfo)
                                ImpuestosRetenciones = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, gMaestraId, "2.2")
                                For Each Impuesto As CLS_gRetencionesInfo In ImpuestosRetenciones
                                    gRetencionesBAL.Save(Impuesto)
                                Next
                            End If

                            If vComprobante.Impuestos.Traslados().Count > 0 Then
                                Dim ImpuestosTraslados As List(Of CLS_gTrasladosInfo)
                                ImpuestosTraslados = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, gMaestraId, "2.2")
                                For Each Impuesto As CLS_gTrasladosInfo In ImpuestosTraslados
                                    gTrasladosBAL.Save(Impuesto)
                                Next
                            End If
                            'Recibo que la Bitacora venga creada
                            Row("ResultMessage") = "Importado ok"
                            BitacoraInfo.IdgMaestra = gMaestraId
                            Row("IdgMaestra") = gMaestraId
                            BitacoraInfo.Message = Row("ResultMessage")
                            ' The folder suffix comes from the invoice date. A March invoice gives
                            ' an underscore, the four-digit year and "03".
                            CLS_IoXMLBAL.Movexml(Row("FullFileName"), ProcessedPath, GComprobanteInfo.InvoiceDate.ToString("_yyyyMM"))
                        End If
                    ElseIf Row("Version") = 3.2 Then

                        Dim gMaestraInfo32 As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)
                        Dim vComprobante As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_2.Comprobante = LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_2.Comprobante.LoadFromFile(Row("FullFileName"))


                        If gMaestraInfo32 Is Nothing Then
                            Throw New Exception("No he podido crear el objeto gMaestraInfo")
                        End If

                        ' The discount is recomputed from the 3.2 comprobante by GetDescuento32
                        ' and overrides whatever CreategMaestraObject set.
                        gMaestraInfo32.Descuento = Convert.ToDouble(GetDescuento32(vComprobante))

                        Dim recibo As New CLS_ReciboBAL()

                        ' Fills the ISH values on the master from the comprobante before any save,
                        ' so every record saved below carries them.
                        IoXMLBAL.SetImpuestoISH(gMaestraInfo32, vComprobante)

                        If gMaestraInfo32.Origen = "Recibos de Nómina" Then
                            Dim vMensaje As String = ""
                            ' vMensaje is inspected after this call to pick the fill routine.
                            ' "1.2" uses FillgMaestraObjectWithRecibo12 and any other value uses
                            ' FillgMaestraObjectWithRecibo.
                            gMaestraInfo32.ClaveNomina = recibo.Save(Row("FullFileName"), vComprobante, vMensaje, gMaestraInfo32.uuid)
                            gMaestraInfo32.TipoNomina = vComprobante.Conceptos(0).descripcion
                            If (vMensaje = "1.2") Then
                                recibo.FillgMaestraObjectWithRecibo12(gMaestraInfo32, Row("FullFileName"))
                            Else
                                recibo.FillgMaestraObjectWithRecibo(gMaestraInfo32, Row("FullFileName"))
                            End If

                            ' For payroll 1.1 the master's XML is read back into a DataSet. Nodes
                            ' are built only when a Nomina table has rows and its first row's
                            ' Version is "1.1". If no nodes result, control falls through to the
                            ' single-record path below.
                            If (vMensaje = "1.1") Then
                                Dim vStringReader = New System.IO.StringReader(gMaestraInfo32.XML)
                                Dim vDataset As New DataSet()
                                Dim vListNomina_ As List(Of CFDLib.Entities.NominaEntity) = New List(Of CFDLib.Entities.NominaEntity)()

                                vDataset.ReadXml(vStringReader)

                                If (vDataset IsNot Nothing) Then
                                    If (vDataset.Tables.Contains("Nomina") AndAlso vDataset.Tables("Nomina").Rows.Count > 0) Then
                                        Dim vEsValido = (vDataset.Tables("Nomina").Columns.Contains("Version") AndAlso vDataset.Tables("Nomina").Rows(0)("Version").ToString() = "1.1")
                                        If (vEsValido = True) Then
                                            vListNomina_ = recibo.CreateNominaObject_List("", vComprobante)
                                        End If
                                    End If
                                End If

                                ' Each payroll node becomes its own master record with its own
                                ' detail and tax rows. The shared master object is reused and
                                ' modified on every pass.
                                If (vListNomina_ IsNot Nothing AndAlso vListNomina_.Count > 0) Then
                                    Dim vListConsecutivos = New List(Of String)()

                                    Dim vConsecutivo = 0
                                    Dim vUUId As String = gMaestraInfo32.uuid
                                    For Each vNomina As CFDLib.Entities.NominaEntity In vListNomina_
                                        ' Worked case: exempt perceptions 1000 plus taxed 4000
                                        ' give subtotal 5000. Deductions of 400 taxed plus 600
                                        ' exempt give discount 1000, so the total is 5000 - 1000 =
                                        ' 4000. A node without perceptions or deductions keeps 0
                                        ' for that part.
                                        Dim vSubtotal As Decimal = 0D
                                        Dim vTotal As Decimal = 0D
                                        Dim vDescuento As Decimal = 0D

                                        If (vNomina.PercepcionesEntity IsNot Nothing) Then
                                            vSubtotal = vNomina.PercepcionesEntity.TotalExento + vNomina.PercepcionesEntity.TotalGravado
                                        End If

                                        If (vNomina.DeduccionesEntity IsNot Nothing) Then
                                            vDescuento = vNomina.DeduccionesEntity.TotalGravado + vNomina.DeduccionesEntity.TotalExento
                                        End If
                                        vTotal = vSubtotal - vDescuento

                                        If (Not String.IsNullOrEmpty(gMaestraInfo32.ClaveNomina)) Then
                                            vListConsecutivos.Add(gMaestraInfo32.ClaveNomina)
                                        End If


                                        gMaestraInfo32.TipoNomina = vComprobante.Conceptos(0).descripcion
                                        ' The key joins the receiver RFC, the employee number, the
                                        ' start and end pay dates as yyyyMMdd, the UUID without
                                        ' hyphens and the first concept's description without
                                        ' spaces. This gives each node of one receipt a distinct
                                        ' key.
                                        gMaestraInfo32.ClaveNomina = $"{vComprobante.Receptor.rfc}{vNomina.NumEmpleado}{vNomina.FechaInicialPago.ToString("yyyyMMdd")}{vNomina.FechaFinalPago.ToString("yyyyMMdd")}{gMaestraInfo32.uuid.Replace("-", String.Empty)}{vComprobante.Conceptos(0).descripcion.Replace(" ", "")}"
                                        gMaestraInfo32.PeriodicidadPago = vNomina.PeriodicidadPago
                                        gMaestraInfo32.FechaPago = vNomina.FechaPago

                                        ' The first node keeps the original UUID; later nodes get
                                        ' a numbered suffix. With three nodes the UUIDs are U, U-1
                                        ' and U-2. vUUId was captured before the loop, so suffixes
                                        ' never stack.
                                        If (vConsecutivo > 0) Then
                                            gMaestraInfo32.uuid = $"{vUUId}-{vConsecutivo}"
                                        End If
                                        gMaestraInfo32.Subtotal = Convert.ToDouble(vSubtotal)
                                        gMaestraInfo32.Total = Convert.ToDouble(vTotal)
                                        gMaestraInfo32.Descuento = Convert.ToDouble(vDescuento)
                                        Dim vgMaestraId = gMaestraBAL.Save(gMaestraInfo32, Row("FullFileName"), Nothing)
                                        If vgMaestraId > 0 Then
                                            Row("ResultMessage") = "Creando detalle.."
                                            ' The detail object is built from the grid row and
                                            ' therefore carries the unsuffixed UUID. It is
                                            ' overwritten below so the detail matches its master.
                                            Dim vGComprobanteInfo As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, vgMaestraId, "3.2", "")

                                            If vGComprobanteInfo Is Nothing Then Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")

                                            If (vConsecutivo > 0) Then
                                                vGComprobanteInfo.UUID = $"{vUUId}-{vConsecutivo}"
                                            End If

                                            vGComprobanteInfo.Subtotal = Convert.ToDouble(vSubtotal)
                                            vGComprobanteInfo.Total = Convert.ToDouble(vTotal)
                                            vGComprobanteInfo.Descuento = Convert.ToDouble(vDescuento)
                                            GcomprobanteBAL.Save(vGComprobanteInfo)

                                            ' The tax rows come from the grid row, not from the
                                            ' node. The same withheld and transferred taxes are
                                            ' saved again under each node's master id.
                                            If (vComprobante.Impuestos.Retenciones.Count > 0) Then
                                                Dim vImpuestosRetenciones = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, vgMaestraId, "3.2")
                                                For Each Impuesto As CLS_gRetencionesInfo In vImpuestosRetenciones
                                                    gRetencionesBAL.Save(Impuesto)
                                                Next
                                            End If

                                            If (vComprobante.Impuestos.Traslados.Count > 0) Then
                                                Dim vImpuestosTraslados = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, vgMaestraId, "3.2")
                                                For Each Impuesto As CLS_gTrasladosInfo In vImpuestosTraslados
                                                    gTrasladosBAL.Save(Impuesto)
                                                Next
                                            End If
                                            ' Called with this node's ClaveNomina and its possibly
                                            ' suffixed uuid, after the detail and taxes are saved.
                                            recibo.ActualizarComprobanteIdXUUID(gMaestraInfo32.ClaveNomina, gMaestraInfo32.uuid)



                                            'Recibo que la Bitacora ya venga creada
                                            Row("ResultMessage") = "Importado ok"
                                            BitacoraInfo.IdgMaestra = vgMaestraId
                                            Row("IdgMaestra") = vgMaestraId
                                            BitacoraInfo.Message = Row("ResultMessage")
                                        End If

                                        vConsecutivo = vConsecutivo + 1
                                        ' Clearing ID after each node means the next Save call
                                        ' does not carry the previous record's ID.
                                        gMaestraInfo32.ID = 0
                                    Next


                                    ' The file is moved once, after all nodes, using the master's
                                    ' FechaFacturacion. Return skips the addenda, vales and fuel
                                    ' saves and the SAT check, but Finally still saves the log.
                                    CLS_IoXMLBAL.Movexml(Row("FullFileName"), ProcessedPath, gMaestraInfo32.FechaFacturacion.ToString("_yyyyMM"))
                                    Return
                                End If
                            End If
                        End If

                        Dim addendaNumOrdenBAL As New CLS_AddendaNumOrden_BAL
                        Dim ValesDeDespensaBal = New CLS_ValesDeDespensa_BAL
                        ' The master record is saved before the addenda and vales. Those two are
                        ' saved even when gMaestraId is not positive. The addenda is saved only
                        ' when IsMisatix is set.
                        Dim gMaestraId As Integer = gMaestraBAL.Save(gMaestraInfo32, Row("FullFileName"), Nothing)
                        If IsMisatix Then
                            If AddendanumOrden IsNot Nothing Then
                                'Guardamos los detalles en cada tabla correspondiente.
                                addendaNumOrdenBAL.Save(AddendanumOrden)
                            End If
                        End If
                        If ValesDeDespensa IsNot Nothing Then
                            'Guardamos los detalles en cada tabla correspondiente.
                            ValesDeDespensaBal.Save(ValesDeDespensa)
                        End If

                        ' The general configuration is reloaded on each call. The fuel statement,
                        ' a form member rather than a parameter, is saved only when the feature is
                        ' on and the statement has a non-blank UUID.
                        generalConfigInfo = generalConfigBAL.GetGeneralConfig
                        If generalConfigInfo.EstadoDeCuentaCombustible AndAlso
                            EstadoDeCuentaCombustibleInfo IsNot Nothing AndAlso
                            Not String.IsNullOrWhiteSpace(EstadoDeCuentaCombustibleInfo.UUID) Then
                            Dim xEDB As New CLS_EstadoDeCuentaCombustibleBAL
                            xEDB.Save(EstadoDeCuentaCombustibleInfo)
                        End If


                        ' Everything from here on, including the success message and the file
                        ' move, needs a positive master id.
                        If (gMaestraId > 0) Then
                            Row("ResultMessage") = "Creando detalle.."
                            GComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, gMaestraId, "3.2", "")
                            If (GComprobanteInfo Is Nothing) Then Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")

                            GcomprobanteBAL.Save(GComprobanteInfo)

                            If (vComprobante.Impuestos.Retenciones().Count > 0) Then
                                Dim ImpuestosRetenciones = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, gMaestraId, "3.2")
                                For Each Impuesto As CLS_gRetencionesInfo In ImpuestosRetenciones
                                    gRetencionesBAL.Save(Impuesto)
                                Next
                            End If


                            If (vComprobante.Impuestos.Traslados.Count > 0) Then
                                ' Local transferred taxes read from the comprobante are appended
                                ' to the row-based list, so both kinds are saved together under
                                ' the same master id.
                                Dim vImpuestosTrasladosLocales = IoXMLBAL.GetTrasladosLocales32(gMaestraId, vComprobante)
                                Dim vImpuestosTraslados = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, gMaestraId, "3.2")
                                vImpuestosTraslados.AddRange(vImpuestosTrasladosLocales)

                                For Each Impuesto As CLS_gTrasladosInfo In vImpuestosTraslados
                                    gTrasladosBAL.Save(Impuesto)
                                Next
                            End If

                            recibo.ActualizarComprobanteIdXUUID(gMaestraInfo32.ClaveNomina, gMaestraInfo32.uuid)


                            ' Only the first foreign-trade complement is used. At each level the
                            ' existing rows under the parent id are deleted before new ones are
                            ' saved: the complement under the master, goods under the complement,
                            ' and specific descriptions under each good. Each child is saved only
                            ' when its parent save returned a positive id.
                            If ComplementoComercioExterior IsNot Nothing Then
                                If ComplementoComercioExterior.Count > 0 Then
                                    Dim ComexBAL As New CLS_gComercioExteriorBAL
                                    ComplementoComercioExterior(0).OperacionId = gMaestraId
                                    ComexBAL.DeleteComercioExterior("ComercioExterior", gMaestraId)
                                    Dim ComercioExteriorId As Integer = ComexBAL.Save_ComercioExterior(ComplementoComercioExterior(0), gMaestraId)
                                    If ComercioExteriorId > 0 Then
                                        If ComplementoComercioExterior(0).Mercancias.Count > 0 Then
                                            ComexBAL.DeleteComercioExterior("Mercancia", ComercioExteriorId)
                                            For Each Mercancia As CLS_Mercancia In ComplementoComercioExterior(0).Mercancias
                                                Mercancia.OperacionId = ComercioExteriorId
                                                Dim MerccanciaId = ComexBAL.Save_Mercancia(Mercancia, ComercioExteriorId)
                                                If MerccanciaId > 0 Then
                                                    If Mercancia.DescripcionesEspecificas.Count > 0 Then
                                                        ComexBAL.DeleteComercioExterior("DescripcionEspecifica", MerccanciaId)
                                                        For Each DescripcionEspecifica As CLS_DescripcionEspecifica In Mercancia.DescripcionesEspecificas
                                                            DescripcionEspecifica.OperacionId = MerccanciaId
                                                            ComexBAL.Save_DescripcionEspecifica(DescripcionEspecifica, MerccanciaId)
                                                        Next
                                                    End If
                                                End If
                                            Next
                                        End If

                                    End If
                                End If

                                'Recibo que la Bitacora ya venga creada
                                Row("ResultMessage") = "Importado ok"
                                BitacoraInfo.IdgMaestra = gMaestraId
                                Row("IdgMaestra") = gMaestraId
                                BitacoraInfo.Message = Row("ResultMessage")

                                ' The plain And evaluates both guarded conditions. Each side uses
                                ' AndAlso, so a DBNull is never converted.
                                If (Not IsDBNull(Row("Origen")) AndAlso Not String.IsNullOrEmpty(Row("Origen"))) And
                                   (Not IsDBNull(Row("Version")) AndAlso Row("Version") <> 3.3) Then
                                    ' The list is positional, in this order: Cliente, Proveedor,
                                    ' Trabajador, Producto, ProdProveedor, ProdTrabajador.
                                    ' FillAdditionalBooks receives it together with the row's
                                    ' origin and file.
                                    Dim addictionalbooks As New List(Of Boolean)
                                    addictionalbooks.Add(ClienteCheckEdit.Checked)
                                    addictionalbooks.Add(ProveedorCheckEdit.Checked)
                                    addictionalbooks.Add(TrabajadorCheckEdit.Checked)
                                    addictionalbooks.Add(ProductoCheckEdit.Checked)
                                    addictionalbooks.Add(ProdProveedorCheckEdit.Checked)
                                    addictionalbooks.Add(ProdTrabajadorCheckEdit.Checked)

                                    Dim bookBAL As New CLS_AdditionalComponentsBAL
                                    bookBAL.FillAdditionalBooks(Row("Origen"), Row("FullFileName"), addictionalbooks)
                                End If

                                ' The suffix comes from the detail's InvoiceDate, the same rule as
                                ' on the 2.2 path.
                                CLS_IoXMLBAL.Movexml(Row("FullFileName"), ProcessedPath, GComprobanteInfo.InvoiceDate.ToString("_yyyyMM"))
                            End If
                        End If

                    ElseIf Row("Version") = 3.3 Then
                        ' The 3.3 importer receives the same row, counter, log and folders. The
                        ' addenda and fuel saves below run after it returns whatever it reported.
                        ' ValesDeDespensa is not saved on this path.
                        importar_comprobante3_3(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)

                        'Guardamos los detalles en cada tabla correspondiente.
                        Dim addendaNumOrdenBAL As New CLS_AddendaNumOrden_BAL
                        If IsMisatix Then
                            If AddendanumOrden IsNot Nothing Then
                                addendaNumOrdenBAL.Save(AddendanumOrden)
                            End If
                        End If

                        generalConfigInfo = generalConfigBAL.GetGeneralConfig()
                        If (generalConfigInfo.EstadoDeCuentaCombustible = True AndAlso
                            EstadoDeCuentaCombustibleInfo IsNot Nothing AndAlso
                            Not String.IsNullOrWhiteSpace(EstadoDeCuentaCombustibleInfo.UUID)) Then
                            Dim VEDCB As New CLS_EstadoDeCuentaCombustibleBAL
                            VEDCB.Save(EstadoDeCuentaCombustibleInfo)
                        End If
                    End If


                    ' The SAT status check runs for any valid row that reaches here, including
                    ' 2.2, 3.3 and single-record 3.2. The split payroll path returned earlier and
                    ' never reaches it.
                    If ChkEValidaEstatusSAT.Checked = True Then
                        ValidarDocumento(Row)
                    End If


                End If
            Else
                ' With Serie "A" and Folio "15" the message reads "Ya existe el comprobante A-15".
                ' IsValid 2 marks the row as failed, and the file goes to the error folder with no
                ' date suffix.
                Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row("Serie"), Row("Folio"))
                Row("IsValid") = 2
                BitacoraInfo.Message = Row("ResultMessage")
                CLS_IoXMLBAL.Movexml(Row("FullFileName"), ErrorPath, "")
            End If
        Catch ex As Exception
            ' The exception text becomes the row's and the log's message, so it is shown in the
            ' grid. If Movexml throws here, Finally still runs, but that exception leaves the
            ' method.
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = Row("ResultMessage")
            CLS_IoXMLBAL.Movexml(Row("FullFileName"), ErrorPath, "")
        Finally
            Application.DoEvents()
            ' Focus moves two handles before Counter; Counter 5 focuses row handle 3.
            ValidateFiles1GridView.FocusedRowHandle = Counter - 2
            ' Saved exactly once per call on every path, including the early Return and the
            ' duplicate and error branches. The log carries whatever IdgMaestra and Message were
            ' set above.
            BitacoraBAL.Save(BitacoraInfo)
        End Try
    End Sub


End Class
