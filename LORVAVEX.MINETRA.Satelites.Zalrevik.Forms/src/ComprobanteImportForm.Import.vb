' Imports the XML receipts in a folder into the database, one file at a time. GetDirectoryFiles_
' picks the XML files whose creation time falls in the form's date range. For each file it builds
' a grid row with ImportDocument, then calls ImportComprobante. ImportComprobante finds the
' database connection for the issuer and for the receiver, and runs Import once against each.
' Import stores the master record, detail, taxes and complements for version 2.2 or 3.2, and hands
' 3.3 to importar_comprobante3_3. The steps share state through the global
' CONFIG.SystemConnectionString, which Import reads, and through the row's ResultMessage, which
' the loop reads to count successes.
Imports System.IO
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.PROCNASA.DataAccess
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv2_2

Partial Public Class ComprobanteImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Importar XML"
    ''' <summary>
    ''' Walks every subfolder of Directory. RFC is used only in log text. MoveXML decides whether
    ''' ImportProcesedPathButtonEdit.Text is passed on as the processed path or an empty string is.
    ''' </summary>
    Private Sub GetDirectoryFiles_(Directory As String, MoveXML As Boolean, ByVal RFC As String)
        Dim ImportCounter As Integer = 0
        Try

            SetProgramMessage("Obteniendo información del directorio...")
            Dim ErrorPath = ImportErrorPathButtonEdit.Text
            ' The filter keeps files with a creation time from the start date up to, but not
            ' including, the end date plus one day, so files created at any time on the end date
            ' count. With no start date there is no lower bound, and with no end date the bound is
            ' the current time.
            Dim files = (New DirectoryInfo(Directory)).GetFiles("*.xml", SearchOption.AllDirectories).
                Where(Function(x) (x.CreationTime >= IIf(FiniTextEdit.EditValue IsNot Nothing, FiniTextEdit.DateTime, DateTime.MinValue)) AndAlso (x.CreationTime < IIf(FfinTextEdit.EditValue IsNot Nothing, FfinTextEdit.DateTime.AddDays(1), DateTime.Now))).ToArray()

            ' With no matching files nothing is imported, but the Finally block still logs a count
            ' of zero.
            If files.Length > 0 Then
                saveLog(String.Format("Se detectó {0} comprobantes en el directorio: {1}", files.Count, Directory), "INFO")
                Dim ProcessedPath As String = IIf(MoveXML, ImportProcesedPathButtonEdit.Text, String.Empty)

                'Obteniendo informacion de configuracion de Zalrevik
                Dim GeneralConfigBAL As New CLS_GeneralConfigBAL
                GeneralConfigBAL.ConnectionString = CONFIG.SystemConnectionString
                SetProgramMessage("Obteniendo información de la configuración general...")
                ' The same general configuration is read once and passed to ImportDocument for
                ' every file.
                Dim gDir As CLS_GeneralConfigInfo = GeneralConfigBAL.GetGeneralConfig

                SplashScreenManager2.ShowWaitForm()
                SplashScreenManager2.SetWaitFormCaption("Obteniendo informacion del  comprobante")
                Application.DoEvents()
                ' Counter continues after the rows already in the grid's table. With 5 existing
                ' rows it starts at 6, and the first file focuses row handle 5.
                Dim Counter As Integer = TryCast(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count + 1
                Dim index As Integer = 1

                SetProgramMessage("Inicia el ciclo entre los documentos...")
                For Each File As FileInfo In files
                    SplashScreenManager2.SetWaitFormDescription(String.Format("{0} de {1}", index, files.Count))
                    Try
                        '<Get a Row filled with the value of the xml file>
                        Dim bitacoraInfo As CLS_BitacoraInfo = Nothing
                        ' ImportDocument turns the file into a DataRow whose columns, such as
                        ' UUID, Version, IsValid and FullFileName, drive the rest of the import.
                        Dim Row As DataRow = ImportDocument(gDir, File.FullName, ErrorPath, bitacoraInfo)


                        ImportComprobante(Row, Counter, bitacoraInfo, ProcessedPath, ErrorPath)

                        ' Success is found by a case-insensitive match on "IMPORTADO OK", the text
                        ' Import writes as "Importado ok". Changing that message in Import would
                        ' stop the count and log every file as an error.
                        If Row("ResultMessage").ToString.ToUpper.Contains("IMPORTADO OK") Then
                            ImportCounter += 1

                            saveLog(String.Format("Archivo: {0} RFCEMPRESA: {1} UUID: [{2}] Mensaje: {3}", File.Name, RFC, Row("uuid"), Row("ResultMessage")), "INFO")
                        Else
                            saveLog(String.Format("Archivo: {0} RFCEMPRESA: {1} UUID: [{2}] Mensaje: {3}", File.Name, RFC, Row("uuid"), Row("ResultMessage")), "ERROR")
                        End If
                    Catch ex As Exception
                        ' The error folder keeps the file's immediate parent folder name: a file
                        ' in "...\Lote1\f.xml" goes to a "Lote1" folder under ErrorPath. Import
                        ' uses the same layout.
                        Dim Dir1 As String = Path.Combine(ErrorPath, New DirectoryInfo(Path.GetDirectoryName(File.FullName)).Name)

                        OrganizeFiles.CopyToDirectory(File.FullName, Dir1, Path.GetFileName(File.FullName), True)
                        saveLog(String.Format("{0}: {1}", File.FullName, ex.Message), "ERROR")
                    End Try
                    ' These steps run for every file, failed or not, so Counter stays one ahead of
                    ' the row handle for the next file.
                    ValidateFiles1GridView.FocusedRowHandle = Counter - 1
                    Counter += 1
                    index += 1
                    Application.DoEvents()
                Next
            End If
        Catch ex As Exception
            ' Rethrows with the stack trace folded into the message text, so callers see only a
            ' plain Exception.
            Throw New Exception(String.Format("{0}: {1}{2}", ex.Message, vbCrLf, ex.StackTrace))
        Finally
            ' Runs even after a failure, logging how many files were imported before it stopped.
            saveLog(String.Format("Se Importó {0} comprobantes", ImportCounter), "INFO")
            SetProgramMessage("")
            If SplashScreenManager2.IsSplashFormVisible Then SplashScreenManager2.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' The final ResultMessage on the row is whatever the last Import call wrote, since each call
    ''' overwrites it.
    ''' </summary>
    Private Sub ImportComprobante(Row As DataRow, Counter As Integer, BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String)
        Try
            Dim CompConBAL = New CLS_ComConBAL()
            Dim Empresas As New List(Of CLS_CompConInfo)
            Dim ConnEntidad As String = ""
            Dim ConnOtraEntidad As String = ""

            ' Any failure while reading the company list is swallowed. Both connections then stay
            ' empty and the default connection is used.
            Try
                Empresas = CompConBAL.GetEntityObjects
                For Each EmpresaInfo As CLS_CompConInfo In Empresas
                    ' Matches the row's issuer and receiver RFC against the known companies. If
                    ' two entries share an RFC, the last one in the list wins.
                    If EmpresaInfo.RFC = Row("RFCEmisor") Then
                        ConnEntidad = EmpresaInfo.Conn
                    End If
                    If EmpresaInfo.RFC = Row("RFCReceptor") Then
                        ConnOtraEntidad = EmpresaInfo.Conn
                    End If
                Next
            Catch ex As Exception
            End Try

            ' Neither party is a known company, so the import goes to the connection the user
            ' selected.
            If ConnEntidad = "" AndAlso ConnOtraEntidad = "" Then
                CONFIG.SystemConnectionString = SelectedConnectionString
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            ' When both issuer and receiver are known companies, the receipt is imported twice,
            ' once into each company's database. Import reads the global connection, so it must be
            ' set just before each call.
            If ConnEntidad <> "" Then
                CONFIG.SystemConnectionString = ConnEntidad
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            If ConnOtraEntidad <> "" Then
                CONFIG.SystemConnectionString = ConnOtraEntidad
                Import(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
            End If
            ' Restores the user's selection so later code that reads the global connection is not
            ' left pointing at a company database.
            CONFIG.SystemConnectionString = SelectedConnectionString

        Catch

        End Try

    End Sub
    Private Sub Import(Row As DataRow, Counter As Integer, BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String)
        ' The caller sets the global connection, and every BAL created below takes that value.
        Dim gMaestraBAL As New CLS_gMaestraBAL With {.ConnectionString = CONFIG.SystemConnectionString}
        Dim gComprobanteBAL As New CLS_gComprobanteBAL With {.ConnectionString = CONFIG.SystemConnectionString}
        Dim gTrasladosBAL As New CLS_gTrasladosBAL With {.ConnectionString = CONFIG.SystemConnectionString}
        Dim gRetencionesBAL As New CLS_gRetencionesBAL With {.ConnectionString = CONFIG.SystemConnectionString}
        Dim gIoXmlBAL As New CLS_IoXMLBAL With {.ConnectionString = CONFIG.SystemConnectionString}

        Try
            Application.DoEvents()

            ' Duplicates are checked by trimmed UUID against the database the caller selected.
            If gMaestraBAL.ExistComprobante(Row.Item("UUID").ToString.Trim) = False Then
                ' Only rows with IsValid equal to 1 are processed. Any other value leaves the row
                ' untouched and also skips the SAT status check.
                If Not IsDBNull(Row("IsValid")) AndAlso CDbl(Row("IsValid").ToString) = 1 Then
                    Row("ResultMessage") = "Procesando.."

                    ' Version is compared as a number. A version other than 2.2, 3.2 or 3.3 saves
                    ' nothing and leaves ResultMessage at "Procesando..".
                    If Row("Version") = 2.2 Then
                        Dim gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row, CONFIG.SystemConnectionString)
                        ' The file is parsed again into the 2.2 model, because the tax checks
                        ' below read its Retenciones and Traslados collections.
                        Dim Comprobante22 As Comprobante = Comprobante.LoadFromFile(CType(Row("FullFileName"), String))
                        If gMaestraInfo Is Nothing Then Throw New Exception("No he podido crear el objeto gMaestraInfo")
                        Dim gReciboBAL As New CLS_ReciboBAL With {.ConnectionString = CONFIG.SystemConnectionString}

                        If gMaestraInfo.Origen = "Recibos de Nómina" Then
                            Dim version As String = ""
                            ' For payroll receipts, saving the receipt returns the payroll key
                            ' stored on the master record. TipoNomina comes from the first
                            ' concept, so at least one concept is needed here.
                            gMaestraInfo.ClaveNomina = gReciboBAL.Save(CType(Row("FullFileName"), String), Comprobante22, version, gMaestraInfo.uuid)
                            gMaestraInfo.TipoNomina = Comprobante22.Conceptos.Item(0).descripcion
                            gReciboBAL.FillgMaestraObjectWithRecibo(gMaestraInfo, CType(Row("FullFileName"), String))
                        End If
                        ' The master record must be saved first, because its identity becomes the
                        ' parent key of the detail and tax rows. A result of 0 or less skips them
                        ' and leaves the message at "Procesando..".
                        Dim IdentidadgMaestra As Integer = gMaestraBAL.Save(gMaestraInfo, CType(Row("FullFileName"), String), Nothing)
                        If IdentidadgMaestra > 0 Then
                            Row("ResultMessage") = "Creando detalle.."
                            Dim gComprobante = CLS_IoXMLBAL.CreategComprobanteObject(Row, IdentidadgMaestra, "2.2", "")
                            If gComprobante Is Nothing Then Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                            gComprobanteBAL.Save(gComprobante)

                            If Comprobante22.Impuestos.Retenciones.Count > 0 Then
                                Dim ImpuestosRetencionesInfo = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, IdentidadgMaestra, "2.2")
                                For Each RTInfo In ImpuestosRetencionesInfo
                                    gRetencionesBAL.Save(RTInfo)
                                Next
                            End If
                            If Comprobante22.Impuestos.Traslados.Count > 0 Then
                                Dim gTrasadlosInfo = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, IdentidadgMaestra, "2.2")
                                For Each TrInfo In gTrasadlosInfo
                                    gTrasladosBAL.Save(TrInfo)
                                Next
                            End If

                            Row("ResultMessage") = "Importado ok"
                            ' Links the log entry to the new master record.
                            BitacoraInfo.IdgMaestra = IdentidadgMaestra
                            Row("IdgMaestra") = IdentidadgMaestra

                            BitacoraInfo.Message = Row("ResultMessage")
                        End If
                    ElseIf Row("Version") = 3.2 Then
                        Dim gMaestraInfo = CLS_IoXMLBAL.CreategMaestraObject(Row, CONFIG.SystemConnectionString)
                        Dim Comprobante32 As Core.EntityObjects.cfdv3_2.Comprobante = Core.EntityObjects.cfdv3_2.Comprobante.LoadFromFile(CType(Row("FullFileName"), String))
                        If gMaestraInfo Is Nothing Then Throw New Exception("No he podido crear el objeto gMaestraInfo")
                        ' The 3.2 path also computes the discount and the ISH tax on the master
                        ' object before it is saved.
                        gMaestraInfo.Descuento = Convert.ToDouble(GetDescuento32(Comprobante32))
                        Dim gReciboBAL As New CLS_ReciboBAL With {.ConnectionString = CONFIG.SystemConnectionString}


                        gIoXmlBAL.SetImpuestoISH(gMaestraInfo, Comprobante32)

                        If gMaestraInfo.Origen = "Recibos de Nómina" Then
                            Dim version As String = ""
                            gMaestraInfo.ClaveNomina = gReciboBAL.Save(CType(Row("FullFileName"), String), Comprobante32, version, gMaestraInfo.uuid)
                            gMaestraInfo.TipoNomina = Comprobante32.Conceptos.Item(0).descripcion

                            ' Save reports the payroll complement version through its version
                            ' argument, and that picks which routine copies payroll data onto the
                            ' master record.
                            If version = "1.2" Then
                                gReciboBAL.FillgMaestraObjectWithRecibo12(gMaestraInfo, CType(Row("FullFileName"), String))
                            Else
                                gReciboBAL.FillgMaestraObjectWithRecibo(gMaestraInfo, CType(Row("FullFileName"), String))
                            End If
                        End If

                        Dim IdentidadgMaestra As Integer = gMaestraBAL.Save(gMaestraInfo, CType(Row("FullFileName"), String), Nothing)
                        If IdentidadgMaestra > 0 Then
                            Row("ResultMessage") = "Creando detalle.."
                            Dim gComprobante = CLS_IoXMLBAL.CreategComprobanteObject(Row, IdentidadgMaestra, "3.2", "")
                            If gComprobante Is Nothing Then Throw New Exception("Se ha producido un error por lo que no he podido guardar la informacion del comprobante.")
                            gComprobanteBAL.Save(gComprobante)
                            If Comprobante32.Impuestos.Retenciones.Count > 0 Then
                                Dim ImpuestosRetencionesInfo = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(Row, IdentidadgMaestra, "3.2")
                                For Each RTInfo In ImpuestosRetencionesInfo
                                    gRetencionesBAL.Save(RTInfo)
                                Next
                            End If

                            If Comprobante32.Impuestos.Traslados.Count > 0 Then
                                ' Local transferred taxes are added to the federal ones and saved
                                ' together. They are saved only when the receipt has federal
                                ' transfers.
                                Dim trasladosLocales32 = gIoXmlBAL.GetTrasladosLocales32(IdentidadgMaestra, Comprobante32)
                                Dim gTrasadlosInfo = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(Row, IdentidadgMaestra, "3.2")
                                gTrasadlosInfo.AddRange(trasladosLocales32)
                                For Each TrInfo In gTrasadlosInfo
                                    gTrasladosBAL.Save(TrInfo)
                                Next
                            End If

                            ' Runs for every 3.2 import, including when no payroll key was set.
                            gReciboBAL.ActualizarComprobanteIdXUUID(gMaestraInfo.ClaveNomina, gMaestraInfo.uuid)

                            ' The foreign trade data comes from the form-level
                            ' ComplementoComercioExterior list, and only its first element is
                            ' stored.
                            If ComplementoComercioExterior IsNot Nothing AndAlso ComplementoComercioExterior.Count > 0 Then
                                Dim gComercioExterioBAL As New CLS_gComercioExteriorBAL With {.ConnectionString = CONFIG.SystemConnectionString}
                                ComplementoComercioExterior(0).OperacionId = IdentidadgMaestra
                                ' Each level is deleted by parent id before it is inserted again,
                                ' so re-importing the same master replaces its complement instead
                                ' of duplicating it. Each save returns the id that becomes the
                                ' parent of the next level: complement, then goods, then specific
                                ' descriptions.
                                gComercioExterioBAL.DeleteComercioExterior("ComercioExterior", IdentidadgMaestra)
                                Dim rComercioExterior = gComercioExterioBAL.Save_ComercioExterior(ComplementoComercioExterior(0), IdentidadgMaestra)

                                If rComercioExterior > 0 AndAlso ComplementoComercioExterior(0).Mercancias.Count > 0 Then
                                    gComercioExterioBAL.DeleteComercioExterior("Mercancia", rComercioExterior)
                                    For Each Mercancia In ComplementoComercioExterior(0).Mercancias
                                        Mercancia.OperacionId = rComercioExterior
                                        Dim rMercancia = gComercioExterioBAL.Save_Mercancia(Mercancia, rComercioExterior)
                                        If rMercancia > 0 AndAlso Mercancia.DescripcionesEspecificas.Count > 0 Then
                                            gComercioExterioBAL.DeleteComercioExterior("DescripcionEspecifica", rMercancia)
                                            For Each DescripcionEspecifica In Mercancia.DescripcionesEspecificas
                                                DescripcionEspecifica.OperacionId = rMercancia
                                                gComercioExterioBAL.Save_DescripcionEspecifica(DescripcionEspecifica, rMercancia)
                                            Next
                                        End If
                                    Next
                                End If
                            End If

                            Row("ResultMessage") = "Importado ok"
                            BitacoraInfo.IdgMaestra = IdentidadgMaestra
                            Row("IdgMaestra") = IdentidadgMaestra
                            BitacoraInfo.Message = Row("ResultMessage")
                            ' Extra catalogs are loaded only when the row has a non-empty Origen.
                            If (Not IsDBNull(Row("Origen")) AndAlso Not String.IsNullOrEmpty(Row("Origen"))) And (Not IsDBNull(Row("Version")) AndAlso Row("Version") <> 3.3) Then
                                ' The list is positional, in this fixed order: client, supplier,
                                ' worker, product, supplier product, worker product.
                                Dim ContactsToBeLoaded As New List(Of Boolean)
                                ContactsToBeLoaded.Add(ClienteCheckEdit.Checked)
                                ContactsToBeLoaded.Add(ProveedorCheckEdit.Checked)
                                ContactsToBeLoaded.Add(TrabajadorCheckEdit.Checked)
                                ContactsToBeLoaded.Add(ProductoCheckEdit.Checked)
                                ContactsToBeLoaded.Add(ProdProveedorCheckEdit.Checked)
                                ContactsToBeLoaded.Add(ProdTrabajadorCheckEdit.Checked)
                                Dim SProc = New CLS_AdditionalComponentsBAL() With {.ConnectionString = CONFIG.SystemConnectionString}
                                SProc.FillAdditionalBooks(CType(Row("Origen"), String), CType(Row("FullFileName"), String), ContactsToBeLoaded)
                            End If

                        End If


                    ElseIf Row("Version") = 3.3 Then
                        ' Version 3.3 is handled completely by importar_comprobante3_3, with the
                        ' same arguments.
                        importar_comprobante3_3(Row, Counter, BitacoraInfo, ProcessedPath, ErrorPath)
                    End If
                    ' The SAT status check runs after any valid, non-duplicate row, whatever its
                    ' version.
                    If ChkEValidaEstatusSAT.Checked = True Then
                        ValidarDocumento(Row)
                    End If
                End If
            Else
                ' A duplicate is marked IsValid 2 so it is recorded as not imported, and its file
                ' is not copied to the error folder.
                Row("ResultMessage") = String.Format("Ya existe el comprobante {0}-{1}", Row("Serie"), Row("Folio"))
                Row("IsValid") = 2
                BitacoraInfo.Message = Row("ResultMessage")
            End If
        Catch ex As Exception
            ' Any failure records the message on the row, marks it IsValid 2, and copies the file
            ' into the error folder with the same subfolder layout that GetDirectoryFiles_ uses.
            Row("ResultMessage") = ex.Message
            Row("IsValid") = 2
            BitacoraInfo.Message = Row("ResultMessage")
            Dim Dir1 As String = Path.Combine(ErrorPath, New DirectoryInfo(Path.GetDirectoryName(CType(Row("FullFileName"), String))).Name)

            OrganizeFiles.CopyToDirectory(CType(Row("FullFileName"), String), Dir1, Path.GetFileName(CType(Row("FullFileName"), String)), True)

        Finally
            ' Keeps the UI responsive between the many database calls of a large batch.
            Application.DoEvents()
        End Try

    End Sub
#End Region


End Class
