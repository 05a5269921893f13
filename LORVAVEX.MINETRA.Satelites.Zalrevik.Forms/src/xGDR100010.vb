Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports System.Threading


''' <summary>
''' Shows the invoices in the list one at a time. Index points at the one on screen, and each load
''' rewrites the template and XML files in the temporary folder.
''' </summary>
Public Class xGDR100010

#Region "Declaraciones"

    ''' <summary>
    ''' Kept between 0 and Count - 1 by the navigation handlers. An empty list makes the first load
    ''' fail in LoadRpt, and the form shows the error message.
    ''' </summary>
    Private index As Integer = 0
    Private xmlSourcePath As String = ""
    Private RPTPath As String = ""
    Private m_maestraInfo As Generic.List(Of CLS_gMaestraInfo)
    ''' <summary>
    ''' The culture in use when the viewer opened. LoadRpt switches to es-MX, and it is put back
    ''' when the form closes.
    ''' </summary>
    Private ConfiguracionRegional As CultureInfo = Thread.CurrentThread.CurrentCulture

#End Region

#Region "Constructor"

    Public Sub New(ByVal maestraInfoObject As Generic.List(Of CLS_gMaestraInfo))
        MyBase.New()
        InitializeComponent()
        m_maestraInfo = maestraInfoObject
    End Sub

#End Region

#Region "Properties"

    Public Property MaestraInfo() As Generic.List(Of CLS_gMaestraInfo)
        Get
            Return m_maestraInfo
        End Get
        Set(ByVal value As Generic.List(Of CLS_gMaestraInfo))
            m_maestraInfo = value
        End Set
    End Property

#End Region

