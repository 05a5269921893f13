' Business logic for a purchase-order control book. A single data-access object, created in the
' constructor, serves loading, saving, querying and updating orders and their line items. Other
' methods set up what surrounds the book: the invoices-without-order report, its subset grid and
' layout, two subset launch buttons, lookup helps on the UUID field, and the book and template
' definition. GetOCExpress turns an invoice CFDI XML into a two-table DataSet, a header "ENC" and
' a detail "DET", to seed an express order. It picks the concept parser from the Comprobante
' Version. Most wrappers catch an error and throw a new Exception whose message carries a
' method-name prefix.
#Region "Imports"

Imports System.Data
Imports System.Collections.Generic
Imports System.IO

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.OC
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer.OC
Imports System.Linq
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Funciones
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer.REP

#End Region

Namespace BusinessLayer.OC
Public Class CLS_gControlOrdenCompra_BAL

    ''' <summary>
    ''' Key used to look up this book in GetOrCreateHelpFacturas and both VerifyHelpInField methods,
    ''' and used as the book's name and description in GetBookStructure.
    ''' </summary>
    Public Const BookName As String = "gControlOrdenCompra"
    ''' <summary>
    ''' Shared by every delegating method and by ConnectionString. It is assigned in New, so it is
    ''' set before any other member runs.
    ''' </summary>
    Private gControlOrdenCompraDAL As CLS_gControlOrdenCompra_DAL
    ''' <summary>
    ''' Written into the template by GetBookStructure.
    ''' </summary>
    Public Const TemplateVersion As String = "1.0.0.5"

    ''' <summary>
    ''' Has no storage of its own. Reads and writes pass straight to the DAL field, so the
    ''' connection applies to every method that uses that field.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return gControlOrdenCompraDAL.ConnectionString
        End Get
        Set(ByVal Value As String)
            gControlOrdenCompraDAL.ConnectionString = Value
        End Set
    End Property

    Public Sub New()
        gControlOrdenCompraDAL = New CLS_gControlOrdenCompra_DAL
    End Sub

    ''' <summary>
    ''' Loads one order by Id through the DAL. A failure is written to the console and rethrown as a
    ''' new Exception with this method's name in front of the message.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_gControlOrdenCompra_Info
        Try
            Return gControlOrdenCompraDAL.GetEntityObject(Id)
        Catch ex As Exception
            Dim sMessageError As String = String.Format("CLS_gControlOrdenCompra_BAL.GetEntityObject : {0}", ex.Message)
            Console.WriteLine(sMessageError)
            Throw New Exception(sMessageError)
        End Try
    End Function

    ''' <summary>
    ''' An Id of 0 marks a new record. Its result is whatever DAL.Insert returns. Any other Id runs
    ''' DAL.Update and returns that same Id. Example: Id 0 returns the value Insert hands back,
    ''' while Id 12 is updated and returns 12.
    ''' </summary>
    Public Function Save(ByVal gControlOrdenCompraInfo As CLS_gControlOrdenCompra_Info) As Integer
        Dim liSave As Integer = 0
        Try
            ' A Nothing argument throws inside the Try. The Catch below rewraps it, so callers see
            ' "CLS_gControlOrdenCompra_BAL.Save: " followed by the original message.
            If Not gControlOrdenCompraInfo Is Nothing Then
                With gControlOrdenCompraInfo
                    If gControlOrdenCompraInfo.Id = 0 Then
                        liSave = gControlOrdenCompraDAL.Insert(gControlOrdenCompraInfo)
                    Else
                        gControlOrdenCompraDAL.Update(gControlOrdenCompraInfo)
                        liSave = .Id
                    End If
                End With
                Return liSave
            Else
                Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
            End If
        Catch ex As Exception
            Dim sMessageError As String = String.Format("CLS_gControlOrdenCompra_BAL.Save: {0}", ex.Message)
            Console.WriteLine(sMessageError)
            Throw New Exception(sMessageError)
        End Try
    End Function

    ''' <summary>
    ''' No Try here: exceptions from the DAL reach the caller unchanged, and the DAL's return value
    ''' is passed through.
    ''' </summary>
    Public Function Delete(ByVal Id As Integer) As Integer
        Return gControlOrdenCompraDAL.Delete(Id)
    End Function

    ''' <summary>
    ''' Finds the invoices-without-order subset by code, or creates it. An existing subset has its
    ''' default grid layout rewritten from the embedded resource on every call. Creation requires
    ''' the report "Zalrevik_FacturasSinOC" to be registered already, which GerCreateFactBySinOC
    ''' does. When that report is missing, the function reaches its end without a Return and yields
    ''' Nothing.
    ''' </summary>
    Public Function GetOrCreateSubsetOC() As CLS_SubsetInfo

        Dim lCUAdportsBAL As New CLS_eControlLayout_BAL
        Dim lslayout As CLS_eControlLayout_Info
        ' The lookup key for GetSubSetConfiguration and the Code stored when the subset is
        ' created. Both must match, or every call creates a new subset.
        Dim lsSubsetCode As String = "SubSet-FactBySinOC"
        Dim lsSubsetTitle As String = "FacturasSinOC"
        Dim liReportId As Integer
        Dim lSubsetInfo As CLS_SubsetInfo = Nothing

        Dim subsetBal As New CLS_SubSet
        lSubsetInfo = subsetBal.GetSubSetConfiguration(lsSubsetCode)

        ' Existing subset: its default layout is saved again from the resource, and the subset is
        ' returned without touching the report.
        If lSubsetInfo IsNot Nothing Then
            lslayout = lCUAdportsBAL.GetDefaultLayout("SUBSET", "SubsetGridView", lSubsetInfo.Id)
            ' The layout saved is a new object keyed by form "SUBSET", layout "SubsetGridView" and
            ' the subset Id as ExtraKey. That triple ties the layout to this subset's grid.
            lslayout = New CLS_eControlLayout_Info()
            lslayout.FormName = "SUBSET"
            lslayout.LayoutName = "SubsetGridView"
            lslayout.ExtraKey = lSubsetInfo.Id
            ' LayoutXml comes from the embedded resource LayoutFactSinOC. Both branches use it, so
            ' changing the resource changes the grid on the next call.
            lslayout.LayoutXml = My.Resources.LayoutFactSinOC.ToString
            lCUAdportsBAL.SaveDefaultLayout(lslayout)

            Return lSubsetInfo
        End If

        Dim lsReportBAL As New CLS_ReportBAL
        ' A positive id means the report exists. It becomes the subset's SourceId.
        liReportId = lsReportBAL.GetId("Zalrevik_FacturasSinOC")

        If liReportId > 0 Then

            ' A new subset starts with an empty process list. It is a read-only grid (no edit, no
            ' new) with Excel and preview buttons and multi-select, sourced from the report.
            lSubsetInfo = New CLS_SubsetInfo
            lSubsetInfo.Processes = New List(Of CLS_SubsetProcessInfo)

            With lSubsetInfo
                .AllowEdit = False
                .AllowNew = False
                .Code = lsSubsetCode
                .DisplayEmailButton = False
                .DisplayExcelButton = True
                .DisplayPreviewButton = True
                .MultiSelect = True
                .SourceId = liReportId
                .SourceType = CLS_SubsetInfo.eSubSetSourceType.Report
                .Title = "Facturas sin Orden de compras relacionada."
            End With

            ' Save returns the new Id. The layout is written only when that Id is positive.
            ' Otherwise the subset object is returned with Id 0 and no layout.
            lSubsetInfo.Id = subsetBal.Save(lSubsetInfo)

            If lSubsetInfo.Id > 0 Then
                lslayout = New CLS_eControlLayout_Info()
                lslayout.FormName = "SUBSET"
                lslayout.LayoutName = "SubsetGridView"
                lslayout.ExtraKey = lSubsetInfo.Id
                lslayout.LayoutXml = My.Resources.LayoutFactSinOC.ToString
                lCUAdportsBAL.SaveDefaultLayout(lslayout)

            End If
            Return lSubsetInfo

        Else

        End If

    End Function

    ''' <summary>
    ''' Registers two StartProcess buttons for the integrator configuration in the
    ''' gControlOrdenCompra program's Subset section. Each button is created only when FindBy finds
    ''' none with the same configuration, program, section and prompt, so repeat calls add no
    ''' duplicates. An IntegradorId of 0 or less does nothing.
    ''' </summary>
    Public Function AddBotonesVisualesToSubset(ByVal IntegradorId As Integer) As Boolean
        Dim IconPath As String = ""
        Dim IdButton As Integer = 0
        Dim MyFunct As New CLS_Funciones

        If IntegradorId > 0 Then
            Dim BtnNewSale As New CLS_Button
            Dim Button As New CLS_ButtonInfo
            Button = New CLS_ButtonInfo
            Dim CfdByOC As List(Of CLS_ButtonInfo)

            ' These four fields are the search criteria, and they serve as the button's identity
            ' for the existence check.
            With Button
                .IdConfiguracion = IntegradorId
                .ProgramName = CLS_ButtonInfo.eProgramName.gControlOrdenCompra.ToString
                .ProgramSectionName = CLS_ButtonInfo.eSectionProgramName.Subset.ToString
                .Prompt = "Relacionar Facturas a OC Existente."
            End With
            CfdByOC = BtnNewSale.FindBy(Button)
            Button = New CLS_ButtonInfo
            If Not CfdByOC Is Nothing AndAlso CfdByOC.Count > 0 Then
                Button = CfdByOC(0)
            End If

            ' Creation path, taken only when the search returned Nothing or an empty list.
            If CfdByOC Is Nothing OrElse CfdByOC.Count = 0 Then
                With Button
                    .IdConfiguracion = IntegradorId
                    .ProgramName = CLS_ButtonInfo.eProgramName.gControlOrdenCompra.ToString
                    .ProgramSectionName = CLS_ButtonInfo.eSectionProgramName.Subset.ToString
                    .Prompt = "Relacionar Facturas a OC Existente."
                    .MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.None
                    .Description = "Mediante esta opción usted podrá relacionar orden de compra a factura."
                    .ExeFullPath = "Zalrevik.exe"
                    ' The parameter string is stored as written. The "&" tokens are not expanded
                    ' here, and GKB is the mode passed to Zalrevik.exe for relating invoices.
                    .ExeParameters = "&USR &PASS GKB &UUID &Emisor &CON_OC &TOTAL &FECHATIMBRADO"
                    .OptionTypeId = 0
                    .Order = 1
                    .ProcessType = CLS_ButtonInfo.eType.StartProcess
                    .Enabled = True
                End With

                ' The icon is attached only when the resource helper returns a path to a file that
                ' exists. The same check later gates the upload, which needs the Id that Save
                ' returns.
                IconPath = MyFunct.GetResourceIcon_Path("BtnOC")
                If Not String.IsNullOrEmpty(IconPath) AndAlso File.Exists(IconPath) Then
                    Button.IconPath = IconPath
                End If
                ' Save returns the button Id. UploadIconImageFile uses that Id together with the
                ' current user's initials.
                IdButton = BtnNewSale.Save(Button)
                If Not String.IsNullOrEmpty(IconPath) AndAlso File.Exists(IconPath) Then
                    BtnNewSale.UploadIconImageFile(IdButton, IconPath, LORVAVEX.PROCNASA.GLOBAL.gUsuario.Iniciales)
                End If
            End If


            ' Second button, "Crear OC express". It follows the same find-or-create pattern with
            ' Order 2, the GKD parameter set and the "BtnOCE" icon.
            Button = New CLS_ButtonInfo
            With Button
                .IdConfiguracion = IntegradorId
                .ProgramName = CLS_ButtonInfo.eProgramName.gControlOrdenCompra.ToString
                .ProgramSectionName = CLS_ButtonInfo.eSectionProgramName.Subset.ToString
                .Prompt = "Crear OC express"
            End With
            CfdByOC = BtnNewSale.FindBy(Button)
            Button = New CLS_ButtonInfo
            If Not CfdByOC Is Nothing AndAlso CfdByOC.Count > 0 Then
                Button = CfdByOC(0)
            End If

            If CfdByOC Is Nothing OrElse CfdByOC.Count = 0 Then
                With Button
                    .IdConfiguracion = IntegradorId
                    .ProgramName = CLS_ButtonInfo.eProgramName.gControlOrdenCompra.ToString
                    .ProgramSectionName = CLS_ButtonInfo.eSectionProgramName.Subset.ToString
                    .Prompt = "Crear OC express"
                    .MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.None
                    .Description = "Mediante esta opción usted podrá crear y asignar una orden de compra express."
                    .ExeFullPath = "Zalrevik.exe"
                    .ExeParameters = "&USR &PASS GKD &UUID"
                    .OptionTypeId = 0
                    .Order = 2
                    .ProcessType = CLS_ButtonInfo.eType.StartProcess
                    .Enabled = True
                End With


                IconPath = MyFunct.GetResourceIcon_Path("BtnOCE")
                If Not String.IsNullOrEmpty(IconPath) AndAlso File.Exists(IconPath) Then
                    Button.IconPath = IconPath
                End If
                IdButton = BtnNewSale.Save(Button)
                If Not String.IsNullOrEmpty(IconPath) AndAlso File.Exists(IconPath) Then
                    BtnNewSale.UploadIconImageFile(IdButton, IconPath, LORVAVEX.PROCNASA.GLOBAL.gUsuario.Iniciales)
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Creates the "Zalrevik_FacturasSinOC" report, or updates it in place, with SQL taken from the
    ''' data layer, and returns its id. This DAL is a local instance rather than the field, so a
    ''' ConnectionString set on this object does not reach it.
    ''' </summary>
    Public Function GerCreateFactBySinOC()
        Dim liReportId As Integer = 0
        Dim MAESTRADL As New CLS_MAESTRA
        Dim fItemAliasSQL As String
        Dim gControlOrdenCompraDAL As New CLS_gControlOrdenCompra_DAL
        ' The report's SQL text comes from this local DAL instance.
        fItemAliasSQL = gControlOrdenCompraDAL.GetFactBySinOC()

        Dim reportBAL As New CLS_ReportBAL
        Dim sReportName As String = String.Empty
        sReportName = "Zalrevik_FacturasSinOC"
        Dim reportInfo As CLS_ReportInfo = reportBAL.GetReport(sReportName)
        ' A report found with a positive Id is updated in place. Otherwise a new report object is
        ' built with the same name, so Save creates it.
        If reportInfo Is Nothing OrElse Not reportInfo.Id > 0 Then
            reportInfo = New CLS_ReportInfo
        End If
        reportInfo.Name = sReportName
        reportInfo.Description = "Reporte de facturas sin OC"
        reportInfo.ReportType = CLS_ReportInfo.eReportType.ReportAlias
        reportInfo.SQLStatement = fItemAliasSQL
        ' ActualizarPorChk is set to True just before the check below, so Save always runs.
        reportInfo.ActualizarPorChk = True

        If reportInfo.ActualizarPorChk Then
            liReportId = reportBAL.Save(reportInfo, Nothing)
        End If

        ' For an existing report, its own Id wins over Save's return value. Example: an existing
        ' report with Id 40 returns 40. A new report returns Save's value unless Save has set
        ' reportInfo.Id.
        If reportInfo.Id > 0 Then
            liReportId = reportInfo.Id
        End If

        Return liReportId

    End Function

    ''' <summary>
    ''' Returns the id of the "AYUDA-FACTURAS" lookup help and creates it when absent. It returns 0,
    ''' with no help created, when this book is not registered. The book lookup runs outside the
    ''' Try, so its exceptions are not rewrapped.
    ''' </summary>
    Public Function GetOrCreateHelpFacturas() As Integer
        Dim bookBal As New CLS_Book
        Dim IdBookContrato As Integer = bookBal.GetId(BookName)
        Dim liHelpId As Integer = 0
        Try

            Dim MaestraDal As New CLS_MAESTRA

            If IdBookContrato > 0 Then
                Dim tabestBAL As New CLS_HELP
                ' The same object is first the FindBy filter and then the record inserted. The new
                ' help therefore keeps Description "AYUDA-FACTURAS", which later calls find.
                Dim tab_EstInfo As New CLS_TabEstInfo With {.Description = "AYUDA-FACTURAS"}
                Dim lstab_EstInfo As List(Of CLS_TabEstInfo) = tabestBAL.FindBy(tab_EstInfo)

                If Not lstab_EstInfo Is Nothing AndAlso lstab_EstInfo.Count > 0 Then
                    liHelpId = lstab_EstInfo(0).Id
                Else

                    ' The help lists three columns: UUID, issuer RFC and issuer business name.
                    ' Each FieldN is paired with its HeaderN caption.
                    tab_EstInfo.Field1 = "UUID"
                    tab_EstInfo.Field2 = "RFCEmisor"
                    tab_EstInfo.Field3 = "RazonSocialEmisor"
                    tab_EstInfo.Header1 = "UUID"
                    tab_EstInfo.Header2 = "Emisor"
                    tab_EstInfo.Header3 = "Razon Social"
                    ' The code carries the book id. Example: book id 17 gives "AF4-17".
                    tab_EstInfo.Code = String.Format("AF4-{0}", IdBookContrato)
                    ' The help reads from the header table that CLS_MAESTRA reports for
                    ' "gMaestra".
                    tab_EstInfo.TableName = MaestraDal.GetHeaderTableName("gMaestra")
                    tab_EstInfo.Id = tabestBAL.Insert(tab_EstInfo)
                    liHelpId = tab_EstInfo.Id
                End If

            End If
            Return liHelpId
        Catch ex As Exception
            Throw New Exception(String.Format("GetOrCreateHelpSucursal: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Attaches the invoices help to the UUID header field ("E" section) of this book's template.
    ''' When no such field exists, nothing is saved. If GetBook returns Nothing, reading TemplateId
    ''' throws inside the Try and surfaces with the "VerifyHelpInFieldFacturas" prefix.
    ''' </summary>
    Public Sub VerifyHelpInFieldFactura()
        Dim LayoutBal As New CLS_Book

        Dim layoutInfo As CLS_BookInfo = LayoutBal.GetBook(BookName)
        Dim TemplateFieldsBal As New CLS_Template_Fields
        Try

            ' This instance is a query-by-example filter for the shared FindBy. It is then
            ' replaced by the first match, which is the record updated and saved.
            TemplateFieldsBal.FieldName = "UUID"
            TemplateFieldsBal.SectionType = "E"
            TemplateFieldsBal.TemplateId = layoutInfo.TemplateId

            Dim LstTemplate_FieldsCollectionInfo As CLS_Template_Field_Collection = CLS_Template_Fields.FindBy(TemplateFieldsBal)

            If Not LstTemplate_FieldsCollectionInfo Is Nothing AndAlso LstTemplate_FieldsCollectionInfo.Count > 0 Then

                TemplateFieldsBal = LstTemplate_FieldsCollectionInfo(0)
                ' GetOrCreateHelpFacturas returns 0 when the book id is not positive, and in that
                ' case HelpId 0 is saved on the field.
                TemplateFieldsBal.HelpId = GetOrCreateHelpFacturas()
                TemplateFieldsBal.Save()

            End If

        Catch ex As Exception
            Throw New Exception(String.Format("VerifyHelpInFieldFacturas: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Same find-or-create as GetOrCreateHelpFacturas, but it is gated on the "COM_OrdenesCompra"
    ''' book and matches Description "AYUDA-ORDENES". The help code therefore carries that book's
    ''' id, for example "AF4-5" when that book's id is 5.
    ''' </summary>
    Public Function GetOrCreateHelpOC() As Integer
        Dim bookBal As New CLS_Book
        Dim IdBookContrato As Integer = bookBal.GetId("COM_OrdenesCompra")
        Dim liHelpId As Integer = 0
        Try

            Dim MaestraDal As New CLS_MAESTRA

            If IdBookContrato > 0 Then
                Dim tabestBAL As New CLS_HELP
                Dim tab_EstInfo As New CLS_TabEstInfo With {.Description = "AYUDA-ORDENES"}
                Dim lstab_EstInfo As List(Of CLS_TabEstInfo) = tabestBAL.FindBy(tab_EstInfo)

                If Not lstab_EstInfo Is Nothing AndAlso lstab_EstInfo.Count > 0 Then
                    liHelpId = lstab_EstInfo(0).Id
                Else

                    tab_EstInfo.Field1 = "UUID"
                    tab_EstInfo.Field2 = "RFCEmisor"
                    tab_EstInfo.Field3 = "RazonSocialEmisor"
                    tab_EstInfo.Header1 = "UUID"
                    tab_EstInfo.Header2 = "Emisor"
                    tab_EstInfo.Header3 = "Razon Social"
                    tab_EstInfo.Code = String.Format("AF4-{0}", IdBookContrato)
                    tab_EstInfo.TableName = MaestraDal.GetHeaderTableName("gMaestra")
                    tab_EstInfo.Id = tabestBAL.Insert(tab_EstInfo)
                    liHelpId = tab_EstInfo.Id
                End If

            End If
            Return liHelpId
        Catch ex As Exception
            Throw New Exception(String.Format("GetOrCreateHelpSucursal: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Same as VerifyHelpInFieldFactura, but it attaches the help from GetOrCreateHelpOC. The
    ''' target is still the UUID field of this book's template, so the two methods overwrite each
    ''' other's HelpId on that field.
    ''' </summary>
    Public Sub VerifyHelpInFieldOC()
        Dim LayoutBal As New CLS_Book

        Dim layoutInfo As CLS_BookInfo = LayoutBal.GetBook(BookName)
        Dim TemplateFieldsBal As New CLS_Template_Fields
        Try

            TemplateFieldsBal.FieldName = "UUID"
            TemplateFieldsBal.SectionType = "E"
            TemplateFieldsBal.TemplateId = layoutInfo.TemplateId

            Dim LstTemplate_FieldsCollectionInfo As CLS_Template_Field_Collection = CLS_Template_Fields.FindBy(TemplateFieldsBal)

            If Not LstTemplate_FieldsCollectionInfo Is Nothing AndAlso LstTemplate_FieldsCollectionInfo.Count > 0 Then

                TemplateFieldsBal = LstTemplate_FieldsCollectionInfo(0)
                TemplateFieldsBal.HelpId = GetOrCreateHelpOC()
                TemplateFieldsBal.Save()

            End If

        Catch ex As Exception
            Throw New Exception(String.Format("VerifyHelpInFieldFacturas: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Direct pass-through with no wrapping, so DAL exceptions reach the caller unchanged.
    ''' </summary>
    Public Function GetOrdenesCompraByRfc(ByVal Rfc As String) As DataTable
        Return gControlOrdenCompraDAL.GetOrdenesCompraByRfc(Rfc)
    End Function

    ''' <summary>
    ''' No return type is declared, so callers receive Object.
    ''' </summary>
    Public Function GetPartidasByOC(ByVal OC As String)
        Return gControlOrdenCompraDAL.GetPartidasByOC(OC)
    End Function

    ''' <summary>
    ''' Header table "ENC" for an express order. Every column GetOCExpress assigns must exist here,
    ''' because assigning to an unknown column throws. GranTotal is typed String while the other
    ''' amounts are Double, so the total is kept as the invoice text.
    ''' </summary>
    Private Function TableStructureOC() As System.Data.DataTable
        Try

            Dim dtTable As New System.Data.DataTable("ENC")
            dtTable.Columns.Add("FechaDocumento", GetType(System.DateTime))
            dtTable.Columns.Add("FechaEntrega", GetType(System.DateTime))
            dtTable.Columns.Add("ClaveProveedor", GetType(String))
            dtTable.Columns.Add("NombreProveedor", GetType(String))
            dtTable.Columns.Add("TotalSubTotal", GetType(Double))
            dtTable.Columns.Add("TotalDescuentos", GetType(Double))
            dtTable.Columns.Add("TipoDocumento", GetType(Integer))
            dtTable.Columns.Add("Estatus", GetType(String))
            dtTable.Columns.Add("TipoIVA", GetType(Integer))
            dtTable.Columns.Add("TipoOrden", GetType(String))
            dtTable.Columns.Add("Prioridad", GetType(String))
            dtTable.Columns.Add("GranTotal", GetType(String))
            dtTable.Columns.Add("TipoCambio", GetType(Double))
            dtTable.Columns.Add("Moneda", GetType(String))
            Return dtTable
        Catch ex As Exception
            Throw New Exception(String.Format("TableStructureOC: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Detail table "DET", one row per invoice concept. Codigo is a Double column, so any text
    ''' stored in it must parse as a number.
    ''' </summary>
    Private Function TableStructureOCDET() As System.Data.DataTable
        Try

            Dim dtTable As New System.Data.DataTable("DET")
            dtTable.Columns.Add("Cantidad", GetType(Double))
            dtTable.Columns.Add("PrecioUnitario", GetType(Double))
            dtTable.Columns.Add("Descripcion", GetType(String))
            dtTable.Columns.Add("SubTotal", GetType(Double))
            dtTable.Columns.Add("Codigo", GetType(Double))
            dtTable.Columns.Add("PorcIVA", GetType(Double))
            dtTable.Columns.Add("ValorIVA", GetType(Double))
            dtTable.Columns.Add("PorcIEPS", GetType(Double))
            dtTable.Columns.Add("ValorIEPS", GetType(Double))
            Return dtTable
        Catch ex As Exception
            Throw New Exception(String.Format("TableStructureOC: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Parses the CFDI text into a DataSet, fills one ENC row from the first Comprobante, Emisor
    ''' and TimbreFiscalDigital rows, and builds DET with the parser for the version. Any error,
    ''' including a missing table or column, is rethrown with the prefix "GenerateOCX".
    ''' </summary>
    Public Function GetOCExpress(ByVal ContentXml As String) As DataSet
        Try

            Dim ds As New DataSet()
            Dim dTableOC As DataTable = TableStructureOC()
            Dim dTableOCDET As DataTable = TableStructureOCDET()

            Dim Comprobante As New CLS_ComprobanteInfo With {.CFDXML = ContentXml}
            ' The XML goes through RemoveAddendaNode first. What is parsed afterwards is
            ' Comprobante.CFDXML as it stands after that call.
            Dim remove As Boolean = (New CLS_IoXMLBAL).RemoveAddendaNode(Comprobante)
            Dim Stream As New IO.StringReader(Comprobante.CFDXML)

            Dim DsCFD As New DataSet()
            ' DTDs are rejected with an XmlException, and no external resources are resolved while
            ' reading.
            Dim lReaderSettings As New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}
            ' ReadXml infers one table per element name, with attributes as columns. It also adds
            ' generated "<Parent>_Id" columns that link nested elements, and GetConceptos3_3
            ' relies on these to walk Concepto, Impuestos, Traslados and Traslado.
            DsCFD.ReadXml(System.Xml.XmlReader.Create(Stream, lReaderSettings))
            Dim dRow As DataRow = dTableOC.NewRow()
            ' Column lookups in a DataColumnCollection ignore case when only one column matches.
            ' Lowercase names such as "fecha" or "rfc" therefore also find capitalised attributes.
            ' String values stored in the DateTime and Double columns are converted on assignment.
            dRow("FechaDocumento") = DsCFD.Tables("Comprobante").Rows(0)("fecha").ToString()
            dRow("FechaEntrega") = DsCFD.Tables("TimbreFiscalDigital").Rows(0)("FechaTimbrado").ToString()
            dRow("ClaveProveedor") = DsCFD.Tables("Emisor").Rows(0)("rfc")
            dRow("NombreProveedor") = DsCFD.Tables("Emisor").Rows(0)("nombre").ToString()
            dRow("TotalSubTotal") = DsCFD.Tables("Comprobante").Rows(0)("subTotal").ToString()
            dRow("GranTotal") = DsCFD.Tables("Comprobante").Rows(0)("total").ToString()
            ' Fixed values that every express order starts with. They are not taken from the
            ' invoice.
            dRow("TipoDocumento") = 2
            dRow("Estatus") = "N"
            dRow("TipoIVA") = 2
            dRow("TipoOrden") = "E"
            dRow("Prioridad") = "N"

            ' Moneda and TipoCambio are filled only when the Comprobante has a Moneda attribute.
            ' "MXN" in any case sets the rate to 1, and a TipoCambio attribute then overrides it.
            ' Example: USD with 19.5 gives 19.5. Example: mxn without TipoCambio gives 1. With no
            ' Moneda, both columns stay DBNull.
            If DsCFD.Tables("Comprobante").Columns.Contains("Moneda").ToString = True Then
                dRow("Moneda") = DsCFD.Tables("Comprobante").Rows(0)("Moneda").ToString
                If dRow("Moneda").ToString.Equals("MXN", StringComparison.OrdinalIgnoreCase) Then
                    dRow("TipoCambio") = 1
                End If
                If DsCFD.Tables("Comprobante").Columns.Contains("TipoCambio").ToString = True Then
                    dRow("TipoCambio") = DsCFD.Tables("Comprobante").Rows(0)("TipoCambio").ToString
                End If

            End If

            dTableOC.Rows.Add(dRow)
            ' "3.2" and "3.3" pick their concept parsers. Any other version keeps the empty DET
            ' table built above.
            If DsCFD.Tables("Comprobante").Rows(0)("Version").ToString = "3.2" Then
                dTableOCDET = GetConceptos3_2(DsCFD)
            End If
            If DsCFD.Tables("Comprobante").Rows(0)("Version").ToString = "3.3" Then
                dTableOCDET = GetConceptos3_3(DsCFD)
            End If

            ds.Tables.Add(dTableOC)
            ds.Tables.Add(dTableOCDET)
            Return ds
        Catch ex As Exception
            Throw New Exception(String.Format("GenerateOCX: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' One DET row per Concepto. It copies only quantity, description and unit price, with no
    ''' taxes, subtotal or code. With no Concepto table, an empty DET table is returned.
    ''' </summary>
    Private Function GetConceptos3_2(ByVal ds As DataSet) As DataTable
        Try

            Dim dtTable As DataTable = TableStructureOCDET()
            If ds.Tables.Contains("Concepto") Then
                For Each drRow As DataRow In ds.Tables("Concepto").Rows
                    Dim dr As DataRow = dtTable.NewRow()
                    If ds.Tables("Concepto").Columns.Contains("noIdentificacion").ToString = True Then
                    End If
                    If ds.Tables("Concepto").Columns.Contains("cantidad").ToString = True Then
                        dr("Cantidad") = drRow("cantidad").ToString()
                    End If
                    If ds.Tables("Concepto").Columns.Contains("descripcion").ToString = True Then
                        dr("Descripcion") = drRow("descripcion").ToString()
                    End If
                    If ds.Tables("Concepto").Columns.Contains("importe").ToString = True Then
                    End If
                    If ds.Tables("Concepto").Columns.Contains("unidad").ToString = True Then
                    End If
                    If ds.Tables("Concepto").Columns.Contains("valorUnitario").ToString = True Then
                        dr("PrecioUnitario") = drRow("valorUnitario").ToString()
                    End If
                    dtTable.Rows.Add(dr)
                Next
            End If

            Return dtTable
        Catch ex As Exception
            Throw New Exception(String.Format("GetConceptos3_2: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Like GetConceptos3_2, plus importe to SubTotal and ClaveProdServ to Codigo. It then follows
    ''' the tax nesting to fill the VAT percentage and the IVA and IEPS amounts. With no Concepto
    ''' table it returns Nothing.
    ''' </summary>
    Private Function GetConceptos3_3(ByVal ds As DataSet) As DataTable
        Try

            Dim dtTable As DataTable = TableStructureOCDET()
            Dim pClaveProdServ As String = String.Empty
            Dim pClaveUnidad As String = String.Empty
            Dim pDescuento As String = String.Empty
            If ds.Tables.Contains("Concepto") Then
                For Each drRow As DataRow In ds.Tables("Concepto").Rows

                    Dim dr As DataRow = dtTable.NewRow()
                    If ds.Tables("Concepto").Columns.Contains("noIdentificacion").ToString = True Then
                    End If
                    If ds.Tables("Concepto").Columns.Contains("cantidad").ToString = True Then
                        dr("Cantidad") = drRow("cantidad").ToString()
                    End If
                    If ds.Tables("Concepto").Columns.Contains("descripcion").ToString = True Then
                        dr("Descripcion") = drRow("descripcion").ToString()
                    End If
                    If ds.Tables("Concepto").Columns.Contains("importe").ToString = True Then
                        dr("SubTotal") = drRow("importe").ToString()
                    End If
                    If ds.Tables("Concepto").Columns.Contains("unidad").ToString = True Then
                    End If
                    If ds.Tables("Concepto").Columns.Contains("valorUnitario").ToString = True Then
                        dr("PrecioUnitario") = drRow("valorUnitario").ToString()
                    End If

                    If ds.Tables("Concepto").Columns.Contains("ClaveProdServ").ToString = True Then
                        ' Codigo is a Double column, so the product key is stored as a number.
                        ' Example: "84111506" becomes 84111506. A non-numeric key throws.
                        dr("Codigo") = drRow("ClaveProdServ").ToString()
                    End If

                    If ds.Tables("Concepto").Columns.Contains("ClaveUnidad").ToString = True Then
                        pClaveUnidad = drRow("ClaveUnidad").ToString()
                    End If

                    If ds.Tables("Concepto").Columns.Contains("Descuento").ToString = True Then
                        Dim desc As String = IIf(drRow("Descuento").ToString() = "", 0, drRow("Descuento").ToString())

                    End If
                    'Info Impuestos

                    If ds.Tables.Contains("Impuestos") AndAlso ds.Tables("Impuestos").Rows.Count > 0 Then

                        ' The join needs the Concepto_Id columns that ReadXml generates only when
                        ' Concepto elements contain nested children.
                        If ds.Tables("Concepto").Columns.Contains("Concepto_Id") AndAlso ds.Tables("Impuestos").Columns.Contains("Concepto_Id") Then
                            ' Picks the Impuestos rows nested under this concept. Each Select
                            ' below moves one level down the chain through the next generated id:
                            ' Impuestos_Id, then Traslados_Id.
                            Dim ImpuestosTrasladoRetencion As DataRow() = ds.Tables("Impuestos").Select(String.Format("Concepto_Id = '{0}'", drRow("Concepto_Id")))

                            If Not ImpuestosTrasladoRetencion Is Nothing AndAlso ImpuestosTrasladoRetencion.Count > 0 Then

                                ' Info Traslado
                                If ds.Tables.Contains("Traslados") AndAlso ds.Tables("Traslados").Rows.Count > 0 Then
                                    For Each ImpuestosTraslado_Info As DataRow In ImpuestosTrasladoRetencion
                                        Dim Traslado_Info As DataRow() = ds.Tables("Traslados").Select(String.Format("Impuestos_Id = '{0}'", ImpuestosTraslado_Info("Impuestos_Id")))
                                        If Not Traslado_Info Is Nothing AndAlso Traslado_Info.Count > 0 Then

                                            If ds.Tables.Contains("Traslado") AndAlso ds.Tables("Traslado").Rows.Count > 0 Then
                                                For Each trasl As DataRow In Traslado_Info
                                                    Dim TrasladoConcepto_Info As DataRow() = ds.Tables("Traslado").Select(String.Format("Traslados_Id = '{0}'", trasl("Traslados_Id")))
                                                    If Not TrasladoConcepto_Info Is Nothing AndAlso TrasladoConcepto_Info.Count > 0 Then

                                                        ' Every matching Traslado writes into the same row,
                                                        ' so with several transfers of one kind the last one
                                                        ' read wins.
                                                        For Each trasl1 As DataRow In TrasladoConcepto_Info
                                                            'Base
                                                            If ds.Tables("Traslado").Columns.Contains("Base") Then
                                                            End If
                                                            'Impuesto
                                                            If ds.Tables("Traslado").Columns.Contains("Impuesto").ToString = True Then
                                                            End If
                                                            'TipoFactor
                                                            If ds.Tables("Traslado").Columns.Contains("TipoFactor").ToString = True Then
                                                            End If
                                                            'TasaOCuota
                                                            If ds.Tables("Traslado").Columns.Contains("TasaOCuota").ToString = True Then
                                                                ' An empty rate counts as 0. A rate of 1 or less is
                                                                ' a fraction and is scaled, while anything above 1
                                                                ' is taken as a percentage already. Example:
                                                                ' "0.160000" gives 16 and "16" stays 16. Any
                                                                ' transferred tax, IEPS included, sets PorcIVA.
                                                                Dim iva As Double = IIf(trasl1("TasaOCuota").ToString() = "", 0, trasl1("TasaOCuota").ToString())
                                                                dr("PorcIVA") = If(iva > 1, iva, iva * 100)
                                                            End If
                                                            'Importe
                                                            If ds.Tables("Traslado").Columns.Contains("Importe").ToString = True Then
                                                                'Impuesto --- Importe

                                                                If Not trasl1("Impuesto") Is DBNull.Value Then

                                                                    ' Codes "002" or "IVA" fill ValorIVA, and "003" or
                                                                    ' "IEPS" fill ValorIEPS. Other tax codes leave the
                                                                    ' row unchanged. A DBNull amount stores 0.
                                                                    Select Case trasl1("Impuesto")
                                                                        Case "002", "IVA"
                                                                            dr("ValorIVA") = If(Not trasl1("Importe") Is DBNull.Value, trasl1("Importe"), 0)
                                                                        Case "003", "IEPS"
                                                                            dr("ValorIEPS") = If(Not trasl1("Importe") Is DBNull.Value, trasl1("Importe"), 0)
                                                                    End Select

                                                                End If

                                                            End If
                                                        Next

                                                    End If
                                                Next
                                            End If

                                        End If
                                    Next
                                End If


                                ' Info Retenciones
                                If ds.Tables.Contains("Retenciones") AndAlso ds.Tables("Retenciones").Rows.Count > 0 Then
                                    For Each ImpuestosRetenciones_Info As DataRow In ImpuestosTrasladoRetencion
                                        Dim Retenciones_Info As DataRow() = ds.Tables("Retenciones").Select(String.Format("Impuestos_Id = '{0}'", ImpuestosRetenciones_Info("Impuestos_Id")))
                                        If Not Retenciones_Info Is Nothing AndAlso Retenciones_Info.Count > 0 Then

                                            If ds.Tables.Contains("Retencion") AndAlso ds.Tables("Retencion").Rows.Count > 0 Then
                                                For Each retn As DataRow In Retenciones_Info
                                                    Dim RetencionConcepto_Info As DataRow() = ds.Tables("Retencion").Select(String.Format("Retenciones_Id = '{0}'", retn("Retenciones_Id")))
                                                    If Not RetencionConcepto_Info Is Nothing AndAlso RetencionConcepto_Info.Count > 0 Then

                                                        For Each retn1 As DataRow In RetencionConcepto_Info

                                                            'Base
                                                            If ds.Tables("Retencion").Columns.Contains("Base").ToString = True Then
                                                            End If
                                                            'Impuesto
                                                            If ds.Tables("Retencion").Columns.Contains("Impuesto").ToString = True Then
                                                            End If
                                                            'TipoFactor
                                                            If ds.Tables("Retencion").Columns.Contains("TipoFactor").ToString = True Then
                                                            End If
                                                            'TasaoCuota
                                                            If ds.Tables("Retencion").Columns.Contains("TasaoCuota").ToString = True Then
                                                            End If
                                                            'Importe Retencion
                                                            If ds.Tables("Retencion").Columns.Contains("Importe").ToString = True Then


                                                            End If

                                                        Next

                                                    End If
                                                Next
                                            End If

                                        End If
                                    Next
                                End If

                            End If

                        End If

                    End If

                    ' The row is added even when no tax data matched. Its tax columns then stay
                    ' DBNull.
                    dtTable.Rows.Add(dr)
                Next

                Return dtTable
            End If

            ' Reached only when the parsed invoice has no Concepto table.
            Return Nothing
        Catch ex As Exception
            Throw New Exception(String.Format("GetConceptos3_3: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' The four Ayuda methods return the DAL's lookup tables directly, with no wrapping.
    ''' </summary>
    Public Function AyudaContratos() As DataTable
        Return gControlOrdenCompraDAL.AyudaContratos()
    End Function

    Public Function AyudaGastos() As DataTable
        Return gControlOrdenCompraDAL.AyudaGastos()
    End Function

    Public Function AyudaCentrosCosto() As DataTable
        Return gControlOrdenCompraDAL.AyudaCentrosCosto()
    End Function

    Public Function AyudaProveedores() As DataTable
        Return gControlOrdenCompraDAL.AyudaProveedores()
    End Function

    ''' <summary>
    ''' Finds the stored invoice by UUID and builds the express-order DataSet from its XML. It
    ''' returns Nothing when no invoice is found and also when anything throws, because the empty
    ''' Catch swallows the error. Callers must therefore check for Nothing.
    ''' </summary>
    Public Function GetXMLOC(ByVal UUID As String) As DataSet
        Try
            Dim Maestra As New CLS_gMaestraInfo
            Dim RepOC As New CLS_gMaestraBAL

            Maestra = RepOC.GetEntityObjectsByUUID(UUID)
            If Not Maestra Is Nothing Then
                Return GetOCExpress(Maestra.XML)
            End If
        Catch
        End Try
        GetXMLOC = Nothing
    End Function

    ''' <summary>
    ''' No return type is declared, so callers receive Object. DAL exceptions pass through
    ''' unchanged.
    ''' </summary>
    Public Function InsertDetPartida(ByVal DtPartidas As DataTable, ByVal IDPartida As String)
        Return gControlOrdenCompraDAL.InsertDetPartida(DtPartidas, IDPartida)

    End Function

    ''' <summary>
    ''' Returns the DAL's result for the requested order type as a String, with no wrapping.
    ''' </summary>
    Public Function NewOCExpress(ByVal TipoOC As CLS_gControlOrdenCompra_Info.TipoOrdenCompra) As String
        Return gControlOrdenCompraDAL.NewOCExpress(TipoOC)
    End Function

    Public Function InsertDetOC(ByVal DtContenido As DataTable, ByVal IDOC As String) As Integer
        Return gControlOrdenCompraDAL.InsertDetOC(DtContenido, IDOC)
    End Function

    ''' <summary>
    ''' Loads the order that owns the given line item. Failures are logged to the console and
    ''' rethrown with this method's name, as in GetEntityObject.
    ''' </summary>
    Public Function GetEntityObjectOCByPart(ByVal OC As String, ByVal Partida As String) As CLS_gControlOrdenCompra_Info
        Try
            Return gControlOrdenCompraDAL.GetEntityObjectOCByPart(OC, Partida)
        Catch ex As Exception
            Dim sMessageError As String = String.Format("CLS_gControlOrdenCompra_BAL.GetEntityObjectOCByPart : {0}", ex.Message)
            Console.WriteLine(sMessageError)
            Throw New Exception(sMessageError)
        End Try
    End Function

    Public Function GetPartida(ByVal NumOC As String, ByVal NumPartida As String) As DataSet
        Try
            Return gControlOrdenCompraDAL.GetPartida(NumOC, NumPartida)
        Catch ex As Exception
            Throw New Exception(String.Format("GetPartida: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Passes the order, line number and UUID to the DAL. Errors come back with the prefix
    ''' "GetPartida".
    ''' </summary>
    Public Sub UpdateUUDFactPartida(ByVal OC As String, ByVal NumPartida As String, ByVal UUID As String)
        Try
            gControlOrdenCompraDAL.UpdateUUDFactPartida(OC, NumPartida, UUID)
        Catch ex As Exception
            Throw New Exception(String.Format("GetPartida: {0}", ex.Message))
        End Try
    End Sub

    Public Function GetRazonSocialProveedor(ByVal RFC As String) As String
        Try
            Return gControlOrdenCompraDAL.GetRazonSocialProveedor(RFC)
        Catch ex As Exception
            Throw New Exception(String.Format("GetRazonSocialProveedor: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Sends UUID, ledger account and payment concept to the DAL in one call for the given order
    ''' line.
    ''' </summary>
    Public Sub UpdateUUDFactAndCtaContableAndConPago(ByVal OC As String, ByVal NumPartida As String, ByVal UUID As String, ByVal CtaContable As String, ByVal ConPago As String)
        Try
            gControlOrdenCompraDAL.UpdateUUDFactAndCtaContableAndConPago(OC, NumPartida, UUID, CtaContable, ConPago)
        Catch ex As Exception
            Throw New Exception(String.Format("UpdateUUDFactAndCtaContableAndConPago: {0}", ex.Message))
        End Try
    End Sub

    Public Sub UpdateContratoOC(ByVal OC As String, ByVal Contrato As String)
        Try
            gControlOrdenCompraDAL.UpdateContratoOC(OC, Contrato)
        Catch ex As Exception
            Throw New Exception(String.Format("UpdateContratoOC: {0}", ex.Message))
        End Try
    End Sub

    Public Function GetContratoOC(ByVal OC As String) As String
        Try
            Return gControlOrdenCompraDAL.GetContratoOC(OC)
        Catch ex As Exception
            Throw New Exception(String.Format("GetContratoOC: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Both Total1 and Total2 variants hand the RFC and amount to their own DAL query, and rewrap
    ''' errors with their method name.
    ''' </summary>
    Public Function GetOrdenesCompraByRfcAndTotal2(ByVal Rfc As String, ByVal Total As Decimal) As DataTable
        Try
            Return gControlOrdenCompraDAL.GetOrdenesCompraByRfcAndTotal2(Rfc, Total)
        Catch ex As Exception
            Throw New Exception(String.Format("GetOrdenesCompraByRfcAndTotal2: {0}", ex.Message))
        End Try
    End Function

    Public Function GetPartidasByOCAndTotal2(ByVal OC As String, ByVal Total As Decimal) As DataTable

        Try
            Return gControlOrdenCompraDAL.GetPartidasByOCAndTotal2(OC, Total)
        Catch ex As Exception
            Throw New Exception(String.Format("GetPartidasByOCAndTotal2: {0}", ex.Message))
        End Try
    End Function

    Public Function GetOrdenesCompraByRfcAndTotal1(ByVal Rfc As String, ByVal Total As Decimal) As DataTable
        Try
            Return gControlOrdenCompraDAL.GetOrdenesCompraByRfcAndTotal1(Rfc, Total)
        Catch ex As Exception
            Throw New Exception(String.Format("GetOrdenesCompraByRfcAndTotal1: {0}", ex.Message))
        End Try
    End Function

    Public Function GetPartidasByOCAndTotal1(ByVal OC As String, ByVal Total As Decimal) As DataTable

        Try
            Return gControlOrdenCompraDAL.GetPartidasByOCAndTotal1(OC, Total)
        Catch ex As Exception
            Throw New Exception(String.Format("GetPartidasByOCAndTotal1: {0}", ex.Message))
        End Try
    End Function

#Region "Autoconfiguración"

    ''' <summary>
    ''' Each string holds 12 comma-separated settings in fixed positions: name, description, type,
    ''' length, hide, mandatory, base field, multiline, read-only, email, default value and section.
    ''' Values therefore cannot contain commas. All eight fields are in the header section "E".
    ''' </summary>
    Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection

        Dim iTemplateFieldCollection As New List(Of String)
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "UUID", "UUID", "Texto", "50", "No", "Si", "0", "No", "No", "No", "", "E"))
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "NoDeOrden", "NoDeOrden", "Texto", "50", "No", "No", "0", "No", "No", "No", "", "E"))
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "NoDePedido", "NoDePedido", "Texto", "50", "No", "No", "0", "No", "No", "No", "", "E"))
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "RfcProveedor", "RfcProveedor", "Texto", "50", "No", "No", "0", "No", "No", "No", "", "E"))
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "Estatus", "Estatus", "Numero", "0", "No", "No", "0", "No", "No", "No", "", "E"))
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "Contrato", "Contrato", "Texto", "500", "No", "No", "0", "No", "No", "No", "", "E"))
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "CxpFolioPoliza", "CxpFolioPoliza", "Numero", "0", "No", "No", "0", "No", "No", "No", "", "E"))
        iTemplateFieldCollection.Add(String.Format("{0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}", "TipoContabilizado", "TipoContabilizado", "Numero", "0", "No", "No", "0", "No", "No", "No", "", "E"))

        Dim Template_Fields_Cln As New CLS_Template_Field_Collection
        ' Y and TabIndex are advanced before each field is placed. The eight fields get Y = 25,
        ' 45, … 165 and TabIndex = 5, 10, … 40, all at X 5.
        Dim _Coord_Y As Double = 5
        Dim _Incr_Y As Double = 20

        Dim _TabIndex As Double = 0
        Dim _Incr_TabIndex As Double = 5
        For Each fldInfo As String In iTemplateFieldCollection
            Dim fld As New CLS_Template_Fields
            Dim val() As String = fldInfo.Split(","c)
            _Coord_Y += _Incr_Y
            _TabIndex += _Incr_TabIndex

            fld.Coord_X = 5
            fld.Coord_Y = CInt(_Coord_Y)
            fld.TabIndex = CInt(_TabIndex)
            fld.Hide = (val(4) = "Si")
            fld.isMandatory = (val(5) = "Si")

            fld.FieldName = val(0)
            fld.Description = val(1)
            ' Type names map to upper-case field types, and numeric fields also get an empty
            ' Letter. An unknown type leaves FieldType unset.
            Select Case val(2)
                Case "Texto" : fld.FieldType = "TEXTO"
                Case "Clave" : fld.FieldType = "CLAVE"
                Case "Numero" : fld.FieldType = "NUMERO" : fld.Letter = ""
                Case "Fecha" : fld.FieldType = "FECHA"
                Case "Archivo" : fld.FieldType = "ARCHIVO"
                Case "SINO" : fld.FieldType = "SINO"
            End Select

            ' A length of "0" leaves Length and BaseField at their defaults, as for the Numero
            ' fields here.
            If val(3) <> "0" Then
                fld.Length = CInt(val(3))
            End If
            If val(6) <> "0" Then
                fld.BaseField = CInt(val(6))
            End If

            fld.MultiLine = (val(7) = "Si")
            fld.IsEmail = (val(9) = "Si")
            ' Width is the length clamped to the range 112 to 500. Example: "50" gives 112, "500"
            ' gives 500, and "0" gives 112.
            fld.Width = If(CInt(val(3)) > 112, If(CInt(val(3)) > 500, 500, CInt(val(3))), 112)
            fld.Read_Only = (val(8) = "Si")
            fld.DefaultValue = val(10)
            ' Only "E" and "D" set a section and mark ActualizaChecka. Any other value leaves both
            ' untouched.
            If val(11) = "E" Then
                fld.SectionType = "E"
                fld.ActualizaChecka = True
            ElseIf val(11) = "D" Then
                fld.SectionType = "D"
                fld.ActualizaChecka = True
            End If

            Template_Fields_Cln.Add(fld)
        Next
        Return Template_Fields_Cln
    End Function

    ''' <summary>
    ''' Builds the module book definition from BookName, AssemblyName, the field collection and
    ''' TemplateVersion. Unlike most methods here, a failure keeps the original exception as the
    ''' inner exception. On failure nothing is returned, because the new exception is thrown.
    ''' </summary>
    Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure

        Dim mBookStructure As CLS_BookStructure = Nothing

        Try
            Dim lBook As New CLS_BookInfo
            Dim lTemplate As CLS_Template
            With lBook
                .Description = BookName
                .Name = BookName
                .IsForModule = True
                .ModuleName = AssemblyName
            End With

            lTemplate = New CLS_Template
            With lTemplate
                .Description = BookName
                .Fields = GetTemplateFieldCollection()
                .Version = TemplateVersion
            End With

            ' The structure bundles the assembly name, the book, a fixed description and the
            ' template.
            mBookStructure = New CLS_BookStructure(AssemblyName, lBook, "Book para el registro de la clase gControlOrdenCompra", lTemplate)

        Catch ex As Exception
            Dim exceptionMessage As String = String.Format("CLS_gControlOrdenCompra_BAL.GetBookStructure : {0}", ex.Message)
            Throw New Exception(exceptionMessage, ex)
        End Try

        Return mBookStructure
    End Function

#End Region

End Class
End Namespace
