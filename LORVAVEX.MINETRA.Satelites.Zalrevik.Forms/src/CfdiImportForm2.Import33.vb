' Imports CFDI 3.3 XML files into the gMaestra tables and their detail tables, and feeds
' downloaded XML batches into that import. importar_comprobante3_3 reads one file twice: as a
' DataSet built from the cleaned text, and as a typed cfdv3_3.Comprobante loaded from disk. It
' then takes one of three paths: one record per payroll receipt, one record per payment in a
' payment-type voucher, or a single record with taxes and foreign-trade data. Each path saves the
' header through CLS_gMaestraBAL first and uses the returned id as the parent key of its detail
' rows, then writes the outcome into the grid row and the log entry. ImportResults writes each
' downloaded XML to a temporary file, runs it through ImportDocument and ImportComprobante, and
' deletes it. ValidarDocumento re-reads a stored record's XML to update its cancellation status,
' and the GetDescuento helpers compute header discounts.
#Region " Imports "

Imports System.IO
Imports System.Text
Imports System.Threading

Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraExport
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraGrid.Views.BandedGrid.Helpers
Imports DevExpress.XtraGrid.Views.Base.ViewInfo

Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Core
Imports LORVAVEX.MINETRA.Modules.Connection
Imports LORVAVEX.MINETRA.Modules.ControlItem
Imports LORVAVEX.MINETRA.Modules.CsvWriter
Imports LORVAVEX.MINETRA.Modules.Tools.CLS_EncryptTools
Imports LORVAVEX.MINETRA.Modules.Report
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CFDI32
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Products
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Enums

Imports DevExpress.XtraBarsDemo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.DXErrorProvider
Imports LORVAVEX.MINETRA.Core.Enums
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.ServiceReference1_ALEN
Imports CFDLib.Core
Imports CFDLib.BusinessLayer
Imports CFDLib.Entities
Imports CFDLib.Entities.CFD40
Imports CFDLib.Entities.Complementos.Nomina12
Imports CFDLib.Enums
Imports System.ServiceModel
#End Region

Partial Public Class CfdiImportForm2
    Inherits WinForms.eBookGeneralRibbonForm

#Region " Métodos Privados "

