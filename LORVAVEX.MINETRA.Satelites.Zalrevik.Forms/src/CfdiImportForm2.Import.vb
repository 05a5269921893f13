' Imports one validated comprobante row from the grid into the database, keyed by its UUID. For
' versions 2.2 and 3.2 it builds a master record from the row and loads the XML file for the
' version-specific data. It saves the master first, and its id then links the comprobante detail,
' the retention and transfer taxes, and (in 3.2) the foreign-trade complement. Version 3.3 is
' handed to importar_comprobante3_3. Status goes back to the grid through the ResultMessage,
' IsValid and IdgMaestra columns, and the bitácora entry is saved once at the end of every call.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Partial Public Class CfdiImportForm2
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Row must carry the columns UUID, IsValid, Version, FullFileName, ResultMessage, IdgMaestra,
    ''' Serie, Folio and Origen. Exceptions raised inside the Try are caught here and reported on
    ''' the row instead of being rethrown.
    ''' </summary>
    Private Sub Import(Row As DataRow, BitacoraInfo As CLS_BitacoraInfo)
        Dim gMaestraBAL As New CLS_gMaestraBAL()
        Dim gComprobanteBAL As New CLS_gComprobanteBAL()
        Dim bitacoraBAL As New CLS_BitacoraBAL()
        Dim gTrasladosBAL As New CLS_gTrasladosBAL()
        Dim gRetencionesBAL As New CLS_gRetencionesBAL()
        Dim ioXMLBAL As New CLS_IoXMLBAL()

        Try
            ' Lets the form repaint between rows, so the grid shows each row's progress messages.
            Application.DoEvents()
            ' A UUID that is already registered is not imported again; the row is flagged with
            ' IsValid 2 and gets a message naming its serie and folio.
            If gMaestraBAL.ExistComprobante(Row("UUID").ToString.Trim) = False Then
                'si no esta el comprobante, lo registras 
                If IsDBNull(Row("IsValid")) = False AndAlso CDbl(Row("IsValid").ToString()) = 1 Then
                    Row("ResultMessage") = "Procesando.."
                    ' Version is compared as a number. A row with any other version saves nothing
                    ' here but still reaches the SAT check below.
                    If Row("Version") = 2.2 Then
                        'PREPARAR LOS OBJETOS 
                        Dim entity As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row)
                        ' The XML is loaded from the file itself because the nómina concept and
                        ' the tax counts are read from it rather than from the row.
                        Dim oXmlFile As cfdv2_2.Comprobante = cfdv2_2.Comprobante.LoadFromFile(Row("FullFileName"))
                        If entity Is Nothing Then
                            Throw New Exception("No he podido crear el objeto gMaestraInfo")
                        End If
                        Dim reciboBAL = New CLS_ReciboBAL
                        '20180913 SI ES        Recibo de nomina
                        If entity.Origen = "Recibos de Nómina" Then
                            Dim claveNomina = ""
                            entity.ClaveNomina = reciboBAL.Save(Row("FullFileName"), oXmlFile, claveNomina, entity.uuid)
                            ' Reads the first concept, so a file with no concepts throws here and
                            ' is reported through the Catch block.
                            entity.TipoNomina = oXmlFile.Conceptos(0).descripcion
                            reciboBAL.FillgMaestraObjectWithRecibo(entity, Row("FullFileName"))
                        End If

                        ' Every detail save depends on a positive master id. If the id is zero or
                        ' negative, nothing more is saved and the row keeps "Procesando.." without
                        ' any error.
                        Dim maestraId As Integer = gMaestraBAL.Save(entity, Row("FullFileName"))
                        If maestraId > 0 Then
                            Row("ResultMessage") = "Creando detalle.."
                            Dim gComprobante = CLS_IoXMLBAL.CreategComprobanteObject(Row, maestraId, "2.2")
                            If gComprobante Is Nothing Then
                                Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                            End If
                            gComprobanteBAL.Save(gComprobante)
                            'impuestos Retenciones 
                            If oXmlFile.Impuestos.Retenciones.Count > 0 Then
                                Dim impuestosRetenciones = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, maestraId, "2.2")
                                For Each ir In impuestosRetenciones
                                    gRetencionesBAL.Save(ir)
                                Next
                            End If
                            ''impuestos Traslados
                            If oXmlFile.Impuestos.Traslados.Count > 0 Then
                                Dim impuestosTraslados = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, maestraId, "2.2")
                                For Each ii In impuestosTraslados
                                    gTrasladosBAL.Save(ii)
                                Next
                            End If
                            Row("ResultMessage") = "Importado ok"
                            ' On success the same master id is written to both the log entry and
                            ' the grid row.
                            BitacoraInfo.IdgMaestra = maestraId
                            Row("IdgMaestra") = maestraId
                            BitacoraInfo.Message = Row("ResultMessage")
                        End If
                    ElseIf Row("Version") = 3.2 Then

                        Dim entity = CLS_IoXMLBAL.CreategMaestraObject(Row)
                        Dim oXmlFile As cfdv3_2.Comprobante = cfdv3_2.Comprobante.LoadFromFile(Row("FullFileName"))

                        If entity Is Nothing Then
                            Throw New Exception("No he podido crear el objeto gMaestraInfo")
                        End If
                        ' Descuento is set only on the 3.2 path.
                        entity.Descuento = GetDescuento32(oXmlFile)
                        Dim reciboBAL = New CLS_ReciboBAL
                        '20180913 SI ES        Recibo de nomina
                        If entity.Origen = "Recibos de Nómina" Then
                            Dim claveNomina = ""
                            entity.ClaveNomina = reciboBAL.Save(Row("FullFileName"), oXmlFile, claveNomina, entity.uuid)
                            entity.TipoNomina = oXmlFile.Conceptos(0).descripcion
                            ''20190213 Es necesario cargar el maestra de acuerdo a la versión xml
                            If claveNomina = "1.2" Then
                                reciboBAL.FillgMaestraObjectWithRecibo12(entity, Row("FullFileName"))
                            Else
                                reciboBAL.FillgMaestraObjectWithRecibo(entity, Row("FullFileName"))
                            End If
                        End If

                        Dim maestraId As Integer = gMaestraBAL.Save(entity, Row("FullFileName"))
                        If maestraId > 0 Then
                            Row("ResultMessage") = "Creando detalle.."
                            Dim gComprobante = CLS_IoXMLBAL.CreategComprobanteObject(Row, maestraId, "3.2")
                            If gComprobante Is Nothing Then
                                Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                            End If
                            gComprobanteBAL.Save(gComprobante)
                            'impuestos Retenciones 
                            If oXmlFile.Impuestos.Retenciones.Count > 0 Then
                                Dim impuestosRetenciones = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, maestraId, "3.2")
                                For Each ir In impuestosRetenciones
                                    gRetencionesBAL.Save(ir)
                                Next
                            End If
                            ''impuestos Traslados
                            If oXmlFile.Impuestos.Traslados.Count > 0 Then
                                Dim impuestosTraslados = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, maestraId, "3.2")
                                For Each ii In impuestosTraslados
                                    gTrasladosBAL.Save(ii)
                                Next
                            End If

                            ' Called for every saved 3.2 master, including ones that are not
                            ' nómina and whose ClaveNomina was never set above.
                            reciboBAL.ActualizarComprobanteIdXUUID(entity.ClaveNomina, entity.uuid)

                            'Complemento de comercio exterior

                            If ComplementoComercioExterior IsNot Nothing AndAlso ComplementoComercioExterior.Count > 0 Then

                                Dim ComercioExteriorBAL As New CLS_gComercioExteriorBAL()
                                Dim ComercioExteriorId As Integer

                                ComplementoComercioExterior(0).OperacionId = maestraId
                                ' Each level deletes and then saves: the complement under the
                                ' master id, the mercancías under the complement id, and the
                                ' descriptions under the mercancía id. Re-running this block
                                ' replaces the children instead of duplicating them.
                                ComercioExteriorBAL.DeleteComercioExterior("ComercioExterior", maestraId)
                                ComercioExteriorId = ComercioExteriorBAL.Save_ComercioExterior(ComplementoComercioExterior(0), maestraId)

                                If ComercioExteriorId > 0 AndAlso ComplementoComercioExterior(0).Mercancias.Count > 0 Then

                                    ComercioExteriorBAL.DeleteComercioExterior("Mercancia", ComercioExteriorId)

                                    For Each mercancia In ComplementoComercioExterior(0).Mercancias
                                        ' Each child's OperacionId is set to the id its parent
                                        ' received, before the child is saved.
                                        mercancia.OperacionId = ComercioExteriorId
                                        Dim MercanciaID As Integer = ComercioExteriorBAL.Save_Mercancia(mercancia, ComercioExteriorId)

                                        If MercanciaID > 0 AndAlso mercancia.DescripcionesEspecificas.Count > 0 Then

                                            ComercioExteriorBAL.DeleteComercioExterior("DescripcionEspecifica", MercanciaID)
                                            For Each descripcionEspecifica In mercancia.DescripcionesEspecificas
                                                descripcionEspecifica.OperacionId = MercanciaID
                                                ComercioExteriorBAL.Save_DescripcionEspecifica(descripcionEspecifica, MercanciaID)
                                            Next
                                        End If
                                    Next

                                End If

                            End If
                            Row("ResultMessage") = "Importado ok"
                            BitacoraInfo.IdgMaestra = maestraId
                            Row("IdgMaestra") = maestraId
                            BitacoraInfo.Message = Row("ResultMessage")
                        End If
                    ElseIf Row("Version") = 3.3 Then
                        ' The 3.3 path does all of its own saving and status reporting, including
                        ' BitacoraInfo, so the success lines above do not run for it.
                        importar_comprobante3_3(Row, BitacoraInfo)
                    End If
                    'validacion en SAT
                    If ChkEValidaEstatusSAT.Checked Then
                        ValidarDocumento(Row)
                    End If
                End If
            Else
                Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row("Serie"), Row("Folio"))
                Row("IsValid") = 2 'marco como invalido
                BitacoraInfo.Message = Row("ResultMessage")
            End If
            'Al final despue de la importacion del comprobante
            If IsDBNull(Row("Origen")) = False AndAlso String.IsNullOrEmpty(Row("Origen")) = False Then

                ' The booleans are positional: client, supplier, worker, product,
                ' product-supplier, product-worker. FillAdditionalBooks depends on this order.
                Dim BookSels = New List(Of Boolean)
                BookSels.Add(ClienteCheckEdit.Checked)
                BookSels.Add(ProveedorCheckEdit.Checked)
                BookSels.Add(TrabajadorCheckEdit.Checked)
                BookSels.Add(ProductoCheckEdit.Checked)
                BookSels.Add(ProdProveedorCheckEdit.Checked)
                BookSels.Add(ProdTrabajadorCheckEdit.Checked)

                Dim AdditionalComponentsBAL As New CLS_AdditionalComponentsBAL
                AdditionalComponentsBAL.FillAdditionalBooks(Row("Origen"), Row("FullFileName"), BookSels)
            End If

        Catch Ex As Exception
            ' Marks the row invalid with 2. An error thrown while filling the additional books
            ' also lands here and overwrites an earlier "Importado ok".
            Row("ResultMessage") = Ex.Message
            Row("IsValid") = 2 'marco como invalido
            BitacoraInfo.Message = Row("ResultMessage")
            saveLog(String.Format("Import: Mensaje: {0}", Ex.Message), "ERROR")
        Finally
            Application.DoEvents()
            ' Focus moves to the last grid row on every call, whichever row was processed.
            ValidateFiles1GridView.FocusedRowHandle = ValidateFiles1GridView.RowCount - 1
            ' Placed in Finally so that exactly one bitácora entry is written per call, whether
            ' the row succeeded, was a duplicate or failed. An exception thrown by this Save is
            ' not caught here.
            bitacoraBAL.Save(BitacoraInfo)
        End Try
    End Sub
End Class
