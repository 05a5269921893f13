' Handles the form events for importing CFDI XML documents into a grid, and imports each parsed
' document into one or more company databases. On load, the form reads the company data and the
' document types. If there is no company data it closes, otherwise it loads the import options
' from the general configuration and then calls TaskImportXML. The date-range button checks the
' inputs, gives the grid a new empty table and starts WSBackgroundWorker, and the cancel button
' asks that worker to stop. The bStart and bEnableEvents flags are shared between handlers to keep
' their blocks from running again while one is still in progress.
Imports System.ComponentModel
Imports System.ServiceModel
Imports MinetraLogic
Imports System.Xml
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eFact.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA.GLOBAL

Partial Public Class CfdiImportForm2
    Inherits WinForms.eBookGeneralRibbonForm

#Region "Declaraciones"


#End Region

#Region "Propiedades"

    Public Property SucursalParam As String

    Public Property ImportXML As Boolean

#End Region

#Region "Eventos Form"

    ''' <summary>
    ''' Runs in this order: company data, document types, then the options block, then
    ''' TaskImportXML. An exception in the first Try is only shown to the user, and the rest of the
    ''' load still runs.
    ''' </summary>
    Private Sub xGDC110010_Load(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Load
        Try

            Dim companyBAL As New CLS_CompaniaBAL
            CompanyInfo = companyBAL.GetCompaniaInfo()

            Dim bookBAL As New CLS_Book
            ' dsTiposDocumentos is built only when the gTipoDocumentos book exists. If the book is
            ' missing or has no rows with NUM_DOC > 0, the lookup is left unbound.
            If bookBAL.ChkifBookExists("gTipoDocumentos") Then
                dsTiposDocumentos = New CLS_BookDataset("gTipoDocumentos", "NUM_DOC > 0")
            End If

            If dsTiposDocumentos IsNot Nothing Then
                If dsTiposDocumentos.HeaderTable.Rows.Count > 0 Then
                    ' Because ValueMember is TypeDocument, the lookup's EditValue holds the
                    ' TypeDocument value, and that is the value the import button checks for
                    ' emptiness.
                    Me.TipoDocumentoLookUpEdit.Properties.DataSource = dsTiposDocumentos.HeaderTable
                    Me.TipoDocumentoLookUpEdit.Properties.DisplayMember = "Description"
                    Me.TipoDocumentoLookUpEdit.Properties.ValueMember = "TypeDocument"
                End If
            End If

            ' If there is no company data, the user may open the company dialog, but the form
            ' closes whether they accept or not. Exit Sub also skips LoadImportOptions and
            ' TaskImportXML.
            If CompanyInfo Is Nothing Then
                If MessageBox.Show(String.Format("Configure los datos de la compañia antes de continuar.{0}¿Abrir configuración?", vbNewLine), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Dim BookInfo As New CLS_BookInfo
                    BookInfo = bookBAL.GetBook("eFact_CompanyInfo")
                    Using booklauncher As New CompanyInfoForm
                        booklauncher.BookId = BookInfo.Id
                        booklauncher.ShowDialog()
                    End Using
                End If
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
            ' The import button refuses to run when this RFC field is empty.
            RFCTextEdit.Text = CompanyInfo.Rfc


        Catch ex As Exception
            MessageBox.Show(ex.Message,
                            "",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        End Try

        ' The block runs only when both flags are True. Finally sets both back to True even if
        ' LoadImportOptions throws.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Me.Cursor = Cursors.WaitCursor
                    SetProgramMessage("Cargando módulo.")
                    Me.FormNameBarStaticItem.Caption = Me.Name
                    LoadImportOptions()
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If


        ' TaskImportXML is called even when the options block was skipped or failed. Only the
        ' missing-company exit above prevents the call.
        Call TaskImportXML()
    End Sub

    Private Sub xGDC110115_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) _
        Handles Me.Closing
    End Sub

#End Region

#Region "Eventos General"

    Private Sub PreviewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles PreviewBarButtonItem.ItemClick

        Me.ValidatedFilesGridControl.ShowPrintPreview()

    End Sub


    Private Sub ExcelBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles ExcelBarButtonItem.ItemClick
        WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Me.ValidatedFilesGridControl)
    End Sub

    ''' <summary>
    ''' Colors grid rows whose IsValid cell holds "2" with a salmon-to-seashell gradient. Negative
    ''' row handles are skipped, and the DBNull check comes before the String conversion.
    ''' </summary>
    Private Sub RowStryle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) _
        Handles ValidateFiles1GridView.RowStyle
        Try
            If Not e.RowHandle < 0 Then
                If Not IsDBNull(Me.ValidateFiles1GridView.GetRowCellValue(e.RowHandle, Me.ValidateFiles1GridView.Columns("IsValid"))) Then
                    Dim Status = CType(Me.ValidateFiles1GridView.GetRowCellValue(e.RowHandle, Me.ValidateFiles1GridView.Columns("IsValid")), String)
                    If Not String.IsNullOrEmpty(Status) AndAlso Status = "2" Then
                        e.Appearance.BackColor = Color.Salmon
                        e.Appearance.BackColor2 = Color.SeaShell
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace,
                            "Informacion",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        End Try
    End Sub

#End Region

#Region "Eventos Barras"

    ''' <summary>
    ''' Returns at once while the worker is running, because RunWorkerAsync on a busy worker throws
    ''' InvalidOperationException.
    ''' </summary>
    Private Sub ImportDayBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportDayBarButtonItem.ItemClick
        If WSBackgroundWorker.IsBusy Then Exit Sub
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
            End If

            ' Each validation Exit Sub still passes through Finally, which restores the cursor and
            ' sets bEnableEvents back to True.
            If String.IsNullOrEmpty(Me.FiniTextEdit.EditValue) OrElse
                String.IsNullOrEmpty(Me.FfinTextEdit.EditValue) Then

                MessageBox.Show("Debe especificar las fechas",
                            "Información",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
                Exit Sub
            End If

            If String.IsNullOrEmpty(Me.RFCTextEdit.EditValue) Then
                MessageBox.Show("No se encontró un RFC válido",
                        "Información",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                Exit Sub
            End If


            If String.IsNullOrEmpty(Me.TipoDocumentoLookUpEdit.EditValue) Then
                MessageBox.Show("Especifique el tipo de documento",
                        "Información",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Each run replaces the grid's table with a new empty one, so rows from an earlier run
            ' are not mixed in.
            m_DataSource = CreateSourceTable()
            Me.ValidatedFilesGridControl.DataSource = m_DataSource

            ' The date and document-type inputs are made read-only for the run. This handler does
            ' not unlock them again.
            Me.FiniTextEdit.ReadOnly = True
            Me.FfinTextEdit.ReadOnly = True
            Me.TipoDocumentoLookUpEdit.ReadOnly = True

            ' maxInsert is set back to 0 at the start of each run.
            maxInsert = 0

            ' Cancellation has to be enabled before the run starts, because CancelAsync throws
            ' InvalidOperationException when WorkerSupportsCancellation is False.
            WSBackgroundWorker.WorkerSupportsCancellation = True
            WSBackgroundWorker.WorkerReportsProgress = True
            ' RunWorkerAsync returns immediately and the work runs on a thread-pool thread, so
            ' Finally runs while the import is still in progress.
            WSBackgroundWorker.RunWorkerAsync()

        Catch ex As Exception
            MessageBox.Show(String.Format("ImportarBarButtonItem_ItemClick: {0}", ex.Message),
                            "Información",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' CancelAsync only sets CancellationPending. The worker stops only once its own code checks
    ''' that flag.
    ''' </summary>
    Private Sub CancelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelBarButtonItem.ItemClick
        SetProgramMessage("Deteniendo proceso...")
        WSBackgroundWorker.CancelAsync()
    End Sub

    Private Sub WSBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles WSBarButtonItem.ItemClick

        Try
            Using frm As New xGDC330010
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("WSBarButtonItem_ItemClick: {0}", ex.Message),
                            "Información",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Builds the grid's 29-column table. Each DataColumn is created with only a name, so its type
    ''' is String. That is why RowStyle compares IsValid with the text "2", and why column names
    ''' must match the names the grid and the XML reader use.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Dim sourceTable As New DataTable

        Dim columns As String() = {"FechaFacturacion",
                                   "FechaTimbrado",
                                   "IsValid",
                                   "Origen",
                                   "UUID",
                                   "Serie",
                                   "RFCEmisor",
                                   "RFCReceptor",
                                   "RazonSocialEmisor",
                                   "RazonSocialReceptor",
                                   "Subtotal",
                                   "FullFileName",
                                   "Iva",
                                   "Total",
                                   "XML",
                                   "Folio",
                                   "TipoComprobante",
                                   "ResultMessage",
                                   "FileName",
                                   "IdBitacora",
                                   "Anio",
                                   "Mes",
                                   "Moneda",
                                   "TipoCambio",
                                   "Sucursal",
                                   "Version",
                                   "FormaDePago",
                                   "MetodoDePago",
                                   "IdgMaestra"}

        For Each columnName In columns
            Dim column As New DataColumn(columnName)

            sourceTable.Columns.Add(column)
        Next

        Return sourceTable
    End Function

    ''' <summary>
    ''' Parses one XML file into a row and appends it to the grid's own table, then returns the same
    ''' row. The grid's table is passed to GetXmlFileInfo because Rows.Add accepts only a row
    ''' created from that same table.
    ''' </summary>
    Public Function ImportDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo,
                         ByVal FilePath As String,
                         ByRef BitacoraInfo As CLS_BitacoraInfo) _
                         As DataRow

        Dim _IoXmlBAL As New CLS_IoXMLBAL
        Dim _Row As DataRow = _IoXmlBAL.GetXmlFileInfo(GeneralConfigInfo.TipoFecha, FilePath, "", Me.ValidatedFilesGridControl.DataSource, BitacoraInfo, False)
        Me.ValidatedFilesGridControl.DataSource.Rows.Add(_Row)
        ' Overwritten on every call, so it always holds the foreign-trade complement of the last
        ' document parsed.
        Me.ComplementoComercioExterior = _IoXmlBAL.ComplementoComercioExteriorInfoFile
        ' DoEvents lets the grid repaint between documents during a long import.
        Application.DoEvents()
        Return _Row
    End Function

    ''' <summary>
    ''' Creates a new configuration BAL, reloads the settings and gives the grid a new empty table.
    ''' When no configuration is found, the check boxes keep whatever state they already had.
    ''' </summary>
    Private Sub LoadImportOptions()
        generalConfigBAL = New CLS_GeneralConfigBAL
        generalConfigInfo = generalConfigBAL.GetGeneralConfig()
        m_DataSource = CreateSourceTable()
        Me.ValidatedFilesGridControl.DataSource = m_DataSource
        If generalConfigInfo IsNot Nothing Then
            With generalConfigInfo
                ' A DBNull setting is turned into False, so a missing flag leaves its auto-import
                ' option unchecked.
                Me.ClienteCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportClient), .AutoImportClient, False)
                Me.ProveedorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportSupplier), .AutoImportSupplier, False)
                Me.TrabajadorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportTrabajador), .AutoImportTrabajador, False)
                Me.ProductoCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportProducts), .AutoImportProducts, False)
                Me.ProdProveedorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportSupplierProducts), .AutoImportSupplierProducts, False)
                Me.ProdTrabajadorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportTrabajadorProducts), .AutoImportTrabajadorProducts, False)
                Me.ChkEValidaEstatusSAT.Checked = IIf(Not IsDBNull(.ValidarEstatusSAT), .ValidarEstatusSAT, False)
            End With
        End If
        RibbonPageGroup2.Visible = True
    End Sub

    ''' <summary>
    ''' Imports one parsed row into the database of each company whose RFC matches the issuer or the
    ''' receiver. It does this by temporarily replacing the global SystemConnectionString around
    ''' each Import call.
    ''' </summary>
    Private Sub ImportComprobante(ByVal Row As DataRow, ByVal BitacoraInfo As CLS_BitacoraInfo)
        ' The default connection string is saved before any change, so Finally can restore it.
        Dim Str As String = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        Dim ComConBal As New CLS_ComConBAL()
        Dim Conexiones As New List(Of CLS_CompConInfo)
        Dim Conn As String = ""
        Dim Conn2 As String = ""
        Try
            Conexiones = ComConBal.GetEntityObjects()
            ' The whole list is scanned without stopping early, so if several entries share an RFC
            ' the last match wins. If both RFCs match entries, both connections are filled in.
            For Each conItm In Conexiones
                If conItm.RFC = Row("RFCEmisor") Then
                    Conn = conItm.Conn
                End If
                If conItm.RFC = Row("RFCReceptor") Then
                    Conn2 = conItm.Conn
                End If
            Next
        Catch ex As Exception
            Throw
        End Try

        'Si no se encuentra ninguna conexion buscara en la conexion por defecto
        If Conn = "" AndAlso Conn2 = "" Then
            Import(Row, BitacoraInfo)
        End If

        ' If both connections were found, Import runs twice: first in the issuer's database, then
        ' in the receiver's. Finally puts the global connection string back even when an Import
        ' call throws, so later code does not stay pointed at a company database.
        Try
            'Importacion para la Base del Emisor
            If Conn <> "" Then
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = Conn
                Import(Row, BitacoraInfo)

            End If

            'Importacion para la base del Receptor
            If Conn2 <> "" Then
                LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = Conn2
                Import(Row, BitacoraInfo)
            End If
        Finally
            'Regresa al valor por defecto
            LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = Str
        End Try
    End Sub

#End Region

End Class
