<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xGDR100010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDR100010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ExportBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.OptionsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BackBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.NextBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cr = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.ReportDoc = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BackBarButtonItem, Me.NextBarButtonItem, Me.ExportBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 13
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(782, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.cr)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(782, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.OptionsRibbonPageGroup})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Visor de Comprobantes"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ExportBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Herramientas"
        '
        'ExportBarButtonItem
        '
        Me.ExportBarButtonItem.Caption = "Exportar"
        Me.ExportBarButtonItem.Id = 12
        Me.ExportBarButtonItem.LargeImageIndex = 6
        Me.ExportBarButtonItem.Name = "ExportBarButtonItem"
        '
        'OptionsRibbonPageGroup
        '
        Me.OptionsRibbonPageGroup.ItemLinks.Add(Me.BackBarButtonItem)
        Me.OptionsRibbonPageGroup.ItemLinks.Add(Me.NextBarButtonItem)
        Me.OptionsRibbonPageGroup.Name = "OptionsRibbonPageGroup"
        Me.OptionsRibbonPageGroup.Text = "Opciones"
        Me.OptionsRibbonPageGroup.Visible = False
        '
        'BackBarButtonItem
        '
        Me.BackBarButtonItem.Caption = "Anterior"
        Me.BackBarButtonItem.Id = 10
        Me.BackBarButtonItem.LargeImageIndex = 8
        Me.BackBarButtonItem.Name = "BackBarButtonItem"
        '
        'NextBarButtonItem
        '
        Me.NextBarButtonItem.Caption = "Siguiente"
        Me.NextBarButtonItem.Id = 11
        Me.NextBarButtonItem.LargeImageIndex = 7
        Me.NextBarButtonItem.Name = "NextBarButtonItem"
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Printer Search.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "excelicon.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Report Refresh.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "ExcelIcon64.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "Report Search.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "Email Edit 2.png")
        Me.LargeImageCollection.Images.SetKeyName(6, "1415342675_application-pdf.png")
        Me.LargeImageCollection.Images.SetKeyName(7, "1415342717_Next.png")
        Me.LargeImageCollection.Images.SetKeyName(8, "1415342720_Previous.png")
        '
        'cr
        '
        Me.cr.ActiveViewIndex = -1
        Me.cr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cr.Cursor = System.Windows.Forms.Cursors.Default
        Me.cr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cr.Location = New System.Drawing.Point(0, 0)
        Me.cr.Name = "cr"
        Me.cr.SelectionFormula = ""
        Me.cr.ShowCloseButton = False
        Me.cr.ShowCopyButton = False
        Me.cr.ShowGotoPageButton = False
        Me.cr.ShowGroupTreeButton = False
        Me.cr.ShowLogo = False
        Me.cr.ShowPageNavigateButtons = False
        Me.cr.ShowParameterPanelButton = False
        Me.cr.ShowRefreshButton = False
        Me.cr.Size = New System.Drawing.Size(782, 417)
        Me.cr.TabIndex = 2
        Me.cr.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        Me.cr.ViewTimeSelectionFormula = ""
        '
        'ReportDoc
        '
        '
        'xGDR100010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(782, 579)
        Me.Name = "xGDR100010"
        Me.UrlDocumentation = "http://www.vendor.example/Extranet/FindDocumentation.aspx?MN=Vendor&FN=eBookGene" &
    "ralRibbonForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents ReportDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private WithEvents cr As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents OptionsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BackBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NextBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportBarButtonItem As DevExpress.XtraBars.BarButtonItem
End Class
