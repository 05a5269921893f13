' Imports one version 3.3 comprobante XML file, described by a grid DataRow, into the master
' (gMaestra) and detail (gComprobante) records and their tax, payment and foreign-trade child
' rows. The XML is read twice: once into a DataSet, to look for a Nomina 1.2 node, and once as a
' typed cfdv3_3.Comprobante. The result picks one of three paths: one master record per Nomina
' receipt, one per Pago for type P, or a single record with product, local and foreign-trade data.
' Each path writes its result back into the Row and the bitacora object. Two folder-picker
' handlers, a status routine and two discount helpers sit alongside it.
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos

Partial Public Class ComprobanteImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region " Importar "

    ''' <summary>
    ''' Expects Row to carry FullFileName, Origen, ResultMessage and IdgMaestra columns. On success
    ''' it sets Row("ResultMessage") to "Importado ok" and copies the saved master id into
    ''' Row("IdgMaestra") and BitacoraInfo. Any exception is rethrown with a message prefixed by the
    ''' method name.
    ''' </summary>
    Private Sub importar_comprobante3_3(
            ByVal Row As DataRow,
            ByVal Counter As Integer,
            BitacoraInfo As CLS_BitacoraInfo,
            ByVal ProcessedPath As String,
            ByVal ErrorPath As String)
        Try
            ' Every business object gets the same system connection string before any call is made
            ' on it.
            Dim ZalrevikMasterBAL As New CLS_gMaestraBAL
            Dim gComprobanteBAL As New BusinessLayer.CLS_gComprobanteBAL
            Dim gTrasladosBAL As New BusinessLayer.CLS_gTrasladosBAL
            Dim gRetencionesBAL As New BusinessLayer.CLS_gRetencionesBAL
            Dim ReciboBAL As New CLS_ReciboBAL

            ZalrevikMasterBAL.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            gComprobanteBAL.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            gTrasladosBAL.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            gRetencionesBAL.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            ReciboBAL.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString

            ' This list stays empty unless the Nomina 1.2 check below fills it, and its count
            ' alone decides whether the receipt path runs.
            Dim NominaList As New List(Of CFDLib.Entities.Complementos.Nomina12.NominaEntity)

            ' This list is passed to Save3_3_List and also appended to in the receipt loop, then
            ' read at index NominaCounter. It must therefore hold at least NominaCounter + 1 keys
            ' when each receipt is processed, or the lookup throws.
            Dim ClaveNominaList As New List(Of String)
            Dim NominaCounter = 0
            Dim TotalNominaContainer As Decimal = 0.00
            Dim SubTotalNominaContainer As Decimal = 0.00
            Dim DescuentoNominaContainer As Decimal = 0.00

            Dim xIoXML As New CLS_IoXMLBAL With {
                        .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
                    }
            Dim ComprobanteMaestraDomain As New CLS_ComprobanteInfo()
            ' The file text is read and the two-character sequences that stand in for ü and Ü are
            ' turned back into those letters before the XML is parsed.
            ComprobanteMaestraDomain.CFDXML = xIoXML.ReadTextFile(
                                Row("FullFileName").ToString().Trim(), Nothing).Replace("Ã¼", "ü").Replace("Ãœ", "Ü")

            ' The Addenda and Complementos nodes are stripped from CFDXML through CLS_IoXMLBAL
            ' before the text is loaded into the DataSet.
            xIoXML.RemoveAddendaNode(ComprobanteMaestraDomain)
            xIoXML.RemoveComplementosNode(ComprobanteMaestraDomain)

            Dim stringRead = New System.IO.StringReader(ComprobanteMaestraDomain.CFDXML)
            Dim dataSet_CFD = New DataSet()
            ' DataSet.ReadXml infers one table per repeating element name, so the Nomina test
            ' below looks for a table literally named "Nomina".
            dataSet_CFD.ReadXml(stringRead)

            '/Datos referentes al Encabezado
            Dim gMaestraObject As CLS_gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row, [GLOBAL].CONFIG.SystemConnectionString)
            ' A failed header build aborts the whole import through the catch block.
            If gMaestraObject Is Nothing Then Throw New Exception("No he podido crear el objeto gMaestraInfo")
            ' The original uuid is kept here because gMaestraObject.uuid is overwritten with
            ' suffixed keys later, and each suffix must be built from the unmodified value.
            Dim xUUID As String = gMaestraObject.uuid
            ' The same file is loaded again as a typed object. Its Impuestos, TipoDeComprobante,
            ' Conceptos and LugarExpedicion drive the rest of the method.
            Dim Comprobante As cfdv3_3.Comprobante = cfdv3_3.Comprobante.LoadFromFile(Row("FullFileName"))

            'El descuento siempre debe poblarse del xml y no de la tabla de cat productos
            gMaestraObject.Descuento = GetDescuento33(Comprobante)
            ' ISH tax data is applied to the header from the typed comprobante before any save.
            xIoXML.SetImpuestoISH(gMaestraObject, Comprobante)

            ' All four tests must pass: the table exists, it has rows, it has a Version column,
            ' and its first row says "1.2". A file whose Nomina Version is "1.1" leaves NominaList
            ' empty and goes down the non-receipt path.
            If dataSet_CFD IsNot Nothing AndAlso dataSet_CFD.Tables.Contains("Nomina") AndAlso
                 dataSet_CFD.Tables("Nomina").Rows.Count > 0 AndAlso
                 dataSet_CFD.Tables("Nomina").Columns.Contains("Version") AndAlso
                   dataSet_CFD.Tables("Nomina").Rows(0)("Version").ToString() = "1.2" Then

                ' One NominaEntity is built per receipt found in the DataSet, using the typed
                ' comprobante for context.
                NominaList = ReciboBAL.CreateNomina12Object3_3_List(dataSet_CFD, Comprobante)
            End If


            '''''''' ModificacionAdmOficial
            '' Este PANIC, no debería de estar aquí, en procesamiento
            '' Esta regla de negocios se implantó en un momento de crisis.
            '' Si esta rutina es lentamente ejecutada, se deberá mover
            '' Un cambio desde este punto sería mover este código dentro
            '' de procesamiento de txt. Otra alternativa sería mover 
            '' desde importar zip.
            If gMaestraObject.Origen = "Recibos de Nómina" Then
                ' Mensaje is handed to Save3_3_List and not read afterwards in this method.
                Dim Mensaje As String = String.Empty
                ' This runs before the receipt loop, so whatever it does with ClaveNominaList
                ' happens before the loop indexes that list.
                ReciboBAL.Save3_3_List(
                                        Row("FullFileName"),
                                        NominaList,
                                        Comprobante,
                                        ClaveNominaList,
                                        Mensaje,
                                        gMaestraObject.uuid
                                    )
            End If
            ''''''''''''''''''''

            If Not String.IsNullOrEmpty(Row("Origen")) Then
                ' The six flags are positional: Cliente, Proveedor, Trabajador, Producto,
                ' ProdProveedor, ProdTrabajador. FillAdditionalBooks reads them by index, so
                ' inserting or reordering entries changes which book each check box controls.
                Dim bookIds = New List(Of Boolean)

                bookIds.Add(ClienteCheckEdit.Checked)
                bookIds.Add(ProveedorCheckEdit.Checked)
                bookIds.Add(TrabajadorCheckEdit.Checked)
                bookIds.Add(ProductoCheckEdit.Checked)

                bookIds.Add(ProdProveedorCheckEdit.Checked)
                bookIds.Add(ProdTrabajadorCheckEdit.Checked)

                Dim addBAL = New CLS_AdditionalComponentsBAL With {
                    .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
                }

                ' The Row's Origen column gates this call, but the value passed is the header
                ' object's Origen.
                addBAL.FillAdditionalBooks(gMaestraObject.Origen, Row("FullFileName"), bookIds)
            End If
            'Caso de que detecte Información de Recibos de nomina.
            If NominaList IsNot Nothing AndAlso NominaList.Count > 0 Then
                ' The header object is reused for each receipt. Each pass overwrites its amounts,
                ' key and uuid before saving.
                Dim NewIdgMaestra As Integer = 0

                For Each nInfo As CFDLib.Entities.Complementos.Nomina12.NominaEntity In NominaList
                    ' Worked example: TotalPercepciones 1000 plus TotalOtrosPagos 50 gives 1050;
                    ' less TotalDeducciones 200 gives 850, and 200 becomes the discount. The 1050
                    ' is then stored as Subtotal and the 850 as Total.
                    TotalNominaContainer = nInfo.TotalPercepciones + nInfo.TotalOtrosPagos
                    SubTotalNominaContainer = TotalNominaContainer - nInfo.TotalDeducciones
                    DescuentoNominaContainer = nInfo.TotalDeducciones

                    ' ModificacionAdmOficial
                    If Not String.IsNullOrEmpty(gMaestraObject.ClaveNomina) Then
                        ' The current ClaveNomina is appended before
                        ' FillgMaestraObjectWithRecibo12_3_3_List may replace it, and the next
                        ' line then picks the key at this receipt's position.
                        ClaveNominaList.Add(gMaestraObject.ClaveNomina)
                    End If
                    ReciboBAL.FillgMaestraObjectWithRecibo12_3_3_List(gMaestraObject, nInfo)
                    gMaestraObject.ClaveNomina = ClaveNominaList(NominaCounter)

                    'Cuando se hay mas de un recibo por xml, tengo que generar un uuid
                    'compuesto para que esta llave si sea unica y se puedan insertar los comprobantes.
                    If NominaCounter > 0 Then
                        ' Receipt 0 keeps the plain uuid, while receipt 1 becomes "<uuid>-1" and
                        ' receipt 2 becomes "<uuid>-2", so several records from one file get
                        ' distinct keys.
                        gMaestraObject.uuid = String.Format("{0}-{1}", xUUID, NominaCounter)
                    End If

                    gMaestraObject.Subtotal = Convert.ToDouble(TotalNominaContainer)
                    gMaestraObject.Total = Convert.ToDouble(SubTotalNominaContainer)
                    gMaestraObject.Descuento = Convert.ToDouble(DescuentoNominaContainer)

                    ' A result above zero is treated as a saved master id. Otherwise no detail,
                    ' taxes or bitacora update are written for this receipt, and the loop moves
                    ' on.
                    NewIdgMaestra = ZalrevikMasterBAL.Save(gMaestraObject, Row("FullFileName"), Nothing)

                    If NewIdgMaestra > 0 Then
                        Row("ResultMessage") = "Creando detalle.."
                        ' The detail record is built from the Row and linked to the new master id.
                        Dim gComprobanteObject As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, NewIdgMaestra, "3.3", [GLOBAL].CONFIG.SystemConnectionString)

                        If gComprobanteObject Is Nothing Then Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")

                        'Cuando se hay mas de un recibo por xml, tengo que generar un uuid
                        'compuesto para que esta llave si sea unica y se puedan insertar los comprobantes.
                        If NominaCounter > 0 Then
                            ' The detail gets the same suffixed uuid as its master record so the
                            ' two stay paired.
                            gComprobanteObject.UUID = String.Format("{0}-{1}", xUUID, NominaCounter)
                        End If

                        gComprobanteObject.Subtotal = Convert.ToDouble(TotalNominaContainer)
                        gComprobanteObject.Total = Convert.ToDouble(SubTotalNominaContainer)
                        gComprobanteObject.Descuento = Convert.ToDouble(DescuentoNominaContainer)

                        gComprobanteBAL.Save(gComprobanteObject)

                        'Guardo las retenciones
                        If Comprobante.Impuestos.Retenciones.Count > 0 Then
                            Dim RetencionesList = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, NewIdgMaestra, "3.3")
                            For Each RetencionInfo As CLS_gRetencionesInfo In RetencionesList
                                gRetencionesBAL.Save(RetencionInfo)
                            Next
                        End If

                        'Guardo los traslados
                        If Comprobante.Impuestos.Traslados.Count > 0 Then
                            Dim TrasladosList = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, NewIdgMaestra, "3.3")
                            For Each TrasladoInfo As CLS_gTrasladosInfo In TrasladosList
                                gTrasladosBAL.Save(TrasladoInfo)
                            Next
                        End If

                        ' Type P files on this path also get their Pagos complement stored against
                        ' the receipt's master id.
                        If Comprobante.TipoDeComprobante = cfdv3_3.c_TipoDeComprobante.P Then
                            ReciboBAL.Save3_3Pagos(Row("FullFileName"), NewIdgMaestra, ZalrevikMasterBAL.ConnectionString, True)
                        End If

                        ' Links the receipt's key to the uuid just saved, which is the suffixed
                        ' one for every receipt after the first.
                        ReciboBAL.ActualizarComprobanteIdXUUID(gMaestraObject.ClaveNomina,
                                                               gMaestraObject.uuid)

                        ' These values are overwritten on each successful receipt, so after the
                        ' loop the Row and bitacora hold the last saved receipt's id.
                        Row("ResultMessage") = "Importado ok"
                        BitacoraInfo.IdgMaestra = NewIdgMaestra
                        Row("IdgMaestra") = NewIdgMaestra
                        BitacoraInfo.Message = Row("ResultMessage")
                    End If

                    ' The counter advances even when a save failed, keeping the uuid suffix and
                    ' key index aligned with the receipt's position in NominaList. ID is reset
                    ' because the same header object is saved again for the next receipt.
                    NominaCounter = NominaCounter + 1
                    gMaestraObject.ID = 0
                Next

            Else
                'Caso de que no se haya detectado ningun nodo de Recibos de Nomina
                'Verificar el tipo de comprobante para encontrar si hay pagos.
                If Comprobante.TipoDeComprobante = cfdv3_3.c_TipoDeComprobante.P Then
                    'Graboar normalito el encadezo y detalle del recibo de pago
                    'Tambien guardar los nodos de Pagos que esta acorde para la version 3.3
                    'Mas su nodo detalle de documentos relacionados que son parte del complemento
                    Dim txtPagos As CLS_ComplementosPagosBAL = New CLS_ComplementosPagosBAL() With {
                        .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
                    }
                    ' When this returns Nothing, nothing is saved and the Row keeps its previous
                    ' ResultMessage and IdgMaestra.
                    Dim pagos As List(Of CLS_Pago) = txtPagos.GetListPagosFromXML(Row("FullFileName"), True)
                    If (pagos IsNot Nothing) Then
                        Dim generatedOperacionId As Integer = 0
                        Dim idx As Integer = 0
                        ' The base uuid is captured before the loop because each later pago
                        ' overwrites gMaestraObject.uuid.
                        Dim lastUUId = gMaestraObject.uuid

                        For Each pago As CLS_Pago In pagos
                            ' ID is cleared and payment date and amount are copied in, so each
                            ' pago is saved as its own master record from the shared header.
                            gMaestraObject.ID = 0
                            gMaestraObject.FechaPago = Convert.ToDateTime(pago.FechaPago)
                            gMaestraObject.MontoPago = Convert.ToDecimal(pago.Monto)
                            gMaestraObject.IsValid = True

                            'Cuando se hay mas de un pago por xml, tengo que generar un uuid
                            'compuesto para que esta llave si sea unica.
                            If idx > 0 Then
                                ' The first pago keeps the plain uuid, and pago index 2 becomes
                                ' "<uuid>-2".
                                gMaestraObject.uuid = String.Format("{0}-{1}", lastUUId, idx.ToString())
                            End If

                            ' The returned id is used below without a check that it is positive.
                            generatedOperacionId = ZalrevikMasterBAL.Save(gMaestraObject, Row("FullFileName"), Nothing)

                            ' On this path the detail object is built with an empty connection
                            ' string, while the receipt path passes the system one.
                            Dim gComprobanteObjectIn As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, generatedOperacionId, "3.3", "")

                            If idx > 0 Then
                                gComprobanteObjectIn.UUID = String.Format("{0}-{1}", lastUUId, idx.ToString())
                            End If

                            gComprobanteBAL.Save(gComprobanteObjectIn)

                            ' Ids chain parent to child: the master id goes to the pago, and
                            ' Insert2's id goes to its documents and impuestos. Insert4's id then
                            ' goes to that impuesto's retenciones and traslados, so each parent
                            ' insert must run before its children.
                            pago.OperacionId = generatedOperacionId
                            Dim newdpId As Integer = txtPagos.Insert2(pago, ZalrevikMasterBAL.ConnectionString)

                            For Each docto As CLS_DoctoRelacionado In pago.Documentos
                                docto.OperacionId = newdpId
                                txtPagos.Insert3(docto, ZalrevikMasterBAL.ConnectionString)
                            Next

                            For Each imp As CLS_Impuestos In pago.Impuestos
                                imp.OperacionId = newdpId
                                Dim newdp4Id = txtPagos.Insert4(imp, ZalrevikMasterBAL.ConnectionString)
                                For Each ret As CLS_Retencion In imp.Retenciones
                                    ret.OperacionId = newdp4Id
                                    txtPagos.Insert5(ret, ZalrevikMasterBAL.ConnectionString)
                                Next

                                For Each tras As CLS_Traslado In imp.Traslados
                                    tras.OperacionId = newdp4Id
                                    txtPagos.Insert6(tras, ZalrevikMasterBAL.ConnectionString)
                                Next
                            Next

                            idx += 1
                        Next

                        ' The id recorded is that of the last pago processed. An empty pagos list
                        ' leaves it at 0, which is still written with "Importado ok".
                        Row("ResultMessage") = "Importado ok"
                        BitacoraInfo.IdgMaestra = generatedOperacionId
                        Row("IdgMaestra") = generatedOperacionId
                        BitacoraInfo.Message = Row("ResultMessage")
                    End If
                Else

                    ' Only this plain path copies LugarExpedicion from the typed comprobante onto
                    ' the header.
                    gMaestraObject.LugarExpedicion = Comprobante.LugarExpedicion

                    Dim NewIdgMaestra As Integer = ZalrevikMasterBAL.Save(gMaestraObject, Row("FullFileName"), Nothing)

                    If NewIdgMaestra > 0 Then
                        Row("ResultMessage") = "Creando detalle.."
                        Dim gComprobanteObject As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(Row, NewIdgMaestra, "3.3", "")

                        If gComprobanteObject Is Nothing Then Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                        ' The detail id returned here is what GetImpuestos uses to attach
                        ' per-product tax rows.
                        Dim gId As Integer = gComprobanteBAL.Save(gComprobanteObject)

                        'Solución momentanea para gudradar lso impuestos

                        Dim _ImpuestoProducto_BAL As New CLS_ImpuestoProducto_BAL
                        ' Product-level taxes are derived from the saved detail object and stored
                        ' as one list.
                        Dim _ImpuestoProducto_InfoList As List(Of CLS_ImpuestoProducto_Info) = _ImpuestoProducto_BAL.GetImpuestos(gId, gComprobanteObject)
                        _ImpuestoProducto_BAL.SaveList(_ImpuestoProducto_InfoList)

                        ' The result's Count is read directly below, so this call must return a
                        ' list, never Nothing.
                        Dim RetencionesLocales = xIoXML.GetRetencionesLocales33(NewIdgMaestra, Comprobante)

                        'Guardo las retenciones
                        If Comprobante.Impuestos.Retenciones.Count > 0 OrElse RetencionesLocales.Count > 0 Then
                            Dim RetencionesList = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, NewIdgMaestra, "3.3")
                            RetencionesList.AddRange(RetencionesLocales)
                            For Each RetencionInfo As CLS_gRetencionesInfo In RetencionesList
                                gRetencionesBAL.Save(RetencionInfo)
                            Next
                        End If

                        'Guardo los traslados

                        '2018-08-09
                        'Si tra en Local
                        'aunque no tenga traslados en el xml por algun motivo
                        'debemos tomarlos en cuenta y guardar esos traslados en la tabla de gTraslados

                        Dim TrasladosLocales = xIoXML.GetTrasladosLocales33(NewIdgMaestra, Comprobante)

                        ' Local traslados are saved even when the XML has no traslados, as the
                        ' comment above requires.
                        If Comprobante.Impuestos.Traslados.Count > 0 OrElse TrasladosLocales.Count > 0 Then
                            Dim TrasladosList = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, NewIdgMaestra, "3.3")

                            ' The local traslados are appended after the XML ones, and all of them
                            ' are saved under the same master id.
                            If TrasladosLocales IsNot Nothing AndAlso TrasladosLocales.Count > 0 Then
                                TrasladosList.AddRange(TrasladosLocales)
                            End If

                            For Each TrasladoInfo As CLS_gTrasladosInfo In TrasladosList
                                gTrasladosBAL.Save(TrasladoInfo)
                            Next
                        End If


                        'Guardo la informacion del complemento del comercio exterior si aplicara
                        If ComplementoComercioExterior IsNot Nothing AndAlso ComplementoComercioExterior.Count > 0 Then
                            ' ComplementoComercioExterior is a form-level collection, and only its
                            ' first element is stored.
                            Dim ComercioExteriorBAL As New CLS_gComercioExteriorBAL With {
                                .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
                            }

                            Dim IdComercioExterior As Integer = 0
                            'Guardo la informacion de  EN COMERCIO EXTERIOR
                            ComplementoComercioExterior(0).OperacionId = NewIdgMaestra

                            ' Existing foreign-trade rows for this master id are deleted before
                            ' the new one is saved. The same delete-then-save order is repeated
                            ' for mercancías and descripciones.
                            ComercioExteriorBAL.DeleteComercioExterior("ComercioExterior", NewIdgMaestra)
                            ' A positive id here gates the mercancía rows, whose parent key is
                            ' this id.
                            IdComercioExterior = ComercioExteriorBAL.Save_ComercioExterior(ComplementoComercioExterior(0), NewIdgMaestra)

                            '''''''''''''''
                            '    GUARDA EN MERCANCIAS
                            If IdComercioExterior > 0 Then
                                If ComplementoComercioExterior(0).Mercancias.Count > 0 Then
                                    Dim IdMercancia As Integer = 0

                                    ' Mercancía rows are cleared by the foreign-trade id before
                                    ' each one is inserted with that id as OperacionId.
                                    ComercioExteriorBAL.DeleteComercioExterior("Mercancia", IdComercioExterior)

                                    For Each MercanciaComplemento As CLS_Mercancia In ComplementoComercioExterior(0).Mercancias
                                        MercanciaComplemento.OperacionId = IdComercioExterior
                                        ' Each mercancía's returned id becomes the parent key for
                                        ' its specific descriptions.
                                        IdMercancia = ComercioExteriorBAL.Save_Mercancia(MercanciaComplemento, IdComercioExterior)

                                        '    ----------------
                                        '-----------------------GUARDAR DESCRIPCION ESPECIFICA EN PRODUCTO COMEXT
                                        If IdMercancia > 0 Then
                                            If MercanciaComplemento.DescripcionesEspecificas.Count > 0 Then
                                                ' Descriptions are deleted and re-inserted per
                                                ' mercancía, keyed by that mercancía's id.
                                                ComercioExteriorBAL.DeleteComercioExterior("DescripcionEspecifica", IdMercancia)

                                                For Each DescEspecComplemento As CLS_DescripcionEspecifica In MercanciaComplemento.DescripcionesEspecificas
                                                    DescEspecComplemento.OperacionId = IdMercancia
                                                    ComercioExteriorBAL.Save_DescripcionEspecifica(DescEspecComplemento, IdMercancia)
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        ' Reached only when the master save returned a positive id, so IdgMaestra
                        ' is always a real record here.
                        Row("ResultMessage") = "Importado ok"
                        BitacoraInfo.IdgMaestra = NewIdgMaestra
                        Row("IdgMaestra") = NewIdgMaestra
                        BitacoraInfo.Message = Row("ResultMessage")
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any failure in any path lands here. Rows saved before the failure remain, since no
            ' step in this method undoes them.
            Throw New Exception(String.Format("importar_comprobante3_3: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and writes it into the clicked ButtonEdit's text. Cancelling or
    ''' an empty selection leaves the text unchanged.
    ''' </summary>
    Private Sub ImportXMLRecibidasEdit_ButtonClick(
        sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) _
        Handles ImportXMLRecibidasEdit.ButtonClick

        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            ' Errors are shown with their stack trace in an information box, not rethrown.
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same folder-pick behaviour as the handler above, for the receipts folder editor.
    ''' </summary>
    Private Sub ImportXMLRecibosEdit_ButtonClick(
        sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) _
        Handles ImportXMLRecibosEdit.ButtonClick

        Try
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the master object from the Row, maps a status string onto its cancellation fields,
    ''' and stores the status change through ActualizarFechaCambioEstatus.
    ''' </summary>
    Private Sub ValidarDocumento(ByVal Row As DataRow)

        Dim eBookEntity As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo =
            New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo

        ' A configured company with a nonzero Id is required before any document is touched.
        If eBookEntity Is Nothing OrElse eBookEntity.Id = 0 Then Throw New Exception("No tiene una empresa configurada.")

        Dim gMasterBAL As New BusinessLayer.CLS_gMaestraBAL With {
            .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        }

        ' When the master object can't be built, the method returns without reporting anything.
        Dim gMaestraInfo As CLS_gMaestraInfo = BusinessLayer.CLS_IoXMLBAL.CreategMaestraObject(Row)
        If gMaestraInfo Is Nothing Then Exit Sub

        ' The Row must already hold the id of an imported record, since the status update targets
        ' that id.
        gMaestraInfo.ID = Row("IdgMaestra")

        Dim ValidateResult As Boolean = True
        Dim CancelationResult As Boolean = False
        Dim xCounter As Integer = 0
        Dim yCounter As Integer = 0

        Dim gmaestraService As New BusinessLayer.CLS_gMaestraBAL With {
            .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        }

        Dim xDocumento As New Xml.XmlDocument
        Dim dataSet_CFD = New DataSet()

        ' The stored XML must be well-formed, or LoadXml throws out of this method.
        xDocumento.LoadXml(gMaestraInfo.XML)

        Dim xIoXML As New CLS_IoXMLBAL()
        Dim comprobanteObject As New CLS_ComprobanteInfo()
        comprobanteObject.CFDXML = gMaestraInfo.XML
        xIoXML.RemoveAddendaNode(comprobanteObject)
        xIoXML.RemoveComplementosNode(comprobanteObject)

        Dim stringRead = New System.IO.StringReader(comprobanteObject.CFDXML)
        dataSet_CFD.ReadXml(stringRead)

        Dim dt = New DataTable()
        ' The total comes from the first table's first row "total" column, and the string is
        ' converted to Decimal on assignment.
        Dim Total As Decimal = dataSet_CFD.Tables(0).Rows(0)("total").ToString()

        Dim GComprobanteBAL As New BusinessLayer.CLS_gComprobanteBAL With {
            .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        }

        Dim gMaestraStatusBAL As New BusinessLayer.CLS_gMaestraBAL With {
            .ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        }

        Dim ResultadoValidador As String = ""

        ' "VIGENTE" maps to valid and not cancelled, while "CANCELADO" maps to cancelled. Any
        ' other value leaves CancelationResult False, so no update is made.
        If ResultadoValidador = "VIGENTE" Or ResultadoValidador = "CANCELADO" Then
            CancelationResult = True

            If ResultadoValidador = "VIGENTE" Then
                ValidateResult = True
            End If

            If ResultadoValidador = "CANCELADO" Then
                ValidateResult = False
            End If
        End If

        ' Both outcomes set IsValid True; only Cancelado and Informacion differ between them.
        If CancelationResult = True Then
            If Not ValidateResult Then
                xCounter += 1
                gMaestraInfo.Cancelado = True
                gMaestraInfo.Informacion = "Cancelado"
                gMaestraInfo.IsValid = True
            Else
                gMaestraInfo.Cancelado = False
                gMaestraInfo.Informacion = "Documento Válido."
                gMaestraInfo.IsValid = True
            End If

            Dim Resutl As Integer = 0

            ' The status change is written whichever way the document resolved, once a recognised
            ' status was found.
            Resutl = gMaestraStatusBAL.ActualizarFechaCambioEstatus(gMaestraInfo)

            If Resutl > 0 Then
            End If
        Else
            ' The yCounter tally counts documents whose status string was not recognised.
            yCounter += 1
        End If

        'Relaizo una pausa del sistema.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The header Descuento is used when nonzero. When it is zero, the positive concept discounts
    ''' are summed instead: concepts with 10, 0 and 5.5 give 15.5. The sum passes through Double
    ''' before becoming Decimal.
    ''' </summary>
    Private Function GetDescuento33(Comprobante As cfdv3_3.Comprobante) As Decimal
        Dim descuento As Double = Convert.ToDouble(Comprobante.Descuento)

        If descuento = 0 Then
            For idx As Integer = 0 To Comprobante.Conceptos.Count - 1
                descuento = descuento + If(Comprobante.Conceptos(idx).Descuento > 0, Convert.ToDouble(Comprobante.Conceptos(idx).Descuento), 0)
            Next
        End If

        Return New Decimal(descuento)
    End Function

    ''' <summary>
    ''' Version 3.2 takes only the header discount, with no fallback to concepts.
    ''' </summary>
    Private Function GetDescuento32(Comprobante As cfdv3_2.Comprobante) As Decimal
        Dim descuento As Double = Convert.ToDouble(Comprobante.descuento)
        Return New Decimal(descuento)
    End Function

End Class