#Region "Form Events"

    Private Sub xGDR100010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.FormNameBarStaticItem.Caption = Me.Name
            LoadRpt()
            'Verifica si son muchos los elementos a recorrer para mostrar los botones de desplazamiento
            If m_maestraInfo.Count > 0 AndAlso m_maestraInfo.Count > 1 Then
                ' The navigation buttons appear only when there is more than one invoice.
                OptionsRibbonPageGroup.Visible = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub xGDR100010_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Thread.CurrentThread.CurrentCulture = ConfiguracionRegional
    End Sub

    Private Sub ExportBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportBarButtonItem.ItemClick
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "Archivo PDF|*.pdf"
        SaveFileDialog1.Title = "Guardar como  As..."
        SaveFileDialog1.DefaultExt = "*.pdf"
        Try
            SaveFileDialog1.ShowDialog()
            ' Cancelling the dialog leaves FileName empty, so nothing is exported.
            If Not String.IsNullOrEmpty(SaveFileDialog1.FileName) Then
                ExportReport(ExportFormatType.PortableDocFormat, SaveFileDialog1.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#End Region

#Region "Buttons Clicks"

    'Cargar el PDF anterior o ponerlo en la última pagina
    Private Sub BackBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BackBarButtonItem.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            SetProgramMessage("Cargando comprobante")
            'Indica el comprobante a cargar
            If index = 0 Then
                ' Wraps from the first invoice to the last. With 3 invoices, index 0 becomes 2.
                index = (m_maestraInfo.Count - 1)
            Else
                index -= 1
            End If
            LoadRpt()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            SetProgramMessage("")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    'Cargar el PDF siguiente en la ultima posicion o en la primera pagina si estaba en la última pagina
    Private Sub NextBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles NextBarButtonItem.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            SetProgramMessage("Cargando comprobante")
            'Indica el comprobante a cargar
            If index = (m_maestraInfo.Count - 1) Then
                ' Wraps from the last invoice back to the first. With 3 invoices, index 2 becomes
                ' 0.
                index = 0
            Else
                index += 1
            End If
            LoadRpt()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            SetProgramMessage("")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Methods"

    'Carga el Reporte de Crystal Report segun el formato del grupo asignado
    Private Sub LoadRpt()
        Try
            Dim MaestraInfo As CLS_gMaestraInfo = m_maestraInfo.Item(index)
            GetActualRPTSource(MaestraInfo)
            'Agregamos el reporte de Crystal Report
            Dim cryRpt As ReportDocument = New ReportDocument
            ' Serie and Folio are joined with no separator, for example "A" and "123" become
            ' "A123".
            Me.Text = MaestraInfo.Origen & " " & MaestraInfo.Serie & MaestraInfo.Folio
            'Obliga a la informacion a se cargada bajo la configuración regional de Mexico para que los importes sean correctos
            Dim CFDCultura As New CultureInfo("es-MX")
            ' This is set before the XML is read and the report is loaded, and the previous
            ' culture is put back when the form closes.
            Thread.CurrentThread.CurrentCulture = CFDCultura

            'leer el archivo de información XML
            Dim dsXML As New DataSet
            dsXML.ReadXml(xmlSourcePath)
            'Verificar que en el DataSet existan todos los campos
            VerifyDsFields(dsXML)

            SetProgramMessage("Cargando el archivo RPT...")
            'definir el archivo reporte de Crystal R
            cryRpt.Load(RPTPath)

            SetProgramMessage("Estableciendo el origen de datos...")
            'asignar el DataSet al reporte de Crystal R
            cryRpt.SetDataSource(dsXML)

            SetProgramMessage("Estableciendo el reporte a la pantalla...")
            'asignar el control del visor al reporte de Crystal R
            Dim oldRpt As ReportDocument = TryCast(cr.ReportSource, ReportDocument)
            cr.ReportSource = cryRpt
            If oldRpt IsNot Nothing AndAlso oldRpt IsNot cryRpt Then
                oldRpt.Close()
                oldRpt.Dispose()
            End If
            ' With the viewer toolbar hidden, export is only reachable from the ribbon button.
            cr.DisplayToolbar = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Obtiene el origen de datos e información del reporte
    Private Sub GetActualRPTSource(ByVal MaestraInfo As CLS_gMaestraInfo)
        Dim FileAttachBL As CLS_FileAttach
        Try
            'Obtener el Archivo RPT
            Dim RptTemplate As New CLS_FileAttachInfo
            FileAttachBL = New CLS_FileAttach
            ' The template is looked up in three steps: first for the invoice's own group, then by
            ' file name in any group, and last from the embedded resource, which is then saved to
            ' the database.
            RptTemplate = FileAttachBL.GetFileAttach("Template_Zalrevik_Facturas.rpt", MaestraInfo.AgrupacionId, True)
            'Si no se encontro el Template por agrupación buscamos entre todas las agrupaciones...
            If RptTemplate Is Nothing OrElse RptTemplate.Id = 0 Then
                Dim FilterInfo As New CLS_FileAttachInfo
                FilterInfo.FileName = "Template_Zalrevik_Facturas.rpt"
                Dim RptTemplateList = FileAttachBL.FindBy(FilterInfo, True)
                If RptTemplateList IsNot Nothing AndAlso RptTemplateList.Count > 0 Then
                    RptTemplate = RptTemplateList.Item(0)
                End If
            End If
            'Si no existe el TemplateRpt se guarda el archivo de los recursos
            If RptTemplate Is Nothing OrElse RptTemplate.Id = 0 Then
                RptTemplate = New CLS_FileAttachInfo
                RptTemplate.AttachDate = Now
                RptTemplate.FileData = My.Resources.Template_Zalrevik_Facturas
                RptTemplate.FileName = "Template_Zalrevik_Facturas.rpt"
                ' The temporary files are written only if Save gives the template an Id above
                ' zero. Otherwise RPTPath and xmlSourcePath keep the values from the previous
                ' load.
                FileAttachBL.Save(RptTemplate)
            End If
            'Determinar si el archivo existe en la carpeta Temporal...
            If RptTemplate IsNot Nothing AndAlso RptTemplate.Id > 0 Then
                'Crea el directorio temporal si no existe
                If Not Directory.Exists(MOD_General.gSystemConfig.TempDirectory) Then
                    Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)
                End If
                'Verifica  que exista el ditrectorio temporal si ya estaba creado
                If Directory.Exists(MOD_General.gSystemConfig.TempDirectory) Then
                    'Verificar que exista el archivo...
                    RPTPath = Path.Combine(MOD_General.gSystemConfig.TempDirectory, RptTemplate.FileName)
                    If Not File.Exists(RPTPath) Then
                        CLS_FileAccess.WriteFile(RPTPath, RptTemplate.FileData)
                    Else
                        'La primera vez el tamaño del archivo es cero...
                        If RptTemplate.FileSize > 0 Then
                            Dim tmpData = File.ReadAllBytes(RPTPath)
                            If tmpData IsNot Nothing AndAlso tmpData.Length <> RptTemplate.FileSize Then
                                tmpData = FileAttachBL.GetFileData(RptTemplate.Id)
                                CLS_FileAccess.WriteFile(RPTPath, tmpData)
                            End If
                        End If
                    End If
                    'Guarda XML  en la carpeta Temporal
                    Dim xmlDocument As New XmlDocument
                    xmlDocument.LoadXml(MaestraInfo.XML)
                    ' Every invoice uses this same file name, so each load overwrites the XML of
                    ' the previous one.
                    xmlSourcePath = Path.Combine(MOD_General.gSystemConfig.TempDirectory, "ZalrevikPDF.xml")
                    xmlDocument.Save(xmlSourcePath)
                End If
            End If
            'Fin Actualiza Archivo rpt
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Metodo para exportar el PDF a disco
    Private Sub ExportReport(ByVal ExportFormat As CrystalDecisions.Shared.ExportFormatType, ByVal FileName As String)
        Try
            ' This exports whatever the viewer currently shows, which is the invoice at index.
            ReportDoc = cr.ReportSource
            Dim strDiskOpt As New DiskFileDestinationOptions()

            strDiskOpt.DiskFileName = FileName

            With ReportDoc
                .ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                .ExportOptions.FormatOptions = New PdfRtfWordFormatOptions
                .ExportOptions.ExportFormatType = ExportFormat
                .ExportOptions.DestinationOptions = strDiskOpt
                .Export()
            End With
            strDiskOpt = Nothing
        Catch eX As Exception
            ' Export errors end here and are not passed back to the click handler.
            MessageBox.Show($"ExportReportToWord: {eX.Message}")
        End Try
    End Sub

    'Verfica que los campos queridos existan
    Private Sub VerifyDsFields(ByRef Ds As DataSet)
        Try
            If Ds IsNot Nothing AndAlso Ds.Tables IsNot Nothing AndAlso Ds.Tables.Count > 0 Then
                Dim Item As DataColumn
                ' If the XML has no Comprobante table, this throws. The message is shown here and
                ' the load goes on without the added columns.
                If Not Ds.Tables("Comprobante").Columns.Contains("descuento") Then
                    ' The added descuento column stays null in every row.
                    Item = New DataColumn("descuento", GetType(Double))
                    Ds.Tables("Comprobante").Columns.Add(Item)
                End If
                'Agregar la Moneda si no existe
                If Not Ds.Tables("Comprobante").Columns.Contains("Moneda") Then
                    Item = New DataColumn("Moneda", GetType(String))
                    Ds.Tables("Comprobante").Columns.Add(Item)
                    For Each Row As DataRow In Ds.Tables("Comprobante").Rows
                        ' Only rows that had no Moneda column get MXN. Existing values are never
                        ' changed.
                        Row("Moneda") = "MXN"
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#End Region

End Class
