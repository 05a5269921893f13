<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PayrollTxtExportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PayrollTxtExportForm))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.progressBar = New System.Windows.Forms.ProgressBar()
        Me.DirSalidaButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.DirEntradaButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.DirEntradaLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DirSalidaLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OpcionesRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.HerramientasRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.GenerarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.DirSalidaButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DirEntradaButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DirEntradaLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DirSalidaLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.GenerarBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.OpcionesRibbonPage})
        Me.RibbonControl.Size = New System.Drawing.Size(604, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(604, 133)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "1412975925_Revert.png")
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.lblFiles)
        Me.LayoutControl1.Controls.Add(Me.progressBar)
        Me.LayoutControl1.Controls.Add(Me.DirSalidaButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.DirEntradaButtonEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(624, 54, 250, 350))
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(604, 133)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(12, 100)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(580, 21)
        Me.progressBar.TabIndex = 6
        '
        'DirSalidaButtonEdit
        '
        Me.DirSalidaButtonEdit.Location = New System.Drawing.Point(102, 36)
        Me.DirSalidaButtonEdit.MenuManager = Me.RibbonControl
        Me.DirSalidaButtonEdit.Name = "DirSalidaButtonEdit"
        Me.DirSalidaButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DirSalidaButtonEdit.Size = New System.Drawing.Size(490, 20)
        Me.DirSalidaButtonEdit.StyleController = Me.LayoutControl1
        Me.DirSalidaButtonEdit.TabIndex = 5
        '
        'DirEntradaButtonEdit
        '
        Me.DirEntradaButtonEdit.Location = New System.Drawing.Point(102, 12)
        Me.DirEntradaButtonEdit.MenuManager = Me.RibbonControl
        Me.DirEntradaButtonEdit.Name = "DirEntradaButtonEdit"
        Me.DirEntradaButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DirEntradaButtonEdit.Size = New System.Drawing.Size(490, 20)
        Me.DirEntradaButtonEdit.StyleController = Me.LayoutControl1
        Me.DirEntradaButtonEdit.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.DirEntradaLayoutControlItem, Me.DirSalidaLayoutControlItem, Me.LayoutControlItem1, Me.EmptySpaceItem1, Me.LayoutControlItem2})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(604, 133)
        Me.LayoutControlGroup1.Text = "Root"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'DirEntradaLayoutControlItem
        '
        Me.DirEntradaLayoutControlItem.Control = Me.DirEntradaButtonEdit
        Me.DirEntradaLayoutControlItem.CustomizationFormText = "Directorio Entrada"
        Me.DirEntradaLayoutControlItem.Location = New System.Drawing.Point(0, 0)
        Me.DirEntradaLayoutControlItem.Name = "DirEntradaLayoutControlItem"
        Me.DirEntradaLayoutControlItem.Size = New System.Drawing.Size(584, 24)
        Me.DirEntradaLayoutControlItem.Text = "Directorio Entrada"
        Me.DirEntradaLayoutControlItem.TextSize = New System.Drawing.Size(87, 13)
        '
        'DirSalidaLayoutControlItem
        '
        Me.DirSalidaLayoutControlItem.Control = Me.DirSalidaButtonEdit
        Me.DirSalidaLayoutControlItem.CustomizationFormText = "Directorio Salida"
        Me.DirSalidaLayoutControlItem.Location = New System.Drawing.Point(0, 24)
        Me.DirSalidaLayoutControlItem.Name = "DirSalidaLayoutControlItem"
        Me.DirSalidaLayoutControlItem.Size = New System.Drawing.Size(584, 24)
        Me.DirSalidaLayoutControlItem.Text = "Directorio Salida"
        Me.DirSalidaLayoutControlItem.TextSize = New System.Drawing.Size(87, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.progressBar
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 88)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(584, 25)
        Me.LayoutControlItem1.Text = "LayoutControlItem1"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 48)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(584, 16)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'OpcionesRibbonPage
        '
        Me.OpcionesRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.HerramientasRibbonPageGroup})
        Me.OpcionesRibbonPage.Name = "OpcionesRibbonPage"
        Me.OpcionesRibbonPage.Text = "Opciones"
        '
        'HerramientasRibbonPageGroup
        '
        Me.HerramientasRibbonPageGroup.ItemLinks.Add(Me.GenerarBarButtonItem)
        Me.HerramientasRibbonPageGroup.Name = "HerramientasRibbonPageGroup"
        Me.HerramientasRibbonPageGroup.Text = "Herramientas"
        '
        'GenerarBarButtonItem
        '
        Me.GenerarBarButtonItem.Caption = "Generar"
        Me.GenerarBarButtonItem.Id = 9
        Me.GenerarBarButtonItem.LargeImageIndex = 7
        Me.GenerarBarButtonItem.Name = "GenerarBarButtonItem"
        Me.GenerarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Excel.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "Search.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "1412369181_document_xml.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "1412628586_Windows_Media_Player_9.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "Folder.png")
        Me.LargeImageCollection.Images.SetKeyName(7, "TXT.png")
        '
        'lblFiles
        '
        Me.lblFiles.Location = New System.Drawing.Point(12, 76)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(580, 20)
        Me.lblFiles.TabIndex = 7
        Me.lblFiles.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.lblFiles
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 64)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(584, 24)
        Me.LayoutControlItem2.Text = "LayoutControlItem2"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'PayrollTxtExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 295)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "PayrollTxtExportForm"
        Me.Text = "Generar TXT Nomina"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.DirSalidaButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DirEntradaButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DirEntradaLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DirSalidaLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GenerarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents OpcionesRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents HerramientasRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents DirSalidaButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents DirEntradaButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents DirEntradaLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DirSalidaLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
End Class
