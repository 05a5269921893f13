' Imports CFDI 3.3 XML files listed in a grid row into the accounting tables, and revalidates
' stored documents against the SAT status service. importar_comprobante3_3 reads the file twice:
' once as text, with addenda and complementos stripped, for a DataSet, and once as a typed
' cfdv3_3.Comprobante. It then takes one of three paths. Payroll receipts produce one master
' record per Nomina, a payment (P) document produces one master record per Pago, and any other
' document produces one record with its taxes and foreign-trade data. Each path writes its outcome
' into the row and BitacoraInfo and moves the file under ProcessedPath into a "_yyyyMM" folder.
Imports MinetraApp
Imports MinetraBAL
Imports LORVAVEX.MINETRA.CoreFoundation.General.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.General.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports System.Xml
Imports CFDLib.Entities.Complementos.Nomina12
Imports LORVAVEX.PROCNASA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos

Partial Public Class XmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Expects Row to carry FullFileName, Origen, ResultMessage and IdgMaestra columns. Any
    ''' exception raised here propagates to the caller, which is left to record the failure.
    ''' </summary>
    Private Sub importar_comprobante3_3(Row As DataRow, Counter As Integer, BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String)

        Dim BitacoraBAL As CLS_BitacoraBAL
        Dim gMaestraBAL As CLS_gMaestraBAL
        Dim gComprobanteBAL As CLS_gComprobanteBAL
        Dim gTrasladosBAL As CLS_gTrasladosBAL
        Dim gRetencionesBAL As CLS_gRetencionesBAL
        Dim ReciboBAL As CLS_ReciboBAL
        Dim Nominas As List(Of NominaEntity)
        Dim UUIDs As List(Of String)
        Dim Index As Integer
        Dim TotalNomina As Decimal
        Dim SubTotalNomina As Decimal
        Dim DescuentoNomina As Decimal
        Dim IoXMLBAL As CLS_IoXMLBAL

        gMaestraBAL = New CLS_gMaestraBAL()
        gComprobanteBAL = New CLS_gComprobanteBAL()
        BitacoraBAL = New CLS_BitacoraBAL()
        gTrasladosBAL = New CLS_gTrasladosBAL
        gRetencionesBAL = New CLS_gRetencionesBAL
        ReciboBAL = New CLS_ReciboBAL()
        Nominas = New List(Of NominaEntity)
        UUIDs = New List(Of String)
        Index = 0
        TotalNomina = 0
        SubTotalNomina = 0
        DescuentoNomina = 0
        IoXMLBAL = New CLS_IoXMLBAL()

        Dim ComprobanteInfo As CLS_ComprobanteInfo = New CLS_ComprobanteInfo
        ' Replaces the two-character sequences that appear when a UTF-8 ü or Ü is read as
        ' single-byte text, so names with a diaeresis reach the parser intact.
        ComprobanteInfo.CFDXML = IoXMLBAL.ReadTextFile(Row("FullFileName").ToString().Trim()).Replace("Ã¼", "ü").Replace("Ãœ", "Ü")
        ' Only the stripped text feeds the DataSet. The typed comprobante below is loaded straight
        ' from the file on disk and is unaffected by this stripping.
        IoXMLBAL.RemoveAddendaNode(ComprobanteInfo)
        IoXMLBAL.RemoveComplementosNode(ComprobanteInfo)
        Dim strReader As New StringReader(ComprobanteInfo.CFDXML)
        Dim dsCFDI As New DataSet()
        dsCFDI.ReadXml(strReader)
        ' The master object is built from the row, not from the parsed XML; a Nothing result
        ' aborts the import with an exception.
        Dim gMaestraInfo As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)
        Dim comprobante As cfdv3_3.Comprobante = cfdv3_3.Comprobante.LoadFromFile(CStr(Row("FullFileName")))
        If gMaestraInfo Is Nothing Then
            Throw New Exception("No he podido crear el objeto gMaestraInfo")
        Else
            ' The unsuffixed UUID is kept so that per-receipt and per-payment suffixes are always
            ' built from the original, never from an already suffixed value.
            Dim originalUUID As String = gMaestraInfo.uuid
            ' Default discount for the invoice path; the payroll loop overwrites it with each
            ' receipt's deductions.
            gMaestraInfo.Descuento = CDbl(GetDescuento33(comprobante))

            '15/07/2019
            IoXMLBAL.SetImpuestoISH(gMaestraInfo, comprobante)

            '21/06/2019
            If dsCFDI IsNot Nothing Then
                ' Each level is checked before indexing so that a document without a Nomina table,
                ' rows or Version column simply leaves Nominas empty. Only version 1.2 fills the
                ' list.
                If dsCFDI.Tables.Contains("Nomina") Then
                    If dsCFDI.Tables("Nomina").Rows.Count > 0 Then
                        If dsCFDI.Tables("Nomina").Columns.Contains("Version") Then
                            If dsCFDI.Tables("Nomina").Rows(0)("Version").ToString() = "1.2" Then
                                Nominas = ReciboBAL.CreateNomina12Object3_3_List(dsCFDI, comprobante)
                            End If
                        End If
                    End If
                End If
            End If

            ' UUIDs is passed by reference as a list, so whatever Save3_3_List adds to it is
            ' visible in the payroll loop below, where it is read by position.
            If gMaestraInfo.Origen = "Recibos de Nómina" Then
                Dim XMLValue As String = String.Empty
                ReciboBAL.Save3_3_List(CStr(Row("FullFileName")), Nominas, comprobante, UUIDs, XMLValue, gMaestraInfo.uuid)
            End If

            ' The checkbox flags are positional: client, supplier, worker, product,
            ' product-supplier, product-worker. FillAdditionalBooks receives them in exactly this
            ' order.
            If String.IsNullOrEmpty(CStr(Row("Origen"))) = False Then
                Dim listactive As List(Of Boolean) = New List(Of Boolean)
                listactive.Add(ClienteCheckEdit.Checked)
                listactive.Add(ProveedorCheckEdit.Checked)
                listactive.Add(TrabajadorCheckEdit.Checked)
                listactive.Add(ProductoCheckEdit.Checked)
                listactive.Add(ProdProveedorCheckEdit.Checked)
                listactive.Add(ProdTrabajadorCheckEdit.Checked)
                Call (New CLS_AdditionalComponentsBAL()).FillAdditionalBooks(gMaestraInfo.Origen, CStr(Row("FullFileName")), listactive)
            End If

            ' Payroll path: one master, one comprobante and one set of tax rows are saved for
            ' every Nomina in the file, all reusing the same gMaestraInfo object.
            If Nominas IsNot Nothing AndAlso Nominas.Count > 0 Then
                Dim NominaCarpetaFecha As String = Nothing
                For Each Nomina As NominaEntity In Nominas
                    ' For example, with TotalPercepciones 10000, TotalOtrosPagos 500 and
                    ' TotalDeducciones 1500, the subtotal is 10500, the total is 9000 and the
                    ' discount is 1500.
                    SubTotalNomina = Nomina.TotalPercepciones + Nomina.TotalOtrosPagos
                    TotalNomina = SubTotalNomina - Nomina.TotalDeducciones
                    DescuentoNomina = Nomina.TotalDeducciones
                    If String.IsNullOrEmpty(gMaestraInfo.ClaveNomina) = False Then
                        UUIDs.Add(gMaestraInfo.ClaveNomina)
                    End If
                    ReciboBAL.FillgMaestraObjectWithRecibo12_3_3_List(gMaestraInfo, Nomina)
                    ' UUIDs must hold an entry at position Index by now, either from Save3_3_List
                    ' or from the Add just above. Otherwise this indexing throws.
                    gMaestraInfo.ClaveNomina = UUIDs(Index)
                    ' The first receipt keeps the original UUID, and later ones become "uuid-1",
                    ' "uuid-2" and so on, so each saved record gets a distinct UUID.
                    If Index > 0 Then
                        gMaestraInfo.uuid = String.Format("{0}-{1}", originalUUID, Index)
                    End If
                    gMaestraInfo.Subtotal = CDbl(SubTotalNomina)
                    gMaestraInfo.Total = CDbl(TotalNomina)
                    gMaestraInfo.Descuento = CDbl(DescuentoNomina)

                    ' A non-positive id skips all detail rows for this receipt, but Index still
                    ' advances, so suffixes stay aligned with the receipt order.
                    Dim OperacionId As Integer = gMaestraBAL.Save(gMaestraInfo, CStr(Row("FullFileName")))
                    If OperacionId > 0 Then
                        Row("ResultMessage") = "Creando detalle.."

                        ' The comprobante detail is rebuilt from the row. Its UUID and amounts are
                        ' then overwritten per receipt so that they match the master record.
                        Dim gComprobanteInfo As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, OperacionId, "3.3")
                        If gComprobanteInfo Is Nothing Then
                            Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                        End If
                        If Index > 0 Then
                            gComprobanteInfo.UUID = String.Format("{0}-{1}", originalUUID, Index)
                        End If
                        gComprobanteInfo.Subtotal = CDbl(SubTotalNomina)
                        gComprobanteInfo.Total = CDbl(TotalNomina)
                        gComprobanteInfo.Descuento = CDbl(DescuentoNomina)

                        gComprobanteBAL.Save(gComprobanteInfo)
                        '21/06/2019
                        If comprobante.Impuestos.Retenciones.Count > 0 Then
                            Dim CLS_gRetencionesInfoList As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, OperacionId, "3.3")
                            For Each gRetencion As CLS_gRetencionesInfo In CLS_gRetencionesInfoList
                                gRetencionesBAL.Save(gRetencion)
                            Next
                        End If
                        If comprobante.Impuestos.Traslados.Count > 0 Then
                            Dim CLS_gTrasladosInfoList As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, OperacionId, "3.3")
                            For Each gTraslado As CLS_gTrasladosInfo In CLS_gTrasladosInfoList
                                gTrasladosBAL.Save(gTraslado)
                            Next
                        End If

                        ' A payment-type document in this path also stores its payment complement,
                        ' against the current OperacionId.
                        If comprobante.TipoDeComprobante = cfdv3_3.c_TipoDeComprobante.P Then
                            'se guardan los complementos
                            Call ReciboBAL.Save3_3Pagos(CStr(Row("FullFileName")), OperacionId, gMaestraBAL.ConnectionString, True)
                        End If

                        ' Links the stored receipt data identified by ClaveNomina to the master
                        ' record carrying this, possibly suffixed, UUID.
                        ReciboBAL.ActualizarComprobanteIdXUUID(gMaestraInfo.ClaveNomina, gMaestraInfo.uuid)

                        Row("ResultMessage") = "Importado ok"

                        BitacoraInfo.IdgMaestra = OperacionId
                        Row("IdgMaestra") = OperacionId
                        BitacoraInfo.Message = CStr(Row("ResultMessage"))

                        ' Holds the date folder of the last successfully saved receipt; it stays
                        ' Nothing if no receipt was saved.
                        NominaCarpetaFecha = gComprobanteInfo.InvoiceDate.ToString("_yyyyMM")
                    End If
                    Index += 1
                    ' The ID is cleared before the next iteration reuses gMaestraInfo, so the next
                    ' Save does not carry the previous record's ID.
                    gMaestraInfo.ID = 0
                Next
                ' The file is moved once, after every receipt has been processed, and only when at
                ' least one of them was saved.
                If NominaCarpetaFecha IsNot Nothing Then
                    Call CLS_IoXMLBAL.Movexml(CStr(Row("FullFileName")), ProcessedPath, NominaCarpetaFecha)
                End If

            ElseIf comprobante.TipoDeComprobante = cfdv3_3.c_TipoDeComprobante.P Then
                '27/02/2022
                Dim compPagosBAL = New CLS_ComplementosPagosBAL()
                ' Payment path: each Pago becomes its own master and comprobante record. If the
                ' list is Nothing, nothing is saved, no status is written and the file is not
                ' moved.
                Dim listPagos As List(Of CLS_Pago) = compPagosBAL.GetListPagosFromXML(CStr(Row("FullFileName")), True)

                If listPagos IsNot Nothing Then
                    Dim pagoOperacionId = 0
                    Dim pagoIndex = 0
                    Dim pagoOriginalUUID = gMaestraInfo.uuid
                    Dim pagoCarpetaFecha As String = Nothing

                    For Each _pago As CLS_Pago In listPagos

                        ' The shared gMaestraInfo is reset and refilled with this payment's date
                        ' and amount before each save.
                        gMaestraInfo.ID = 0
                        gMaestraInfo.FechaPago = Convert.ToDateTime(_pago.FechaPago)
                        gMaestraInfo.MontoPago = Convert.ToDecimal(_pago.Monto)
                        gMaestraInfo.IsValid = True

                        ' Suffixing works as in the payroll path. For example, three payments give
                        ' "uuid", "uuid-1" and "uuid-2".
                        If pagoIndex > 0 Then
                            gMaestraInfo.uuid = String.Format("{0}-{1}", pagoOriginalUUID, pagoIndex.ToString())
                        End If

                        pagoOperacionId = gMaestraBAL.Save(gMaestraInfo, CStr(Row("FullFileName")))
                        Dim gComprobanteInfo As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, pagoOperacionId, "3.3")

                        If pagoIndex > 0 Then
                            gComprobanteInfo.UUID = String.Format("{0}-{1}", pagoOriginalUUID, pagoIndex.ToString())
                        End If

                        gComprobanteBAL.Save(gComprobanteInfo)
                        pagoCarpetaFecha = gComprobanteInfo.InvoiceDate.ToString("_yyyyMM")
                        ' Parent keys chain downward. The master id goes on the Pago, the id
                        ' returned by Insert2 goes on its related documents and tax groups, and
                        ' the id from Insert4 goes on that group's retentions and transfers.
                        _pago.OperacionId = pagoOperacionId

                        Dim pagoId = compPagosBAL.Insert2(_pago, gMaestraBAL.ConnectionString)

                        For Each docRelacionado As CLS_DoctoRelacionado In _pago.Documentos
                            docRelacionado.OperacionId = pagoId

                            compPagosBAL.Insert3(docRelacionado, gMaestraBAL.ConnectionString)
                        Next

                        For Each compImpuestos As CLS_Impuestos In _pago.Impuestos
                            compImpuestos.OperacionId = pagoId

                            Dim impuestoId = compPagosBAL.Insert4(compImpuestos, gMaestraBAL.ConnectionString)

                            For Each retencionPago As CLS_Retencion In compImpuestos.Retenciones

                                retencionPago.OperacionId = impuestoId
                                compPagosBAL.Insert5(retencionPago, gMaestraBAL.ConnectionString)

                            Next

                            For Each trasladoPago As CLS_Traslado In compImpuestos.Traslados

                                trasladoPago.OperacionId = impuestoId
                                compPagosBAL.Insert6(trasladoPago, gMaestraBAL.ConnectionString)

                            Next
                        Next

                        pagoIndex = pagoIndex + 1
                    Next

                    ' The row and the log report the id of the last payment saved. Earlier
                    ' payments are stored but not reported here.
                    Row("ResultMessage") = "Importado ok"

                    BitacoraInfo.IdgMaestra = pagoOperacionId
                    Row("IdgMaestra") = pagoOperacionId
                    BitacoraInfo.Message = CStr(Row("ResultMessage"))

                    If pagoCarpetaFecha IsNot Nothing Then
                        Call CLS_IoXMLBAL.Movexml(CStr(Row("FullFileName")), ProcessedPath, pagoCarpetaFecha)
                    End If

                    ' Returns here so that the invoice path below never runs for a payment
                    ' document.
                    Return
                End If

            Else

                ' Invoice path: a single master record, followed by its comprobante, per-product
                ' taxes, retentions, transfers and foreign-trade data.
                gMaestraInfo.LugarExpedicion = comprobante.LugarExpedicion
                Dim OperacionId1 As Integer = gMaestraBAL.Save(gMaestraInfo, CStr(Row("FullFileName")))
                If OperacionId1 > 0 Then
                    Row("ResultMessage") = "Creando detalle.."
                    Dim gComprobanteInfo As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, OperacionId1, "3.3")
                    If gComprobanteInfo Is Nothing Then
                        Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                    End If
                    Dim Result = gComprobanteBAL.Save(gComprobanteInfo)

                    '15/07/2019
                    Dim ImpuestoProducto_BAL = New CLS_ImpuestoProducto_BAL()
                    ' Per-product taxes are derived from the value returned by the comprobante
                    ' save, together with the saved comprobante info.
                    Dim ImpuestosProductoList = ImpuestoProducto_BAL.GetImpuestos(Result, gComprobanteInfo)

                    ImpuestoProducto_BAL.SaveList(ImpuestosProductoList)

                    Dim CLS_gRetencionesInfoLocalList As List(Of CLS_gRetencionesInfo) = IoXMLBAL.GetRetencionesLocales33(OperacionId1, comprobante)
                    ' Local retentions are read first so that the block also runs when the
                    ' document has only local ones. The row-derived list is then extended with
                    ' them before saving.
                    If comprobante.Impuestos.Retenciones.Count > 0 OrElse CLS_gRetencionesInfoLocalList.Count > 0 Then
                        Dim CLS_gRetencionesInfoList As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, OperacionId1, "3.3")

                        CLS_gRetencionesInfoList.AddRange(CLS_gRetencionesInfoLocalList)

                        For Each gRetencion As CLS_gRetencionesInfo In CLS_gRetencionesInfoList
                            gRetencionesBAL.Save(gRetencion)
                        Next
                    End If
                    '27/10/2021
                    Dim CLS_gTrasladosInfoLocalList As List(Of CLS_gTrasladosInfo) = IoXMLBAL.GetTrasladosLocales33(OperacionId1, comprobante)
                    ' Transfers follow the same rule: document-level and local transfers are
                    ' merged into one list and saved together.
                    If comprobante.Impuestos.Traslados.Count > 0 OrElse CLS_gTrasladosInfoLocalList.Count > 0 Then

                        Dim CLS_gTrasladosInfoList As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, OperacionId1, "3.3")
                        If (CLS_gTrasladosInfoLocalList IsNot Nothing) AndAlso CLS_gTrasladosInfoLocalList.Count > 0 Then
                            CLS_gTrasladosInfoList.AddRange(CLS_gTrasladosInfoLocalList)
                        End If

                        For Each gTraslado As CLS_gTrasladosInfo In CLS_gTrasladosInfoList
                            gTrasladosBAL.Save(gTraslado)
                        Next
                    End If
                    '18/07/2019
                    If Me.ComplementoComercioExterior IsNot Nothing AndAlso Me.ComplementoComercioExterior.Count > 0 Then
                        Dim gComercioExteriorBAL = New CLS_gComercioExteriorBAL()
                        Me.ComplementoComercioExterior(0).OperacionId = OperacionId1
                        gComercioExteriorBAL.DeleteComercioExterior("ComercioExterior", OperacionId1)
                        Dim gComercioExteriorId As Integer = gComercioExteriorBAL.Save_ComercioExterior(Me.ComplementoComercioExterior(0), OperacionId1)
                        ' Goods are saved only under a valid complement id, and specific
                        ' descriptions only under a valid goods id. A failed save skips its
                        ' children.
                        If (gComercioExteriorId > 0) Then
                            If Me.ComplementoComercioExterior(0).Mercancias.Count > 0 Then
                                gComercioExteriorBAL.DeleteComercioExterior("Mercancia", gComercioExteriorId)
                                For Each ComercioExteriorMercancia As CLS_Mercancia In Me.ComplementoComercioExterior(0).Mercancias
                                    ComercioExteriorMercancia.OperacionId = gComercioExteriorId
                                    Dim MercanciaId As Integer = gComercioExteriorBAL.Save_Mercancia(ComercioExteriorMercancia, gComercioExteriorId)
                                    If (MercanciaId > 0) Then
                                        If ComercioExteriorMercancia.DescripcionesEspecificas.Count > 0 Then
                                            gComercioExteriorBAL.DeleteComercioExterior("DescripcionEspecifica", MercanciaId)
                                            For Each DescripcionEspecifica As CLS_DescripcionEspecifica In ComercioExteriorMercancia.DescripcionesEspecificas
                                                DescripcionEspecifica.OperacionId = MercanciaId
                                                '26/07/2019
                                                gComercioExteriorBAL.Save_DescripcionEspecifica(DescripcionEspecifica, MercanciaId)
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If

                    Row("ResultMessage") = "Importado ok"
                    BitacoraInfo.IdgMaestra = OperacionId1
                    Row("IdgMaestra") = OperacionId1
                    BitacoraInfo.Message = CStr(Row("ResultMessage"))
                    ' The file is moved only after every detail table has been written, into the
                    ' folder named for the invoice date.
                    Call CLS_IoXMLBAL.Movexml(CStr(Row("FullFileName")), ProcessedPath, gComprobanteInfo.InvoiceDate.ToString("_yyyyMM"))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and shows the chosen path in the ButtonEdit that raised the
    ''' event. Cancelling or choosing an empty path leaves the text unchanged.
    ''' </summary>
    Private Sub ImportXMLRecibidasEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibidasEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same folder picker, for the receipts path editor.
    ''' </summary>
    Private Sub ImportXMLRecibosEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibosEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Rechecks a stored document against the SAT status service and updates its cancellation
    ''' flags. A company must be configured first, and the master ID comes from the row's IdgMaestra
    ''' column.
    ''' </summary>
    Private Sub ValidarDocumento(Row As DataRow)
        Dim CompaniaInfo As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo()

        If CompaniaInfo Is Nothing OrElse CompaniaInfo.Id = 0 Then
            Throw New Exception("No tiene una empresa configurada.")
        End If

        Dim gMaestraBAL = New CLS_gMaestraBAL
        Dim gMaestraInfo As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)
        If gMaestraInfo IsNot Nothing Then gMaestraInfo.ID = CInt(Row("IdgMaestra"))

        If gMaestraInfo IsNot Nothing Then
            Dim vigente As Boolean = True
            Dim counterVigente As Integer = 0
            Dim CounterCancelado As Integer = 0
            Dim gMaestraBAL2 As New CLS_gMaestraBAL

            Dim gMaestraDSXML As XmlDocument = New XmlDocument()
            ' LoadXml throws if the XML stored on the master record is malformed, which stops
            ' validation before the SAT query.
            gMaestraDSXML.LoadXml(gMaestraInfo.XML)
            Dim CFDI As New DataSet()
            Dim IoXMLBAL As CLS_IoXMLBAL = New CLS_IoXMLBAL()
            Dim ComprobanteInfo = New CLS_ComprobanteInfo
            ComprobanteInfo.CFDXML = gMaestraInfo.XML
            IoXMLBAL.RemoveAddendaNode(ComprobanteInfo)
            IoXMLBAL.RemoveComplementosNode(ComprobanteInfo)

            Dim strReader As New StringReader(ComprobanteInfo.CFDXML)

            CFDI.ReadXml(strReader)

            Dim CFDI_Comceptos As New DataTable

            ' The total is read from the first row of the first table that ReadXml builds from the
            ' stripped XML, and is sent as part of the SAT query.
            Dim total As Decimal = CDec(CFDI.Tables(0).Rows(0)("total").ToString)
            Dim CompBAL = New CLS_ComprobanteBAL
            Dim EstatusMaestraBAL = New CLS_gMaestraBAL
            Dim result = CompBAL.EstatusAnteSAT(gMaestraInfo.RFCEmisor, gMaestraInfo.RFCReceptor, CDbl(total), gMaestraInfo.uuid)
            Dim VerificacionSAT As Boolean = False
            ' Only "VIGENTE" and "CANCELADO" count as an answer. Any other result leaves the
            ' stored record untouched.
            If result = "VIGENTE" Or result = "CANCELADO" Then
                VerificacionSAT = True

                If result = "VIGENTE" Then
                    vigente = True
                End If
                If result = "CANCELADO" Then
                    vigente = False
                End If
            End If
            If VerificacionSAT Then
                ' Either answer marks the record valid. Only a CANCELADO answer sets Cancelado and
                ' the "Cancelado" information text.
                If vigente = False Then
                    CounterCancelado += 1
                    gMaestraInfo.Cancelado = True
                    gMaestraInfo.Informacion = "Cancelado"
                    gMaestraInfo.IsValid = True
                Else
                    gMaestraInfo.Cancelado = False
                    gMaestraInfo.Informacion = "Documento Válido."
                    gMaestraInfo.IsValid = True
                End If
                ' Persists the updated flags through ActualizarFechaCambioEstatus whenever SAT
                ' gave a definite answer.
                If EstatusMaestraBAL.ActualizarFechaCambioEstatus(gMaestraInfo) > 0 Then
                End If
            Else
                counterVigente += 1
            End If

            ' Pumps pending window messages so the form stays responsive around the blocking SAT
            ' query.
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' The document-level discount wins when it is non-zero. Otherwise the positive concept
    ''' discounts are summed. For example, discounts of 0 at document level and 50, 25 and 0 on
    ''' concepts give 75, while a document discount of 100 gives 100 and the concepts are ignored.
    ''' </summary>
    Private Function GetDescuento33(Comprobante As cfdv3_3.Comprobante) As Decimal
        Dim descuento As Double = Comprobante.Descuento
        If descuento = 0 Then
            For index As Integer = 0 To Comprobante.Conceptos.Count - 1
                If Comprobante.Conceptos(index).Descuento > 0 Then
                    descuento += Comprobante.Conceptos(index).Descuento
                End If
            Next
        End If
        Return CDec(descuento)
    End Function

    ''' <summary>
    ''' A 3.2 document's discount is taken only from the comprobante itself, converted to Decimal.
    ''' </summary>
    Private Function GetDescuento32(Comprobante As cfdv3_2.Comprobante) As Decimal
        Dim descuento As Double = Comprobante.descuento
        Return CDec(descuento)
    End Function

    ''' <summary>
    ''' When no company data exists, offers to open the company configuration book. The form then
    ''' closes and disposes itself whether or not the user accepts.
    ''' </summary>
    Private Sub LoadCompanyConfig_()

        Try
            Dim _CLS_CompaniaBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim CompaniaInfoEntity As CLS_CompaniaInfo = New CLS_CompaniaInfo

            CompaniaInfoEntity = _CLS_CompaniaBAL.GetCompaniaInfo()
            If CompaniaInfoEntity Is Nothing Then
                If MessageBox.Show($"Configure los datos de la compañia antes de continuar.{vbCrLf}¿Abrir configuración?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                    Dim BookInfo As New CLS_BookInfo
                    Dim BookBAL As CLS_Book = New CLS_Book()
                    ' The configuration form is opened on the book looked up by the key
                    ' "eFact_CompanyInfo".
                    BookInfo = BookBAL.GetBook("eFact_CompanyInfo")

                    Using openedForm As New CompanyInfoForm
                        openedForm.BookId = BookInfo.Id
                        openedForm.ShowDialog()
                    End Using
                End If

                Me.Close()
                Me.Dispose()
            End If

        Catch ex As Exception
            ' Errors are shown only in interactive use. In automatic mode they are swallowed
            ' silently.
            If Not Me.IsAutomatic Then
                MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try
    End Sub

#End Region

End Class
