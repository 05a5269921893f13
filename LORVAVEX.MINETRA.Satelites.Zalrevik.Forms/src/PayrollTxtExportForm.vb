' Exports payroll receipts, one text line each, from a folder of XML tax vouchers. The user picks
' an input folder and an output folder. The Generate button confirms the run and hands the input
' folder to GetDirectoryFiles. That method walks every .xml file, reads version 3.3 vouchers or
' the older layout, and maps 3.3 data onto the 3.2 object model so one code path builds the lines.
' It writes into a single company-named file and reports the files that failed at the end.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_2

Public Class PayrollTxtExportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Picks the output folder. The same FolderBrowserDialog1 instance is shared with the input
    ''' picker.
    ''' </summary>
    Private Sub DirSalidaButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles DirSalidaButtonEdit.ButtonClick
        Try
            Dim dlgResult As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()
            ' One dialog serves both fields. After cancelling, SelectedPath still holds the last
            ' path chosen, possibly the one picked for the other field, so only OK is applied.
            If dlgResult = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                ' The handler serves only DirSalidaButtonEdit, so the sender is that editor and
                ' the cast yields it.
                TryCast(sender, ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the input folder, with the same OK-only rule as the output picker.
    ''' </summary>
    Private Sub DirEntradaButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles DirEntradaButtonEdit.ButtonClick
        Try
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub GenerarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles GenerarBarButtonItem.ItemClick
        ' bEnableEvents guards against a second run. GetDirectoryFiles calls Application.DoEvents,
        ' so clicks are processed during the export and could otherwise start it again.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim strDirEntrada As String = DirEntradaButtonEdit.Text

                ' If either folder is empty the click does nothing, with no message shown.
                If Not String.IsNullOrEmpty(strDirEntrada) AndAlso Not String.IsNullOrEmpty(DirSalidaButtonEdit.Text) Then
                    If MessageBox.Show("Desea Importar de la carpeta seleccionada ?" & vbCrLf & strDirEntrada.Trim(), "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        GetDirectoryFiles(strDirEntrada, False)
                    End If
                End If
            Catch ex As Exception
                ' Errors from GetDirectoryFiles end up here, for example a missing input folder or
                ' an output file that cannot be opened. The Finally block restores the flag and
                ' cursor in every case.
                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the export for all XML files under Directory. Each payroll receipt becomes one
    ''' pipe-separated line; a 1.2 payroll complement may yield several lines.
    ''' </summary>
    Private Sub GetDirectoryFiles(ByVal Directory As String, MoveXML As Boolean)
        Dim Files() As System.IO.FileInfo

        ' AllDirectories includes subfolders. Only *.xml files are listed, so the .txt output is
        ' never read back even if it sits inside the input tree.
        Files = (New DirectoryInfo(Directory)).GetFiles("*.xml", System.IO.SearchOption.AllDirectories)

        SetProgramMessage("Obteniendo información del directorio...")

        Dim eBookCompaniak As CLS_CompaniaInfo
        ' The company info gives the Rfc used in the output file name. It is also passed to every
        ' CLS_IoXMLBAL created in the loop.
        eBookCompaniak = (New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL).GetCompaniaInfo()

        Dim strPath As String = String.Empty
        Dim gMaestraBAL As New CLS_gMaestraBAL
        Dim gMaestraInfo As New CLS_gMaestraInfo
        Dim oXMLLine As System.IO.StreamWriter
        Dim strUUID As String = String.Empty
        Dim strVersion As String
        Dim errores As New StringBuilder

        ' Opened in append mode with UTF-16 encoding, so running again over the same folder adds
        ' the same lines a second time. The format adds the ".txt" extension: folder "C:\out"
        ' with Rfc "ABC" gives "C:\out\ABC_nomina.txt".
        oXMLLine = New System.IO.StreamWriter(String.Format("{0}\{1}_{2}.txt", DirSalidaButtonEdit.Text, eBookCompaniak.Rfc, "nomina"), True, System.Text.Encoding.Unicode)
        Try
            Dim CFDIoXMLBAL As CLS_IoXMLBAL

            progressBar.Minimum = 0
            ' The maximum equals the file count, so after the last PerformStep the bar is full.
            progressBar.Maximum = Files.Count
            progressBar.Step = 1
            Dim cont As Integer = 0
            Dim ds As DataSet = Nothing
            Dim arrCadenaInfo() As String = Nothing

            Dim cadenaOriginalPAC As String

            lblFiles.Text = String.Format("{0} de {1}", cont, Files.Count)

            For Each currentFile As System.IO.FileInfo In Files
                ' A new business object is built for each file, carrying the same company info.
                CFDIoXMLBAL = New CLS_IoXMLBAL With {.FacturakInfo = eBookCompaniak}
                strPath = currentFile.FullName

                ' Any exception while reading one file ends the work on that file, writes nothing for
                ' it, and the loop moves on. The file and its error are listed at the end of the run.
                Try
                    ' Files that fail IsValid are skipped without an exception, so they do not
                    ' appear in the final error list.
                    If CFDIoXMLBAL.IsValid(strPath) Then
                        Dim comprobante33 = New cfdv3_3.Comprobante
                        Dim comp = New cfdv3_2.Comprobante

                        gMaestraInfo.XML = (CFDIoXMLBAL).ReadTextFile(strPath, Nothing)
                        Dim goInfo As New CLS_gComprobanteInfo

                        CLS_IoXMLBAL.CreategComprobanteObject(Nothing, gMaestraInfo, 0)
                        ' The version is read from the raw XML text. Only the exact string "3.3"
                        ' takes the 3.3 loader; every other value goes to the 3.2 loader.
                        strVersion = GetVersionComprobante(gMaestraInfo.XML)

                        If strVersion = "3.3" Then
                            comprobante33 = cfdv3_3.Comprobante.LoadFromFile(strPath)
                            gMaestraInfo.Origen = (CFDIoXMLBAL).GetComprobanteOrigen3_3(comprobante33)

                        Else
                            comp = cfdv3_2.Comprobante.LoadFromFile(strPath)
                            gMaestraInfo.Origen = (CFDIoXMLBAL).GetComprobanteOrigen(comp)
                        End If

                        Dim reciB As New CLS_ReciboBAL
                        Dim compP As New cfdv3_2.Comprobante
                        Dim listaNomina As New List(Of CFDLib.Entities.Complementos.Nomina12.NominaEntity)
                        Dim nomina11 As New CFDLib.Entities.NominaEntity

                        ' Only vouchers whose origin is exactly "Recibos de Nómina" are exported.
                        ' All others still count toward progress but write nothing.
                        If gMaestraInfo.Origen = "Recibos de Nómina" Then

                            ' A 3.3 voucher is copied field by field into a 3.2 Comprobante, so
                            ' the line-building code below works on one shape for both versions.
                            If strVersion = "3.3" Then

                                compP.Complemento = New ComprobanteComplemento
                                compP.Complemento.Any = comprobante33.Complemento.Any

                                compP.Emisor = New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_2.ComprobanteEmisor

                                compP.Emisor.rfc = comprobante33.Emisor.Rfc

                                compP.Emisor.nombre = comprobante33.Emisor.Nombre
                                compP.Receptor = New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_2.ComprobanteReceptor

                                compP.Receptor.rfc = comprobante33.Receptor.Rfc
                                compP.Receptor.nombre = comprobante33.Receptor.Nombre

                                ' The 3.2 receptor has an address block, but the 3.3 data supplies
                                ' none, so every address field is set to an empty string.
                                compP.Receptor.Domicilio = New LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_2.t_Ubicacion
                                compP.Receptor.Domicilio.calle = ""
                                compP.Receptor.Domicilio.noExterior = ""
                                compP.Receptor.Domicilio.noInterior = ""
                                compP.Receptor.Domicilio.referencia = ""
                                compP.Receptor.Domicilio.colonia = ""
                                compP.Receptor.Domicilio.localidad = ""
                                compP.Receptor.Domicilio.municipio = ""
                                compP.Receptor.Domicilio.estado = ""
                                compP.Receptor.Domicilio.pais = ""
                                compP.Receptor.Domicilio.codigoPostal = ""

                                compP.serie = comprobante33.Serie
                                compP.folio = comprobante33.Folio

                                compP.Moneda = comprobante33.Moneda
                                compP.TipoCambio = comprobante33.TipoCambio.ToString
                                compP.metodoDePago = comprobante33.MetodoPago
                                compP.condicionesDePago = comprobante33.CondicionesDePago
                                compP.formaDePago = comprobante33.FormaPago
                                compP.subTotal = comprobante33.SubTotal
                                compP.total = comprobante33.Total

                                compP.Conceptos = New List(Of ComprobanteConcepto)

                                Dim con As ComprobanteConcepto

                                For Each conP As cfdv3_3.ComprobanteConcepto In comprobante33.Conceptos
                                    con = New ComprobanteConcepto
                                    con.cantidad = conP.Cantidad
                                    con.descripcion = conP.Descripcion
                                    con.importe = conP.Importe
                                    con.noIdentificacion = conP.NoIdentificacion
                                    ' The 3.3 ClaveUnidad goes into the 3.2 unidad field.
                                    con.unidad = conP.ClaveUnidad
                                    con.valorUnitario = conP.ValorUnitario

                                    compP.Conceptos.Add(con)
                                Next

                                ' Indexing Conceptos(0) throws if the voucher has no concepts. The
                                ' per-file Catch then lists the file as not exported.
                                compP.Conceptos(0).descripcion = comprobante33.Conceptos(0).Descripcion
                            Else
                                ' The 3.2 object is reused as loaded, with no mapping.
                                compP = comp
                            End If

                            ' The file is read a second time into a DataSet, so the Nomina and
                            ' TimbreFiscalDigital elements can be reached as tables named after
                            ' those elements.
                            ds = New DataSet
                            ds.ReadXml(strPath)
                            If ds IsNot Nothing And ds.Tables.Contains("Nomina") And ds.Tables("Nomina").Rows.Count > 0 Then

                                ' strUUID is cleared for each file, so a file without a stamp gets
                                ' an empty UUID field instead of the previous file's value. When a
                                ' stamp table exists, its first row is used.
                                strUUID = String.Empty
                                If Not ds.Tables("TimbreFiscalDigital") Is Nothing Then
                                    strUUID = ds.Tables("TimbreFiscalDigital").Rows(0)("UUID")
                                End If


                                ' Version "1.2" produces one line per payroll entity in the list.
                                ' Any other version value goes to the single-entity path. A Nomina
                                ' table with no Version column writes nothing.
                                If ds.Tables("Nomina").Columns.Contains("Version") Then
                                    If ds.Tables("Nomina").Rows(0)("Version").ToString = "1.2" Then
                                        listaNomina = reciB.CreateNomina12Object3_3_List(ds, compP)

                                        For Each item In listaNomina
                                            ' The key joins five parts with no separators:
                                            ' receiver RFC, the three dates as yyyyMMdd, and the
                                            ' total in cents. For example, a total of 10.5 gives
                                            ' 1050. Math.Round with no mode rounds a midpoint to
                                            ' the even neighbour.
                                            arrCadenaInfo = {compP.Receptor.rfc, item.FechaInicialPago.ToString("yyyyMMdd"), item.FechaFinalPago.ToString("yyyyMMdd"), item.FechaPago.ToString("yyyyMMdd"), Math.Round((compP.total * 100), 0)}

                                            ' The line has eleven "|"-separated fields. Issuer
                                            ' RFC, receiver RFC, receiver name, serie and folio
                                            ' come first. Next are the three dates in their
                                            ' default ToString form, which depends on culture,
                                            ' unlike the yyyyMMdd form in the key. The total, the
                                            ' UUID and the combined key complete the line.
                                            cadenaOriginalPAC = compP.Emisor.rfc & "|" & compP.Receptor.rfc & "|" & compP.Receptor.nombre & "|" & compP.serie & "|" & compP.folio & "|" & item.FechaInicialPago & "|" & item.FechaFinalPago & "|" & item.FechaPago & "|" & compP.total & "|" & strUUID & "|" & String.Format("{0}{1}{2}{3}{4}", arrCadenaInfo)

                                            oXMLLine.WriteLine(cadenaOriginalPAC)
                                        Next
                                    Else
                                        ' The single-entity path reads the payroll data again from
                                        ' the file path, not from the DataSet.
                                        nomina11 = reciB.CreateNominaObject3_3(strPath)
                                        arrCadenaInfo = {compP.Receptor.rfc, nomina11.FechaInicialPago.ToString("yyyyMMdd"), nomina11.FechaFinalPago.ToString("yyyyMMdd"), nomina11.FechaPago.ToString("yyyyMMdd"), Math.Round((compP.total * 100), 0)}

                                        cadenaOriginalPAC = compP.Emisor.rfc & "|" & compP.Receptor.rfc & "|" & compP.Receptor.nombre & "|" & compP.serie & "|" & compP.folio & "|" & nomina11.FechaInicialPago & "|" & nomina11.FechaFinalPago & "|" & nomina11.FechaPago & "|" & compP.total & "|" & strUUID & "|" & String.Format("{0}{1}{2}{3}{4}", arrCadenaInfo)

                                        oXMLLine.WriteLine(cadenaOriginalPAC)
                                    End If
                                End If
                            End If

                        End If
                    End If
                Catch ex As Exception
                    errores.AppendLine(String.Format("{0}: {1}", currentFile.Name, ex.Message))
                End Try

                ' The counter and the bar advance for every file, including skipped and failed
                ' ones, so both reach Files.Count at the end.
                cont += 1
                lblFiles.Text = String.Format("{0} de {1}", cont, Files.Count)

                progressBar.PerformStep()
                ' DoEvents repaints the label and progress bar during the long loop. It is also
                ' why the bEnableEvents guard is needed.
                Application.DoEvents()

                ' The DataSet is disposed after each file. ds keeps its last value, so a file that
                ' never reached ReadXml disposes the previous file's DataSet again.
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If

                If Not arrCadenaInfo Is Nothing Then
                    arrCadenaInfo = Nothing
                End If

                Application.DoEvents()
            Next

        Finally
            ' Closing in Finally flushes and releases the output file even when something outside
            ' the per-file Try throws. The exception then propagates to the caller's handler.
            oXMLLine.Close()
        End Try
        ' Each failed file is listed on its own line as "name: message".
        If errores.Length > 0 Then
            MessageBox.Show("Proceso terminado. Archivos no exportados:" & vbCrLf & errores.ToString(), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Proceso terminado con exito", "Mensaje")
        End If
    End Sub

    ''' <summary>
    ''' Reads the Version attribute from the first row of the Comprobante table, parsed from the XML
    ''' string. If that table or column is absent, the indexer throws, and the per-file Catch in
    ''' GetDirectoryFiles handles it.
    ''' </summary>
    Private Function GetVersionComprobante(ByVal XML As String) As String
        Dim ds As New DataSet
        ds.ReadXml(New XmlTextReader(New StringReader(XML)))
        Return ds.Tables("Comprobante").Rows(0)("Version").ToString
    End Function
End Class