#Region " Documentos "

    ''' <summary>
    ''' Imports the file named in Row("FullFileName") and reports back through Row("ResultMessage"),
    ''' Row("IdgMaestra") and BitacoraInfo. Errors building the header or detail objects are thrown
    ''' to the caller rather than logged here.
    ''' </summary>
    Private Sub importar_comprobante3_3(ByVal Row As DataRow, ByVal BitacoraInfo As CLS_BitacoraInfo)

        Dim gMaestraBAL As New CLS_gMaestraBAL
        Dim gComprobanteBAL As New CLS_gComprobanteBAL
        Dim bitacoraBAL As New CLS_BitacoraBAL

        Dim trasladosBAL As New CLS_gTrasladosBAL
        Dim retencionesBAL As New CLS_gRetencionesBAL
        Dim reciboBAL As New CLS_ReciboBAL

        ' NominasList holds the payroll complements found in the file, and NominasUUID collects
        ' the payroll keys. maxNominas counts loop passes, so it serves both as the index into
        ' NominasUUID and as the uuid suffix.
        Dim NominasList As New List(Of CFDLib.Entities.Complementos.Nomina12.NominaEntity)
        Dim NominasUUID As New List(Of String)
        Dim maxNominas As Integer = 0
        Dim TotalOperacion As Decimal = 0.0
        Dim Total As Decimal = 0.0
        Dim Descuento As Decimal = 0.0


        Dim uuid As String

        Dim iobal As CLS_IoXMLBAL
        Dim _gMaestraInfo As CLS_gMaestraInfo
        Dim Comprobante33 As cfdv3_3.Comprobante
        Dim cFDXML As String
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim dsComprobante As DataSet

        iobal = New CLS_IoXMLBAL()

        ComprobanteInfo = New CLS_ComprobanteInfo()

        ' Turns the two-character sequences back into ü and Ü, repairing text whose UTF-8 bytes
        ' were read as single-byte characters, before the XML is parsed.
        ComprobanteInfo.CFDXML = iobal.ReadTextFile(Row("FullFileName").ToString().Trim()).Replace("Ã¼", "ü").Replace("Ãœ", "Ü")

        ' Addenda and complement nodes are stripped only from the in-memory text used for the
        ' DataSet. The typed Comprobante33 below is loaded from the file on disk instead.
        iobal.RemoveAddendaNode(ComprobanteInfo)
        iobal.RemoveComplementosNode(ComprobanteInfo)

        Dim xmlReader1 As New System.IO.StringReader(ComprobanteInfo.CFDXML)

        dsComprobante = New DataSet

        dsComprobante.ReadXml(xmlReader1)

        _gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)

        Comprobante33 = cfdv3_3.Comprobante.LoadFromFile(Row("FullFileName"))

        If _gMaestraInfo Is Nothing Then
            Throw New Exception("No he podido crear el objeto gMaestraInfo")
        Else
            ' The original uuid is kept in a local variable so that suffixed copies such as
            ' "ABC-1" and "ABC-2" are always derived from "ABC" and never from an already suffixed
            ' value.
            uuid = _gMaestraInfo.uuid
            ' Replaces the header discount with the value from GetDescuento33, which falls back to
            ' summing concept discounts.
            _gMaestraInfo.Descuento = Me.GetDescuento33(Comprobante33)
        End If

        Dim PosNomina As Integer = 0

        ' Payroll data is read only when the DataSet has a non-empty Nomina table whose first row
        ' declares Version "1.2". Otherwise NominasList stays empty and the payroll loop below is
        ' skipped.
        If Not dsComprobante Is Nothing AndAlso dsComprobante.Tables.Contains("Nomina") AndAlso dsComprobante.Tables("Nomina").Rows.Count > 0 Then
            'Nominas
            If dsComprobante.Tables("Nomina").Columns.Contains("Version") AndAlso dsComprobante.Tables("Nomina").Rows(0)("Version").ToString = "1.2" Then

                NominasList = reciboBAL.CreateNomina12Object3_3_List(dsComprobante, Comprobante33)

            End If


        End If

        Dim successfull As Boolean
        ' Only rows whose Origen is "Recibos de Nómina" go through Save3_3_List. It receives
        ' NominasUUID, the list the payroll loop later indexes, so it runs before that loop.
        If _gMaestraInfo.Origen = "Recibos de Nómina" Then
            Dim uuid33 As String = String.Empty

            successfull = reciboBAL.Save3_3_List(Row("FullFileName"), NominasList, Comprobante33, NominasUUID, uuid33, _gMaestraInfo.uuid)
        End If

#Region " Libros default "

        Dim additionalBooks As List(Of Boolean)

        ' The six checkbox states are added in a fixed order (customer, supplier, worker, product,
        ' supplier product, worker product) and passed as one positional list.
        If Not String.IsNullOrEmpty(Row("Origen")) Then
            additionalBooks = New List(Of Boolean)
            additionalBooks.Add(ClienteCheckEdit.Checked)
            additionalBooks.Add(ProveedorCheckEdit.Checked)
            additionalBooks.Add(TrabajadorCheckEdit.Checked)
            additionalBooks.Add(ProductoCheckEdit.Checked)
            additionalBooks.Add(ProdProveedorCheckEdit.Checked)
            additionalBooks.Add(ProdTrabajadorCheckEdit.Checked)
            Dim additionalBAL As New CLS_AdditionalComponentsBAL
            additionalBAL.FillAdditionalBooks(_gMaestraInfo.Origen, Row("FullFileName"), additionalBooks)
        End If

#End Region

        Dim ComplementosPagosBAL As CLS_ComplementosPagosBAL
        Dim listaPagos As List(Of CLS_Pago)

        ' The branch is chosen in this order: payroll receipts first, then payment vouchers (type
        ' P), then every other voucher type.
        If NominasList IsNot Nothing AndAlso NominasList.Count > 0 Then

            For Each objNomina In NominasList

                ' Worked example: perceptions 10000 plus other payments 500 give a subtotal of
                ' 10500. Deductions of 1500 give a total of 9000 and a discount of 1500.
                TotalOperacion = objNomina.TotalPercepciones + objNomina.TotalOtrosPagos
                Total = TotalOperacion - objNomina.TotalDeducciones
                Descuento = objNomina.TotalDeducciones

                ' A non-empty ClaveNomina is appended on each pass, so NominasUUID grows by one
                ' entry per receipt in that case.
                If Not String.IsNullOrEmpty(_gMaestraInfo.ClaveNomina) Then
                    NominasUUID.Add(_gMaestraInfo.ClaveNomina)
                End If

                successfull = reciboBAL.FillgMaestraObjectWithRecibo12_3_3_List(_gMaestraInfo, objNomina)

                ' Takes the key at position maxNominas. NominasUUID therefore needs at least
                ' maxNominas + 1 entries at this point.
                _gMaestraInfo.ClaveNomina = NominasUUID(maxNominas)


                ' The first receipt keeps the bare uuid. Later receipts get "-1", "-2" and so on,
                ' so each saved record has its own uuid.
                If maxNominas > 0 Then
                    _gMaestraInfo.uuid = String.Format("{0}-{1}", uuid, maxNominas)
                End If

                _gMaestraInfo.Subtotal = Decimal.ToDouble(TotalOperacion)
                _gMaestraInfo.Total = Decimal.ToDouble(Total)
                _gMaestraInfo.Descuento = Decimal.ToDouble(Descuento)

                ' A return value of 0 or less skips all detail writes for this receipt, and the
                ' row message stays at its previous value.
                Dim ourRowID As Integer = gMaestraBAL.Save(_gMaestraInfo, Row("FullFileName"))

                If ourRowID > 0 Then

                    Row("ResultMessage") = "Creando detalle.."

                    ' The detail object is created from the grid row with the same parent id. Its
                    ' uuid and amounts are then overwritten so they match this receipt's header.
                    Dim gComprobanteInfo As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, ourRowID, "3.3", "")

                    If gComprobanteInfo Is Nothing Then
                        Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                    Else
                        If maxNominas > 0 Then
                            gComprobanteInfo.UUID = String.Format("{0}-{1}", uuid, maxNominas)
                        End If

                        gComprobanteInfo.Subtotal = Decimal.ToDouble(TotalOperacion)
                        gComprobanteInfo.Total = Decimal.ToDouble(Total)
                        gComprobanteInfo.Descuento = Decimal.ToDouble(Descuento)

                        gComprobanteBAL.Save(gComprobanteInfo)

                        ' Retentions and transfers are written only when the voucher's tax section
                        ' lists them. The saved rows are built from the grid row under the new
                        ' parent id.
                        If Comprobante33.Impuestos.Retenciones.Count > 0 Then
                            Dim rList As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, ourRowID, "3.3")
                            For Each Retencion In rList
                                retencionesBAL.Save(Retencion)
                            Next
                        End If

                        If Comprobante33.Impuestos.Traslados.Count > 0 Then
                            Dim tList As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, ourRowID, "3.3")
                            For Each Traslado In tList
                                trasladosBAL.Save(Traslado)
                            Next
                        End If

                        '3_3
                        If Comprobante33.TipoDeComprobante = cfdv3_3.c_TipoDeComprobante.P Then
                            reciboBAL.Save3_3Pagos(Row("FullFileName"), ourRowID, gMaestraBAL.ConnectionString, True)
                        End If

                        ' Links the stored payroll key to this receipt's uuid after the header and
                        ' its details have been saved.
                        reciboBAL.ActualizarComprobanteIdXUUID(_gMaestraInfo.ClaveNomina, _gMaestraInfo.uuid)

                        Row("ResultMessage") = "Importado ok"
                        BitacoraInfo.IdgMaestra = ourRowID
                        Row("IdgMaestra") = ourRowID
                        BitacoraInfo.Message = Row("ResultMessage")
                    End If

                End If

                ' Resetting ID to 0 keeps the next receipt from being saved with the id returned
                ' for this one, since the same header object is reused.
                maxNominas += 1
                _gMaestraInfo.ID = 0

            Next

        ElseIf Comprobante33.TipoDeComprobante = cfdv3_3.c_TipoDeComprobante.P Then

            ComplementosPagosBAL = New CLS_ComplementosPagosBAL
            ' Each payment in the complement becomes its own header record, and each record is the
            ' parent of that payment's detail rows.
            listaPagos = ComplementosPagosBAL.GetListPagosFromXML(Row("FullFileName"), True)

            If Not listaPagos Is Nothing Then
                Dim lastId As Integer = 0
                Dim LoopNumber As Integer = 0
                ' oldUUID keeps the unsuffixed uuid. The first payment uses it as-is, and later
                ' ones get "-1", "-2" and so on.
                Dim oldUUID As String = _gMaestraInfo.uuid
                For Each objPago In listaPagos
                    ' ID is cleared before each save so every payment produces a new header id
                    ' instead of reusing the previous one.
                    _gMaestraInfo.ID = 0
                    _gMaestraInfo.FechaPago = Convert.ToDateTime(objPago.FechaPago)
                    _gMaestraInfo.MontoPago = Convert.ToDecimal(objPago.Monto)
                    _gMaestraInfo.IsValid = True

                    If LoopNumber > 0 Then
                        _gMaestraInfo.uuid = String.Format("{0}-{1}", oldUUID, LoopNumber.ToString)
                    End If

                    ' Unlike the other branches, this id is not checked before building the detail
                    ' object and the payment rows that hang from it.
                    lastId = gMaestraBAL.Save(_gMaestraInfo, Row("FullFileName"))

                    Dim gComprobanteInfo As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, lastId, "3.3", "")

                    If LoopNumber > 0 Then
                        gComprobanteInfo.UUID = String.Format("{0}-{1}", oldUUID, LoopNumber.ToString)
                    End If

                    gComprobanteBAL.Save(gComprobanteInfo)

                    ' Keys chain through three levels: the payment row points to the header id,
                    ' related documents and taxes point to the payment id, and each tax's
                    ' retentions and transfers point to that tax's id.
                    objPago.OperacionId = lastId
                    Dim idPagos As Integer = ComplementosPagosBAL.Insert2(objPago, gMaestraBAL.ConnectionString)

                    'Documentos Relacionados
                    For Each documento In objPago.Documentos
                        documento.OperacionId = idPagos
                        ComplementosPagosBAL.Insert3(documento, gMaestraBAL.ConnectionString)
                    Next

                    'Impuestos
                    For Each impuesto In objPago.Impuestos
                        impuesto.OperacionId = idPagos
                        Dim idImpuesto As Integer = ComplementosPagosBAL.Insert4(impuesto, gMaestraBAL.ConnectionString)

                        For Each retencion In impuesto.Retenciones
                            retencion.OperacionId = idImpuesto
                            ComplementosPagosBAL.Insert5(retencion, gMaestraBAL.ConnectionString)
                        Next

                        For Each traslado In impuesto.Traslados
                            traslado.OperacionId = idImpuesto
                            ComplementosPagosBAL.Insert6(traslado, gMaestraBAL.ConnectionString)
                        Next
                    Next

                    LoopNumber += 1
                Next

                ' The row reports only the last header id. With an empty payment list, lastId
                ' stays 0 and that 0 is what gets recorded.
                Row("ResultMessage") = "Importado ok"
                BitacoraInfo.IdgMaestra = lastId
                Row("IdgMaestra") = lastId
                BitacoraInfo.Message = Row("ResultMessage")
            End If

        Else

            ' Only this path copies LugarExpedicion from the typed voucher into the header before
            ' saving.
            _gMaestraInfo.LugarExpedicion = Comprobante33.LugarExpedicion

            Dim ourRowID As Integer = gMaestraBAL.Save(_gMaestraInfo, Row("FullFileName"))

            If ourRowID > 0 Then

                Row("ResultMessage") = "Creando detalle.."

                Dim gComprobanteInfo As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, ourRowID, "3.3", "")

                If gComprobanteInfo Is Nothing Then
                    Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                Else
                    gComprobanteBAL.Save(gComprobanteInfo)

                    ' Local retentions are computed first, so that they can start the retention
                    ' write even when the voucher lists no federal retentions. They are then
                    ' appended to the federal list and saved together.
                    Dim LocalesDeduccionesList As List(Of CLS_gRetencionesInfo) = iobal.GetRetencionesLocales33(ourRowID, Comprobante33)

                    If Comprobante33.Impuestos.Retenciones.Count > 0 OrElse LocalesDeduccionesList.Count > 0 Then
                        Dim rList As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, ourRowID, "3.3")
                        rList.AddRange(LocalesDeduccionesList)

                        For Each Retencion In rList
                            retencionesBAL.Save(Retencion)
                        Next

                    End If

                    If Comprobante33.Impuestos.Traslados.Count > 0 Then
                        Dim tList As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, ourRowID, "3.3")
                        For Each Traslado In tList
                            trasladosBAL.Save(Traslado)
                        Next
                    End If

                    Dim IdComercioExt As Integer
                    Dim ComExtBal As CLS_gComercioExteriorBAL

                    'COMERCIO EXTERIOR
                    If Not ComplementoComercioExterior Is Nothing AndAlso Not ComplementoComercioExterior.Count = 0 Then
                        ComExtBal = New CLS_gComercioExteriorBAL

                        ComplementoComercioExterior(0).OperacionId = ourRowID

                        ' Borrar registros de CE, Mercancia y Desc Especifica para prevenir duplicados
                        ComExtBal.DeleteComercioExterior("ComercioExterior", ourRowID)

                        ' Each level is saved only when its parent save returned a positive id.
                        ' The chain runs from foreign trade to goods to specific descriptions, and
                        ' each child carries its parent's id in OperacionId.
                        IdComercioExt = ComExtBal.Save_ComercioExterior(ComplementoComercioExterior(0), ourRowID)

                        If IdComercioExt > 0 Then
                            If ComplementoComercioExterior(0).Mercancias.Count > 0 Then

                                ' Borrar registros de mercancia y desc especifica para prevenir duplicados
                                ComExtBal.DeleteComercioExterior("Mercancia", IdComercioExt)

                                Dim IdMercancia As Integer

                                For Each m In ComplementoComercioExterior(0).Mercancias
                                    m.OperacionId = IdComercioExt
                                    IdMercancia = ComExtBal.Save_Mercancia(m, IdComercioExt)

                                    If IdMercancia > 0 Then

                                        If m.DescripcionesEspecificas.Count > 0 Then
                                            ' Borrar registros de desc especifica para prevenir duplicados
                                            ComExtBal.DeleteComercioExterior("DescripcionEspecifica", IdMercancia)

                                            For Each ds In m.DescripcionesEspecificas
                                                ds.OperacionId = IdMercancia
                                                ComExtBal.Save_DescripcionEspecifica(ds, IdMercancia)

                                            Next
                                        End If
                                    End If

                                Next

                            End If

                        End If

                    End If


                    Row("ResultMessage") = "Importado ok"
                    BitacoraInfo.IdgMaestra = ourRowID
                    Row("IdgMaestra") = ourRowID
                    BitacoraInfo.Message = Row("ResultMessage")
                End If

            End If

        End If

    End Sub

#Region " Pageable "

    ''' <summary>
    ''' Updates the cancellation state of a record that has already been imported. The grid row must
    ''' carry the record's IdgMaestra, and a company must be configured first.
    ''' </summary>
    Private Sub ValidarDocumento(Row As DataRow)
        Dim CompaniaBAL As New CLS_CompaniaBAL
        Dim CompaniaInfo As CLS_CompaniaInfo
        Dim TotalOperacion As Decimal = 0.0

        CompaniaInfo = CompaniaBAL.GetCompaniaInfo

        ' A missing company or one with Id 0 stops validation before any record is touched.
        If CompaniaInfo Is Nothing OrElse CompaniaInfo.Id = 0 Then
            Throw New Exception("No tiene una empresa configurada.")
        End If

        Dim gMaestraBAL As New CLS_gMaestraBAL
        Dim gMaestraInfo As CLS_gMaestraInfo

        gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)

        If Not gMaestraInfo Is Nothing Then
            ' The header is rebuilt from the row, so the stored id must be restored from
            ' Row("IdgMaestra") before the status update can target the right record.
            gMaestraInfo.ID = Row("IdgMaestra")
            Dim IsValid As Boolean = True
            Dim IsCancelled As Boolean = False
            Dim valid_docs As Integer = 0
            Dim cancelled_docs As Integer = 0
            Dim others As Integer = 0
            Dim invalid_notinsat As Integer = 0
            Dim invalid_mismatchdata As Integer = 0

            Dim gMaestraBAL2 As New CLS_gMaestraBAL
            Dim xmlDoc As New Xml.XmlDocument
            Dim xmlReader As System.IO.StringReader
            Dim comprobanteDS As New DataSet
            xmlDoc.LoadXml(gMaestraInfo.XML)
            Dim iobal As New CLS_IoXMLBAL
            Dim ComprobanteInfo As CLS_ComprobanteInfo

            ComprobanteInfo = New CLS_ComprobanteInfo()
            ComprobanteInfo.CFDXML = gMaestraInfo.XML

            iobal.RemoveAddendaNode(ComprobanteInfo)
            iobal.RemoveComplementosNode(ComprobanteInfo)

            xmlReader = New System.IO.StringReader(ComprobanteInfo.CFDXML)

            comprobanteDS.ReadXml(xmlReader)
            Dim comprobanteDT As New DataTable
            ' Reads the "total" attribute from the first row of the first table, which is expected
            ' to be the voucher element once addenda and complements are removed.
            TotalOperacion = CDec(comprobanteDS.Tables(0).Rows(0).Item("total").ToString)
            Dim comprobanteBAL As New CLS_ComprobanteBAL

            Dim gMBAL As New CLS_gMaestraBAL

            Dim EstatusSAT As String = ""
            Dim mismatch_data As Boolean = False
            If (EstatusSAT = "VIGENTE" Or EstatusSAT = "CANCELADO") Then
                mismatch_data = True
                If EstatusSAT = "VIGENTE" Then
                    IsValid = True
                End If

                If EstatusSAT = "CANCELADO" Then
                    IsValid = False
                End If
            End If

            If mismatch_data Then

                ' A cancelled document is still flagged IsValid = True. Only Cancelado and
                ' Informacion distinguish it from a valid one.
                If IsValid = False Then
                    cancelled_docs += 1
                    gMaestraInfo.Cancelado = True
                    gMaestraInfo.Informacion = "Cancelado"
                    gMaestraInfo.IsValid = True

                Else
                    gMaestraInfo.Cancelado = False
                    gMaestraInfo.Informacion = "Documento Válido."
                    gMaestraInfo.IsValid = True
                End If

                If gMBAL.ActualizarFechaCambioEstatus(gMaestraInfo) > 0 Then
                End If
            Else
                ' The counters are local to this call and are never returned or shown.
                invalid_notinsat += 1
            End If

            ' Lets the form process pending messages so the UI stays responsive when this runs
            ' once per row.
            Application.DoEvents()
        End If

    End Sub

#End Region
#End Region

#Region " Database "


#End Region

#Region " Rest "


#End Region

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Uses the header discount when it is non-zero. Otherwise it sums only the positive concept
    ''' discounts, so concepts with 50, 0 and 25 give 75, while a header value of 30 ignores the
    ''' concepts entirely.
    ''' </summary>
    Private Function GetDescuento33(Comprobante As cfdv3_3.Comprobante) As Decimal
        Dim Descuento As Double = Comprobante.Descuento
        If Descuento = 0 Then
            For index = 0 To Comprobante.Conceptos.Count - 1
                Descuento += If(Comprobante.Conceptos(index).Descuento > 0, Comprobante.Conceptos(index).Descuento, 0)
            Next
        End If

        Return CDec(Descuento)
    End Function

    ''' <summary>
    ''' Returns the 3.2 header discount converted to Decimal, with no fallback to concept discounts.
    ''' </summary>
    Private Function GetDescuento32(Comprobante As cfdv3_2.Comprobante) As Decimal
        Dim Descuento As Double = Comprobante.descuento
        Return CDec(Descuento)
    End Function

#End Region


    ''' <summary>
    ''' Imports one batch of downloaded XML documents, updating the wait form and a running
    ''' "done/total" text as it goes.
    ''' </summary>
    Public Sub ImportResults(ByVal Resultado As ListaXML)

        Try
            Dim sCountImportados As Integer = 0
            If Not Resultado Is Nothing Then

                Dim tipoConsulta As String

                sCountImportados = 0
                ' MessagePercentage starts at "0/n", where n is 0 when the list is Nothing.
                MessagePercentage = String.Format("{0}/{1}", sCountImportados, If(Resultado.Lista Is Nothing, 0, Resultado.Lista.Count))
                saveLog($"Mensaje: {String.Format("{0} - {1}", Resultado.Tipo, Resultado.Fecha.ToShortDateString())}", "INFO")
                If Not Resultado.Lista Is Nothing AndAlso Resultado.Lista.Count > 0 Then

                    For Each ListReg In Resultado.Lista
                        ' Each document has its own Try, so a failure is logged and the loop moves
                        ' on to the next document. A failed document is not counted in
                        ' sCountImportados.
                        Try


                            If Not ListReg Is Nothing AndAlso Not ListReg.XML Is Nothing Then


                                SplashScreenManager2.SetWaitFormCaption(String.Format("Importando {0}", RFCTextEdit.Text))
                                SplashScreenManager2.SetWaitFormDescription(String.Format("{0} - {1} ({2})", Resultado.Tipo, Resultado.Fecha.ToShortDateString, MessagePercentage))

                                ' maxInsert is a form-level counter that carries across batches.
                                ' Once it passes 4000, the import pauses for three seconds and the
                                ' count restarts at 0.
                                If maxInsert > 4000 Then
                                    saveLog($"Mensaje: Deteniendo proceso... Número máximo: {maxInsert}", "INFO")
                                    Threading.Thread.Sleep(3000)
                                    maxInsert = 0
                                End If
                                ' The downloaded bytes are decoded as UTF-8 before being written
                                ' out as text.
                                Dim Codificación = New UTF8Encoding()
                                Dim stringXml As String = Codificación.GetString(ListReg.XML)

                                ' The name joins the batch date with the current time down to
                                ' milliseconds, using the 12-hour "hh" format. It is a relative
                                ' name, so the file goes to the current working directory.
                                Dim fullFilename As String = String.Format("comprobante{0}-{1}.xml", Date.Parse(Resultado.Fecha).ToString("yyyyMMdd"), Date.Now.ToString("yyyyMMddhhmmssfff"))

                                ' If a file with that name already exists, it is not overwritten,
                                ' and the existing file is what gets imported.
                                If Not File.Exists(fullFilename) Then
                                    File.WriteAllText(fullFilename, stringXml)
                                End If

                                ' BitacoraInfo starts as Nothing and is handed to both import
                                ' calls, so ImportComprobante receives whatever ImportDocument
                                ' leaves in it.
                                Dim BitacoraInfo As CLS_BitacoraInfo = Nothing
                                Dim xDocumento = ImportDocument(Me.generalConfigInfo, fullFilename, BitacoraInfo)
                                ImportComprobante(xDocumento, BitacoraInfo)

                                Try
                                    ' Deletion errors are ignored so that a locked or missing
                                    ' temporary file does not count as a failed import.
                                    File.Delete(fullFilename)
                                Catch ex As Exception
                                End Try

                            Else
                                ' Entries without XML are only logged, but they still advance the
                                ' counters below.
                                saveLog($"ImportResults: Registros: {Resultado.Lista.Count}", "INFO")
                            End If

                            sCountImportados += 1
                            maxInsert += 1
                            MessagePercentage = String.Format("{0}/{1}", sCountImportados, Resultado.Lista.Count)
                        Catch ex As Exception
                            saveLog($"ImportResults: Mensaje: FOR EACH {ex.Message}", "ERROR")
                        End Try

                    Next

                Else
                    saveLog($"Mensaje: No se encontro resultados", "INFO")
                End If

            End If

        Catch ex As Exception
            ' Errors outside the per-document loop are both logged and shown to the user in a
            ' message box.
            saveLog($"ImportResults: Mensaje: {ex.Message}", "ERROR")
            MessageBox.Show($"ImportResults: {ex.Message}", "Información",
                                              MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region "Timer y Barra de Progreso"

#End Region


End Class
