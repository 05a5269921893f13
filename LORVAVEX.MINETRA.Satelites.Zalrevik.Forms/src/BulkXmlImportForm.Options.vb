' Sets up and runs the bulk import of CFD XML files for this form, and classifies single records
' by their status. LoadImportOptions reads the general configuration into the shared
' generalConfigInfo field, binds the shared m_DataSource table to the grid, and makes sure the
' error and processed folders exist. It then either binds the branch lookup or fills the three
' folder boxes from ImportXmlPath. GetDirectoryFiles wraps ImportarXMLBULK with status messages
' and a wait form, and the two button handlers let the user pick folders. ValidarDocumento
' rebuilds a record from a grid row, parses its XML and marks the record as current or canceled.
Imports CFDLib
Imports System.IO
Imports DevExpress.XtraEditors.Repository
Imports System.Collections.Concurrent

Partial Public Class BulkXmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'private vars
    'Configuracion Auxiliar del Modulo 

    Private Sub LoadImportOptions()
        ''Mostrar archivos ya validados 
        generalConfigBAL = New Core.BusinessLayer.CLS_GeneralConfigBAL
        ' generalConfigInfo and m_DataSource are form fields, so this method must run before other
        ' members that read them.
        generalConfigInfo = generalConfigBAL.GetGeneralConfig()
        m_DataSource = CreateSourceTable()

        ValidatedFilesGridControl.DataSource = m_DataSource

        If generalConfigInfo IsNot Nothing Then
            With generalConfigInfo
                ' Both folders are created up front when missing, so later moves into them do not
                ' fail on a missing path. CreateDirectory also builds any missing parent folders.
                If Not System.IO.Directory.Exists(.ImportErrorPath) Then
                    System.IO.Directory.CreateDirectory(.ImportErrorPath)
                End If

                If Not System.IO.Directory.Exists(.ImportProcesedPath) Then
                    System.IO.Directory.CreateDirectory(.ImportProcesedPath)
                End If

                ImportErrorPathButtonEdit.Text = .ImportErrorPath
                ImportProcesedPathButtonEdit.Text = .ImportProcesedPath
            End With
        End If

        If generalConfigInfo IsNot Nothing Then
            With generalConfigInfo
                ' IIf evaluates both arguments before choosing, and a DBNull flag maps to False.
                ' CBool then turns the chosen value into the check state.
                ClienteCheckEdit.Checked = CBool(IIf(Not IsDBNull(.AutoImportClient), .AutoImportClient, False))
                ProveedorCheckEdit.Checked = CBool(IIf(Not IsDBNull(.AutoImportSupplier), .AutoImportSupplier, False))
                TrabajadorCheckEdit.Checked = CBool(IIf(Not IsDBNull(.AutoImportTrabajador), .AutoImportTrabajador, False))
                ProductoCheckEdit.Checked = CBool(IIf(Not IsDBNull(.AutoImportProducts), .AutoImportProducts, False))
                ProdProveedorCheckEdit.Checked = CBool(IIf(Not IsDBNull(.AutoImportSupplierProducts), .AutoImportSupplierProducts, False))
                ProdTrabajadorCheckEdit.Checked = CBool(IIf(Not IsDBNull(.AutoImportTrabajadorProducts), .AutoImportTrabajadorProducts, False))
                ChkEValidaEstatusSAT.Checked = CBool(IIf(Not IsDBNull(.ValidarEstatusSAT), .ValidarEstatusSAT, False))
            End With
        End If

        Dim auxiliarBAL As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        Dim sucursasBook As CoreFoundation.eBook.BusinessLayer.CLS_BookDataset = Nothing
        ' The branch book is loaded only if it exists. A book that exists but has no header rows
        ' takes the same route as a missing one and falls through to the folder-path layout.
        If auxiliarBAL.ChkifBookExists("aud_sucursales") Then
            sucursasBook = New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("aud_sucursales")
        End If
        If sucursasBook IsNot Nothing AndAlso sucursasBook.HeaderTable.Rows.Count > 0 Then
            'Selecciona la Sucursal Activa
            SucursalLookUpEdit.Properties.DataSource = sucursasBook.HeaderTable
            SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"

            ' This only warns. Binding still goes ahead without the ImportFilePath column.
            If Not sucursasBook.HeaderTable.Columns.Contains("ImportFilePath") Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePath] en el book [Aud_Sucursales].")
            End If

            If SucursalParam IsNot Nothing Then
                ' The flag is turned on before EditValue is assigned, so it is already set when
                ' the lookup value changes. SucursalParam must convert to Decimal to match the
                ' NUM_DOC value member.
                bEnableEvents = True
                SucursalLookUpEdit.EditValue = CDec(SucursalParam)
                End
            End If

        Else
            'Oculta el combo de Sucursales
            SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            RibbonPageGroup2.Visible = True

            If generalConfigInfo IsNot Nothing Then
                With generalConfigInfo
                    Dim CarpetaXML As String = ""
                    Dim CarpetaEnviadas As String = ""
                    Dim CarpetaRecibos As String = ""
                    Try
                        ' ImportXmlPath holds up to three comma-separated folders: XML, sent and
                        ' receipts, in that order. If there are fewer entries, the index throws,
                        ' the empty catch swallows it, and that folder stays an empty string.
                        CarpetaXML = generalConfigInfo.ImportXmlPath.Split(",")(0)
                        If Not IO.Directory.Exists(CarpetaXML) Then
                            ' A configured folder that does not exist is moved onto the drive of
                            ' the current directory, keeping its relative part. For example, with
                            ' "D:\Facturas\XML" missing and the current directory "C:\App", the
                            ' relative part is "Facturas\XML" and the result is "C:\Facturas\XML".
                            Dim rutaRelativa As String = CarpetaXML.Substring(IO.Path.GetPathRoot(CarpetaXML).Length)
                            CarpetaXML = IO.Path.GetPathRoot(Environment.CurrentDirectory) & rutaRelativa
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        ' Second entry, handled the same way as the first. A missing folder keeps
                        ' its relative part but takes the current drive.
                        CarpetaEnviadas = generalConfigInfo.ImportXmlPath.Split(",")(1)
                        If Not IO.Directory.Exists(CarpetaEnviadas) Then
                            Dim rutaRelativa As String = CarpetaEnviadas.Substring(IO.Path.GetPathRoot(CarpetaEnviadas).Length)
                            CarpetaEnviadas = IO.Path.GetPathRoot(Environment.CurrentDirectory) & rutaRelativa
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        ' Third entry, handled the same way. A list with only two entries leaves
                        ' the receipts box empty.
                        CarpetaRecibos = generalConfigInfo.ImportXmlPath.Split(",")(2)
                        If Not IO.Directory.Exists(CarpetaRecibos) Then
                            Dim rutaRelativa As String = CarpetaRecibos.Substring(IO.Path.GetPathRoot(CarpetaRecibos).Length)
                            CarpetaRecibos = IO.Path.GetPathRoot(Environment.CurrentDirectory) & rutaRelativa
                        End If
                    Catch ex As Exception

                    End Try
                    ImportXmlPathButtonEdit.Text = CarpetaXML
                    ImportXMLRecibidasEdit.Text = CarpetaEnviadas
                    ImportXMLRecibosEdit.Text = CarpetaRecibos
                End With
            End If
        End If

    End Sub

    Private Sub GetDirectoryFiles(ByVal Directory As String, ByVal MoveXML As Boolean)

        Try
            ' The status messages track progress, and the Finally block clears them whatever the
            ' outcome.
            SetProgramMessage("Obteniendo información del directorio...")

            Dim generalConfigBAL As New Core.BusinessLayer.CLS_GeneralConfigBAL
            SetProgramMessage("Obteniendo información de la configuración general...")
            Dim generalParam As Core.EntityObjects.CLS_GeneralConfigInfo = generalConfigBAL.GetGeneralConfig()


            'Comienza el ciclo de importacion
            SplashScreenManager2.ShowWaitForm()
            SplashScreenManager2.SetWaitFormCaption("Obteniendo informacion del  comprobante")
            ' DoEvents lets the wait form paint before ImportarXMLBULK blocks the UI thread.
            Application.DoEvents()

            SetProgramMessage("Inicia el ciclo entre los documentos...")
            ImportarXMLBULK(Directory, False)

        Catch ex As Exception
            ' Any failure is rethrown as a plain Exception whose message has the original message
            ' and stack trace joined by a newline. The original exception type is not kept, and it
            ' is not attached as an inner exception.
            Throw New Exception(String.Format("{0}: {1}{2}", ex.Message, vbCrLf, ex.StackTrace))
        Finally
            SetProgramMessage("")
            ' The wait form is closed only if it is showing, because an exception thrown before
            ' ShowWaitForm also reaches this Finally.
            If SplashScreenManager2.IsSplashFormVisible Then
                SplashScreenManager2.CloseWaitForm()
            End If
        End Try

    End Sub

    Private Sub ImportXMLRecibidasEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibidasEdit.ButtonClick
        Try
            ' If the dialog is canceled or returns an empty path, the box keeps its current text.
            ' The sender is the ButtonEdit whose button was pressed.
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ImportXMLRecibosEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportXMLRecibosEdit.ButtonClick
        Try
            ' Same selection rule as the sent-files folder, applied here to the receipts folder
            ' box.
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(FolderBrowserDialog1.SelectedPath) Then
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ValidarDocumento(ByVal Row As DataRow)
        Dim companiaBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
        Dim companiaInfo As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = companiaBAL.GetCompaniaInfo()
        ' A company must be configured before any record can be checked. A missing company, or one
        ' with Id 0, stops the method with an exception.
        If companiaInfo Is Nothing OrElse companiaInfo.Id = 0 Then Throw New Exception("No tiene una empresa configurada.")

        Dim gmaestraBAL As New Core.BusinessLayer.CLS_gMaestraBAL
        ' The record is rebuilt from the grid row, and its ID is taken from the row's num_doc
        ' column. When nothing can be built, the whole check is skipped.
        Dim gmaestraInfo As Core.EntityObjects.CLS_gMaestraInfo = Core.BusinessLayer.CLS_IoXMLBAL.CreategMaestraObject(Row)
        If gmaestraInfo IsNot Nothing Then gmaestraInfo.ID = CInt(Row("num_doc"))

        Dim errores As Integer = 0
        Dim validos As Integer = 0
        Dim aprobados As Integer = 0

        'Solo si tiene xml
        If gmaestraInfo IsNot Nothing Then

            Dim valido As Boolean = True
            Dim valido_cias As Boolean = False

            Dim producto As Long = 0
            Dim item As Integer = 0

            gmaestraBAL = New Core.BusinessLayer.CLS_gMaestraBAL

            Dim xml As New System.Xml.XmlDocument
            Dim ds As New DataSet

            'comprueba que el xml este con addenda correcta
            xml.LoadXml(gmaestraInfo.XML)

            Dim cfd_info As New Core.EntityObjects.CLS_ComprobanteInfo
            cfd_info.CFDXML = gmaestraInfo.XML
            Dim ioBAL As New Core.BusinessLayer.CLS_IoXMLBAL

            Dim bItemGToCFD As Boolean = False

            ' The addenda node is removed first, so the DataSet is read from the comprobante
            ' without it.
            ioBAL.RemoveAddendaNode(cfd_info)

            Dim sreader As New StringReader(cfd_info.CFDXML)
            ds.ReadXml(sreader)

            Dim dt_items As New DataTable
            Dim subtotal, total As Decimal
            subtotal = 0
            ' ReadXml maps the root element's attributes to the first table, so row 0 holds the
            ' comprobante totals. The "total" text is converted implicitly to Decimal.
            total = ds.Tables(0).Rows(0).Item("total").ToString()

            Dim comprobanteBAL As New Core.BusinessLayer.CLS_ComprobanteBAL
            Dim clientesBAL As New Core.BusinessLayer.CLS_gMaestraBAL
            Dim estatus As String = ""

            ' Only "VIGENTE" or "CANCELADO" count as a known status. Any other value skips the
            ' record update and is counted as approved.
            If estatus = "VIGENTE" Or estatus = "CANCELADO" Then
                valido_cias = True
                If estatus = "VIGENTE" Then valido = True
                If estatus = "CANCELADO" Then valido = False
            End If

            'si el SAT valido en estado cancelado
            If valido_cias Then
                ' A canceled document is still flagged IsValid. Only Cancelado and the information
                ' text tell it apart from a current one, and it adds to the error count.
                If valido = False Then
                    errores += 1
                    gmaestraInfo.Cancelado = True
                    gmaestraInfo.Informacion = "Cancelado"
                    gmaestraInfo.IsValid = True
                Else
                    gmaestraInfo.Cancelado = False
                    gmaestraInfo.Informacion = "Documento Válido."
                    gmaestraInfo.IsValid = True
                End If

                ' The status-change date is saved for both current and canceled documents. A
                ' positive return means one or more records were written.
                If 0 < clientesBAL.ActualizarFechaCambioEstatus(gmaestraInfo) Then
                    'Se agrego a la talba gMaestra uno o varios registros.
                End If

            Else
                aprobados += 1
            End If

            ' DoEvents keeps the form responsive when this method is called repeatedly during an
            ' import.
            Application.DoEvents()

        End If

    End Sub

End Class
