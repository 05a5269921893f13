' Sets up and drives the XML invoice import screen. LoadImportOptions must run first: it builds
' the grid's backing table from CreateSourceTable, fills the paths and check boxes from the
' general configuration, and either offers a branch selector or falls back to the configured
' folders. Choosing a branch reloads its folder into the grid, and GetDirectoryFiles_ scans a
' folder, turns each XML file into a grid row through ImportDocument, then moves or deletes the
' file. ImportComprobante runs Import against the connection matched to the issuer or receiver
' RFC. The bEnableEvents flag keeps the branch handler from re-entering while controls are
' rewritten.
Imports System.IO
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.CFDLib
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BitacoraTypes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.BitacoraBAL
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Segregacion
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraSplashScreen


Partial Public Class XmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


    Private Sub SucursalLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles SucursalLookUpEdit.EditValueChanged

        If Not bEnableEvents Then Return

        ' Events stay off while the path editor and grid are rewritten, so nested EditValueChanged
        ' calls return at once. Finally turns them back on, even after an early Exit Sub.
        bEnableEvents = False

        Try
            SetProgramMessage("Cargamos la configuración de la sucursal a importar...")
            ' A missing or non-numeric value is rejected. Exit Sub still passes through Finally,
            ' so the status text is cleared and events are re-enabled.
            If SucursalLookUpEdit.EditValue Is Nothing OrElse Not IsNumeric(SucursalLookUpEdit.EditValue) Then
                MessageBox.Show("Debe seleccionar una sucursal válida del combo.")
                Exit Sub
            End If

            Dim Sucursal As Integer = SucursalLookUpEdit.EditValue
            Dim sucursales As DataTable = CType(SucursalLookUpEdit.Properties.DataSource, DataTable)

            If sucursales Is Nothing OrElse sucursales.Rows.Count <= 0 Then
                Exit Sub
            End If

            If Not sucursales.Columns.Contains("ImportFilePath") Then
                MessageBox.Show("Esta opcion no funcionará correctamente si no crea y configura el campo [ImportFilePath] del book [aud_sucursal]")
                Exit Sub
            End If

            ' NUM_DOC is the ValueMember set in LoadImportOptions, so branch 3 gives the filter
            ' "NUM_DOC = 3". Only the first matching row's path is used.
            Dim xRows() As DataRow = sucursales.Select(String.Format("NUM_DOC = {0}", Sucursal), "", DataViewRowState.CurrentRows)
            If xRows IsNot Nothing AndAlso xRows.Length > 0 Then
                ImportXmlPathButtonEdit.EditValue = xRows(0).Item("ImportFilePath").ToString()

                Dim dt As DataTable
                dt = ValidatedFilesGridControl.DataSource

                ' Clearing the table drops rows from the previous branch. The new DefaultValue
                ' stamps this branch number on every row added afterwards.
                dt.Clear()
                dt.Columns("Sucursal").DefaultValue = Sucursal
                GetDirectoryFiles(ImportXmlPathButtonEdit.EditValue, True, Sucursal)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Every column is created with a name only, so it holds String by default. Values such as
    ''' FechaFacturacion or Total are stored as text and converted where they are read, as with the
    ''' CType to Date in GetDirectoryFiles_.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable
        Dim dataTable As New DataTable()
        Dim mColumnList() As String = {
            "FechaFacturacion",
            "FechaTimbrado",
            "IsValid",
            "Origen",
            "uuid",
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
            "IdgMaestra",
            "Cancelado"
        }
        For Each itemName As String In mColumnList
            Dim datacolumn As New DataColumn(itemName)
            dataTable.Columns.Add(datacolumn)
        Next
        Return dataTable
    End Function

    ''' <summary>
    ''' Parsing is done by CLS_IoXMLBAL.GetXmlFileInfo, which gets the grid's current table and the
    ''' caller's log info ByRef. The row it returns is appended to that same table, since Rows.Add
    ''' accepts only a row created from the table it is added to.
    ''' </summary>
    Public Function ImportDocument(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataRow

        Dim IoXMLBALObject As New CLS_IoXMLBAL

        Dim row As DataRow = IoXMLBALObject.GetXmlFileInfo(GeneralConfigInfo.TipoFecha, FilePath, ErrorPath, ValidatedFilesGridControl.DataSource, BitacoraInfo)
        ValidatedFilesGridControl.DataSource.Rows.Add(row)
        ' This field is overwritten on each call, so after a batch it holds the value for the last
        ' file parsed.
        ComplementoComercioExterior = IoXMLBALObject.ComplementoComercioExteriorInfoFile
        Application.DoEvents()
        Return row
    End Function


    ''' <summary>
    ''' Creates the grid table before anything else, because both the branch handler and
    ''' ImportDocument add rows to ValidatedFilesGridControl.DataSource.
    ''' </summary>
    Private Sub LoadImportOptions()
        generalConfigBAL = New CLS_GeneralConfigBAL
        generalConfigInfo = generalConfigBAL.GetGeneralConfig()

        m_DataSource = CreateSourceTable()
        ValidatedFilesGridControl.DataSource = m_DataSource

        If generalConfigInfo IsNot Nothing Then
            With generalConfigInfo

                ' Creating the error and processed folders up front gives later file moves an
                ' existing target.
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
                ' IIf evaluates both branches and returns Object, which is converted to Boolean. A
                ' DBNull setting leaves the box unchecked.
                ClienteCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportClient), .AutoImportClient, False)
                ProveedorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportSupplier), .AutoImportSupplier, False)
                TrabajadorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportTrabajador), .AutoImportTrabajador, False)
                ProductoCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportProducts), .AutoImportProducts, False)
                ProdProveedorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportSupplierProducts), .AutoImportSupplierProducts, False)
                ProdTrabajadorCheckEdit.Checked = IIf(Not IsDBNull(.AutoImportTrabajadorProducts), .AutoImportTrabajadorProducts, False)
                ChkEValidaEstatusSAT.Checked = IIf(Not IsDBNull(.ValidarEstatusSAT), .ValidarEstatusSAT, False)

            End With
        End If

        Dim xBook As New CLS_Book
        Dim SucursalRows As CLS_BookDataset = Nothing

        ' Branch mode applies only when the aud_sucursales book exists and has rows. Otherwise the
        ' Else branch hides the selector and uses the global paths.
        If xBook.ChkifBookExists("aud_sucursales") Then
            SucursalRows = New CLS_BookDataset("aud_sucursales", "")
        End If

        If SucursalRows IsNot Nothing AndAlso SucursalRows.HeaderTable.Rows.Count > 0 Then

            SucursalLookUpEdit.Properties.DataSource = SucursalRows.HeaderTable
            SucursalLookUpEdit.Properties.DisplayMember = "Nombre"
            SucursalLookUpEdit.Properties.ValueMember = "NUM_DOC"

            If Not SucursalRows.HeaderTable.Columns.Contains("ImportFilePath") Then
                MessageBox.Show("Para que la importación funcione por sucursal, deber crear y configurar el campo [ImportFilePath] en el book [Aud_Sucursales].")
            End If

            ' Events are enabled before EditValue is assigned, so the assignment fires
            ' SucursalLookUpEdit_EditValueChanged, which loads that branch's folder.
            If SucursalParam IsNot Nothing Then
                bEnableEvents = True
                SucursalLookUpEdit.EditValue = CDec(SucursalParam)
                End
                Exit Sub
            End If

        Else

            Me.SucursalLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            RibbonPageGroup2.Visible = True

            If generalConfigInfo IsNot Nothing Then
                With generalConfigInfo
                    Dim XmlPath As String = ""
                    Dim XmlPath2 As String = ""
                    Dim XmlPath3 As String = ""

                    Try
                        ' ImportXmlPath is a comma-separated list whose entries 0, 1 and 2 fill
                        ' the three path editors. A missing entry throws IndexOutOfRange, which is
                        ' caught and leaves that path empty. If a folder does not exist, its drive
                        ' is swapped for the current directory's drive. For example, a missing
                        ' "D:\Xml\In" with the program running from C:\App becomes "C:\Xml\In".
                        XmlPath = generalConfigInfo.ImportXmlPath.Split(",")(0)
                        If Not System.IO.Directory.Exists(XmlPath) Then
                            Dim newPath = XmlPath.Substring(Path.GetPathRoot(XmlPath).Length())
                            XmlPath = Path.GetPathRoot(Environment.CurrentDirectory) + newPath
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        ' Same rule for the second list entry.
                        XmlPath2 = generalConfigInfo.ImportXmlPath.Split(",")(1)
                        If Not System.IO.Directory.Exists(XmlPath2) Then
                            Dim newPath = XmlPath2.Substring(Path.GetPathRoot(XmlPath2).Length())
                            XmlPath2 = Path.GetPathRoot(Environment.CurrentDirectory) + newPath
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        ' Same rule for the third list entry.
                        XmlPath3 = generalConfigInfo.ImportXmlPath.Split(",")(2)
                        If Not System.IO.Directory.Exists(XmlPath3) Then
                            Dim newPath = XmlPath3.Substring(Path.GetPathRoot(XmlPath3).Length())
                            XmlPath3 = Path.GetPathRoot(Environment.CurrentDirectory) + newPath
                        End If
                    Catch ex As Exception
                    End Try

                    ImportXmlPathButtonEdit.Text = XmlPath
                    ImportXMLRecibidasEdit.Text = XmlPath2
                    ImportXMLRecibosEdit.Text = XmlPath3
                End With
            End If

        End If

    End Sub

    ''' <summary>
    ''' Scans the folder and its subfolders for *.xml files. Each file becomes a grid row, and when
    ''' MoveXML is True it is then moved or deleted depending on its result.
    ''' </summary>
    Private Sub GetDirectoryFiles_(ByVal Directory As String, ByVal MoveXML As Boolean)
        Try


            SetProgramMessage("Obteniendo información del directorio...")
            Dim FileTypes As String = "*.xml"
            Dim xDirInfo As New System.IO.DirectoryInfo(Directory)

            ' Files qualify by creation time. The window starts at the start-date editor's value,
            ' or Date.MinValue when empty. It ends before the day after the end-date editor, or
            ' before now when empty. With both editors on the same day, any file created during
            ' that day qualifies.
            Dim Files() As System.IO.FileInfo = xDirInfo.GetFiles(FileTypes, System.IO.SearchOption.AllDirectories).Where(Function(x) x.CreationTime >= IIf(FiniTextEdit.EditValue IsNot Nothing, FiniTextEdit.DateTime, Date.MinValue) AndAlso x.CreationTime < IIf(FfinTextEdit.EditValue IsNot Nothing, FfinTextEdit.DateTime.AddDays(1), Date.Now)).ToArray
            ' Nothing found means no wait form is shown. Finally still clears the status text.
            If Files.Length <= 0 Then Exit Sub

            ' With MoveXML False both targets are empty strings.
            Dim ErrorPath As String = IIf(MoveXML, ImportErrorPathButtonEdit.Text, String.Empty)
            Dim ProcessedPath As String = IIf(MoveXML, ImportProcesedPathButtonEdit.Text, String.Empty)

            Dim GeneralConfigBALObject As New CLS_GeneralConfigBAL
            SetProgramMessage("Obteniendo información de la configuración general...")
            Dim GeneralConfigInfoObject As CLS_GeneralConfigInfo = GeneralConfigBALObject.GetGeneralConfig()

            SplashScreenManager.ShowWaitForm()
            SplashScreenManager.SetWaitFormCaption("Obteniendo informacion del  comprobante")

            System.Windows.Forms.Application.DoEvents()

            ' Counter starts one past the existing rows, so Counter - 1 is the index of the row
            ' just appended. With 5 rows already present, the first new file focuses handle 5, the
            ' sixth row, in an unsorted view.
            Dim Counter As Integer = CType(ValidatedFilesGridControl.DataSource, DataTable).Rows.Count + 1


            Dim rowCounter As Integer = 1

            SetProgramMessage("Inicia el ciclo entre los documentos...")
            For Each FileInList As System.IO.FileInfo In Files

                SplashScreenManager.SetWaitFormDescription($"{rowCounter} de {Files.Count()}")

                Dim BitacoraInfoObject As CLS_BitacoraInfo = Nothing

                Try
                    '"****************** Obtenemos los datos del archivo y lo colocamos en la rejilla de documentos ***************"
                    Dim row As DataRow = ImportDocument(GeneralConfigInfoObject, FileInList.FullName, ErrorPath, BitacoraInfoObject)

                    Dim AddendanumOrden As New CLS_AddendaNumOrden_Info
                    Dim ValesDeDespensa As New CLS_ValesDeDespensa_Info
                    ' The order-number addenda is read only when IsMisatix is set. The
                    ' food-voucher complement is read for every row.
                    If IsMisatix Then
                        AddendanumOrden = GetAddendanumOrden(row, AddendanumOrden)
                    End If
                    ValesDeDespensa = GetComplementoValesDeDespensa(row, ValesDeDespensa)
                    ' The fuel statement complement is rebuilt per file only when the
                    ' configuration enables it. Otherwise the field keeps its earlier value.
                    If GeneralConfigInfoObject.EstadoDeCuentaCombustible Then
                        EstadoDeCuentaCombustibleInfo = New CLS_EstadoDeCuentaCombustibleInfo
                        EstadoDeCuentaCombustibleInfo = GetComplementoEstadoDeCuentaCombustible(row, EstadoDeCuentaCombustibleInfo)
                    End If
                    ' A ResultMessage containing "OK" in any letter case counts as processed.
                    ' Anything else goes to the error folder with no suffix.
                    If row("ResultMessage").ToString.ToUpper.Contains("OK") Then

                        Dim xEliminar As Boolean = False
                        Try
                            ' CustomField2 decides whether processed files are deleted. If the
                            ' conversion to Boolean fails, it stays False and the file is moved
                            ' instead.
                            xEliminar = CType(Me.ServerConfigInfo.CustomField2, Boolean)
                        Catch

                        End Try


                        If xEliminar Then
                            IO.File.Delete(row.Item("FullFileName"))
                        Else

                            ' The suffix is an underscore, then the invoice date's four-digit year
                            ' and two-digit month, formatted from FechaFacturacion.
                            Dim mensaje As String = CLS_IoXMLBAL.Movexml(row.Item("FullFileName"), ProcessedPath, CType(row.Item("FechaFacturacion"), Date).ToString("_yyyyMM"))

                        End If

                    Else
                        Dim mensaje As String = CLS_IoXMLBAL.Movexml(row.Item("FullFileName"), ErrorPath, "")

                    End If

                Catch ex As Exception

                End Try
                ' Focus follows the newest row, and DoEvents lets the grid and wait form repaint
                ' between files.
                ValidateFiles1GridView.FocusedRowHandle = Counter - 1
                Counter += 1
                rowCounter += 1
                Application.DoEvents()


            Next

        Catch ex As Exception
            ' Any outer failure is re-raised with the stack trace folded into the message text.
            Throw New Exception(ex.Message & ": " & vbCrLf & ex.StackTrace)

        Finally
            SetProgramMessage("")
            ' The wait form is closed only if it was shown, since the early exit happens before
            ' ShowWaitForm.
            If SplashScreenManager.IsSplashFormVisible Then
                SplashScreenManager.CloseWaitForm()
            End If
        End Try
    End Sub
#Region "Importar"

    ''' <summary>
    ''' Looks up a connection string for the issuer and receiver RFCs in the CLS_ComConBAL list,
    ''' then runs Import under each match. If neither matches, Import runs once on the current
    ''' connection. An RFC listed on both sides runs it twice, once per connection.
    ''' </summary>
    Private Sub ImportComprobante(row As DataRow, Counter As Integer, BitacoraInfo As CLS_BitacoraInfo, ProcessedPath As String, ErrorPath As String, AddendanumOrden As CLS_AddendaNumOrden_Info, ValesDeDespensa As CLS_ValesDeDespensa_Info)
        Dim currentConn As String = CONFIG.SystemConnectionString
        Dim XmlBal As New CLS_ComConBAL
        Dim ComercioConn As New List(Of CLS_CompConInfo)
        Dim EmisorConn As String = ""
        Dim ReceptorConn As String = ""
        Try
            ' If the connection list cannot be loaded, both strings stay empty and the import uses
            ' the current database.
            ComercioConn = XmlBal.GetEntityObjects()

            For Each item As CLS_CompConInfo In ComercioConn
                ' A later list entry with the same RFC overwrites an earlier match, so the last
                ' one wins.
                If item.RFC = row.Item("RFCEmisor") Then EmisorConn = item.Conn
                If item.RFC = row.Item("RFCReceptor") Then ReceptorConn = item.Conn
            Next
        Catch ex As Exception
            'No existe archivo de configuración de conexiones, se toma DB Actual
        End Try


        Try
            ' Each Import call below sees CONFIG.SystemConnectionString switched to its side's
            ' connection.
            If EmisorConn = "" AndAlso ReceptorConn = "" Then Import(row, Counter, BitacoraInfo, ProcessedPath, ErrorPath, AddendanumOrden, ValesDeDespensa)
            If EmisorConn <> "" Then
                CONFIG.SystemConnectionString = EmisorConn
                Import(row, Counter, BitacoraInfo, ProcessedPath, ErrorPath, AddendanumOrden, ValesDeDespensa)

            End If
            If ReceptorConn <> "" Then
                CONFIG.SystemConnectionString = ReceptorConn
                Import(row, Counter, BitacoraInfo, ProcessedPath, ErrorPath, AddendanumOrden, ValesDeDespensa)
            End If
        Finally
            ' The global connection string is restored even if Import throws, so later database
            ' calls are not left pointing at a company database.
            CONFIG.SystemConnectionString = currentConn
        End Try
    End Sub

#End Region

End Class
