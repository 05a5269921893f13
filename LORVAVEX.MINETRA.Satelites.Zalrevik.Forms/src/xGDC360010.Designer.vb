<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC360010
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim superToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC360010))
        Me.FailsGridControl = New DevExpress.XtraGrid.GridControl()
        Me.FailsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UUIDGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MensajeGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.EliminarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FailsGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FailsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.EliminarBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(778, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.FailsGridControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(778, 421)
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
        'FailsGridControl
        '
        Me.FailsGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FailsGridControl.Location = New System.Drawing.Point(0, 0)
        Me.FailsGridControl.MainView = Me.FailsGridView
        Me.FailsGridControl.MenuManager = Me.RibbonControl
        Me.FailsGridControl.Name = "FailsGridControl"
        Me.FailsGridControl.Size = New System.Drawing.Size(778, 421)
        Me.FailsGridControl.TabIndex = 0
        Me.FailsGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.FailsGridView})
        '
        'FailsGridView
        '
        Me.FailsGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IdGridColumn, Me.FechaGridColumn, Me.RFCGridColumn, Me.OrigenGridColumn, Me.TipoGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.UUIDGridColumn, Me.MensajeGridColumn})
        Me.FailsGridView.GridControl = Me.FailsGridControl
        Me.FailsGridView.Name = "FailsGridView"
        Me.FailsGridView.OptionsBehavior.Editable = False
        Me.FailsGridView.OptionsBehavior.ReadOnly = True
        Me.FailsGridView.OptionsPrint.AutoWidth = False
        Me.FailsGridView.OptionsSelection.MultiSelect = True
        Me.FailsGridView.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.FailsGridView.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[True]
        Me.FailsGridView.OptionsView.BestFitMode = DevExpress.XtraGrid.Views.Grid.GridBestFitMode.Full
        Me.FailsGridView.OptionsView.ColumnAutoWidth = False
        Me.FailsGridView.OptionsView.ShowFooter = True
        Me.FailsGridView.OptionsView.ShowPreview = True
        Me.FailsGridView.PreviewFieldName = "Mensaje"
        '
        'IdGridColumn
        '
        Me.IdGridColumn.Caption = "Id"
        Me.IdGridColumn.DisplayFormat.FormatString = "N0"
        Me.IdGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.IdGridColumn.FieldName = "Id"
        Me.IdGridColumn.Name = "IdGridColumn"
        Me.IdGridColumn.Visible = True
        Me.IdGridColumn.VisibleIndex = 1
        '
        'FechaGridColumn
        '
        Me.FechaGridColumn.Caption = "Fecha"
        Me.FechaGridColumn.DisplayFormat.FormatString = "g"
        Me.FechaGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.FechaGridColumn.FieldName = "Fecha"
        Me.FechaGridColumn.Name = "FechaGridColumn"
        Me.FechaGridColumn.Visible = True
        Me.FechaGridColumn.VisibleIndex = 2
        '
        'RFCGridColumn
        '
        Me.RFCGridColumn.Caption = "RFC"
        Me.RFCGridColumn.FieldName = "RFC"
        Me.RFCGridColumn.Name = "RFCGridColumn"
        Me.RFCGridColumn.Visible = True
        Me.RFCGridColumn.VisibleIndex = 3
        '
        'OrigenGridColumn
        '
        Me.OrigenGridColumn.Caption = "Origen"
        Me.OrigenGridColumn.FieldName = "Origen"
        Me.OrigenGridColumn.Name = "OrigenGridColumn"
        Me.OrigenGridColumn.Visible = True
        Me.OrigenGridColumn.VisibleIndex = 4
        '
        'TipoGridColumn
        '
        Me.TipoGridColumn.Caption = "Tipo"
        Me.TipoGridColumn.FieldName = "Tipo"
        Me.TipoGridColumn.Name = "TipoGridColumn"
        Me.TipoGridColumn.Visible = True
        Me.TipoGridColumn.VisibleIndex = 5
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "Serie"
        Me.SerieGridColumn.FieldName = "Serie"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 6
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Folio"
        Me.FolioGridColumn.FieldName = "Folio"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 7
        '
        'UUIDGridColumn
        '
        Me.UUIDGridColumn.Caption = "UUID"
        Me.UUIDGridColumn.FieldName = "UUID"
        Me.UUIDGridColumn.Name = "UUIDGridColumn"
        Me.UUIDGridColumn.Visible = True
        Me.UUIDGridColumn.VisibleIndex = 8
        '
        'MensajeGridColumn
        '
        Me.MensajeGridColumn.Caption = "Mensaje"
        Me.MensajeGridColumn.FieldName = "Mensaje"
        Me.MensajeGridColumn.Name = "MensajeGridColumn"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Opciones"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.EliminarBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "General"
        '
        'EliminarBarButtonItem
        '
        Me.EliminarBarButtonItem.Caption = "Descartar"
        Me.EliminarBarButtonItem.Id = 9
        Me.EliminarBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.EliminarBarButtonItem.Name = "EliminarBarButtonItem"
        toolTipTitleItem1.Text = "Descartar"
        toolTipItem1.LeftIndent = 6
        toolTipItem1.Text = "Use esta opción para descartar los errores una vez que han sido corregidos."
        toolTipTitleItem2.LeftIndent = 6
        toolTipTitleItem2.Text = "RalleNia"
        superToolTip1.Items.Add(toolTipTitleItem1)
        superToolTip1.Items.Add(toolTipItem1)
        superToolTip1.Items.Add(toolTipTitleItem2)
        Me.EliminarBarButtonItem.SuperTip = superToolTip1
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Documents Delete.png")
        '
        'xGDC360010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(778, 582)
        Me.Name = "xGDC360010"
        Me.Text = "ERRORES DE IMPORTACIÓN DE COMPROBANTES"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FailsGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FailsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FailsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FailsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents FechaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MensajeGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EliminarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents IdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
End Class
