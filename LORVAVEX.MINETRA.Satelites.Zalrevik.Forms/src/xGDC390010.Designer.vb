<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC390010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC390010))
        Me.HerramientasRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.OpcionesRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.AgregarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ModificarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.EliminarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemTest = New DevExpress.XtraBars.BarButtonItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ListaGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ListaGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.UIDGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.USERVIDORGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SERVICE_NAMEGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UDATABASEGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PUERTOGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PROTOCOLOGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UUSUARIOGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UPASSWORDGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.TipoComprobanteGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnPaquete = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFuncion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnProcedimiento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnMultiEmpresa = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnLicenciaM = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListaGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListaGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        '
        '
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.AgregarBarButtonItem, Me.ModificarBarButtonItem, Me.EliminarBarButtonItem, Me.ImportarBarButtonItem, Me.BarButtonItemTest})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.MaxItemId = 14
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.HerramientasRibbonPage})
        Me.RibbonControl.Size = New System.Drawing.Size(780, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ListaGridControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 418)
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
        'HerramientasRibbonPage
        '
        Me.HerramientasRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.OpcionesRibbonPageGroup})
        Me.HerramientasRibbonPage.Name = "HerramientasRibbonPage"
        Me.HerramientasRibbonPage.Text = "Herramientas"
        '
        'OpcionesRibbonPageGroup
        '
        Me.OpcionesRibbonPageGroup.ItemLinks.Add(Me.AgregarBarButtonItem)
        Me.OpcionesRibbonPageGroup.ItemLinks.Add(Me.ModificarBarButtonItem)
        Me.OpcionesRibbonPageGroup.ItemLinks.Add(Me.EliminarBarButtonItem)
        Me.OpcionesRibbonPageGroup.ItemLinks.Add(Me.ImportarBarButtonItem)
        Me.OpcionesRibbonPageGroup.ItemLinks.Add(Me.BarButtonItemTest)
        Me.OpcionesRibbonPageGroup.Name = "OpcionesRibbonPageGroup"
        Me.OpcionesRibbonPageGroup.Text = "Opciones"
        '
        'AgregarBarButtonItem
        '
        Me.AgregarBarButtonItem.Caption = "Agregar"
        Me.AgregarBarButtonItem.Id = 9
        Me.AgregarBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.AgregarBarButtonItem.Name = "AgregarBarButtonItem"
        Me.AgregarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ModificarBarButtonItem
        '
        Me.ModificarBarButtonItem.Caption = "Modificar"
        Me.ModificarBarButtonItem.Id = 10
        Me.ModificarBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.ModificarBarButtonItem.Name = "ModificarBarButtonItem"
        Me.ModificarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'EliminarBarButtonItem
        '
        Me.EliminarBarButtonItem.Caption = "Eliminar"
        Me.EliminarBarButtonItem.Id = 11
        Me.EliminarBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.EliminarBarButtonItem.Name = "EliminarBarButtonItem"
        Me.EliminarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ImportarBarButtonItem
        '
        Me.ImportarBarButtonItem.Caption = "Importar"
        Me.ImportarBarButtonItem.Id = 12
        Me.ImportarBarButtonItem.ImageOptions.LargeImageIndex = 3
        Me.ImportarBarButtonItem.Name = "ImportarBarButtonItem"
        Me.ImportarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemTest
        '
        Me.BarButtonItemTest.Caption = "Test"
        Me.BarButtonItemTest.Id = 13
        Me.BarButtonItemTest.ImageOptions.LargeImageIndex = 4
        Me.BarButtonItemTest.Name = "BarButtonItemTest"
        Me.BarButtonItemTest.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        Me.BarButtonItemTest.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "addnewdatasource_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(1, "deletedatasource_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(2, "editdatasource_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(3, "download_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(4, "forcetesting_32x32.png")
        '
        'ListaGridControl
        '
        Me.ListaGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListaGridControl.Location = New System.Drawing.Point(0, 0)
        Me.ListaGridControl.MainView = Me.ListaGridView
        Me.ListaGridControl.MenuManager = Me.RibbonControl
        Me.ListaGridControl.Name = "ListaGridControl"
        Me.ListaGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemCheckEdit1})
        Me.ListaGridControl.Size = New System.Drawing.Size(780, 418)
        Me.ListaGridControl.TabIndex = 0
        Me.ListaGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ListaGridView})
        '
        'ListaGridView
        '
        Me.ListaGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.UIDGridColumn, Me.USERVIDORGridColumn, Me.SERVICE_NAMEGridColumn, Me.UDATABASEGridColumn, Me.PUERTOGridColumn, Me.PROTOCOLOGridColumn, Me.UUSUARIOGridColumn, Me.UPASSWORDGridColumn, Me.TipoComprobanteGridColumn, Me.GridColumnPaquete, Me.GridColumnFuncion, Me.GridColumnProcedimiento, Me.GridColumn1, Me.GridColumnMultiEmpresa, Me.GridColumnLicenciaM})
        Me.ListaGridView.GridControl = Me.ListaGridControl
        Me.ListaGridView.Name = "ListaGridView"
        Me.ListaGridView.OptionsPrint.AutoWidth = False
        Me.ListaGridView.OptionsView.ColumnAutoWidth = False
        '
        'UIDGridColumn
        '
        Me.UIDGridColumn.Caption = "ID"
        Me.UIDGridColumn.FieldName = "NUM_DOC"
        Me.UIDGridColumn.Name = "UIDGridColumn"
        Me.UIDGridColumn.OptionsColumn.AllowEdit = False
        '
        'USERVIDORGridColumn
        '
        Me.USERVIDORGridColumn.Caption = "Servidor"
        Me.USERVIDORGridColumn.FieldName = "Servidor"
        Me.USERVIDORGridColumn.Name = "USERVIDORGridColumn"
        Me.USERVIDORGridColumn.OptionsColumn.AllowEdit = False
        Me.USERVIDORGridColumn.Visible = True
        Me.USERVIDORGridColumn.VisibleIndex = 0
        Me.USERVIDORGridColumn.Width = 150
        '
        'SERVICE_NAMEGridColumn
        '
        Me.SERVICE_NAMEGridColumn.Caption = "Nombre del Servicio"
        Me.SERVICE_NAMEGridColumn.FieldName = "Service_Name"
        Me.SERVICE_NAMEGridColumn.Name = "SERVICE_NAMEGridColumn"
        Me.SERVICE_NAMEGridColumn.OptionsColumn.AllowEdit = False
        Me.SERVICE_NAMEGridColumn.Visible = True
        Me.SERVICE_NAMEGridColumn.VisibleIndex = 1
        Me.SERVICE_NAMEGridColumn.Width = 150
        '
        'UDATABASEGridColumn
        '
        Me.UDATABASEGridColumn.Caption = "Base de Datos"
        Me.UDATABASEGridColumn.FieldName = "DataBase"
        Me.UDATABASEGridColumn.Name = "UDATABASEGridColumn"
        Me.UDATABASEGridColumn.OptionsColumn.AllowEdit = False
        Me.UDATABASEGridColumn.Visible = True
        Me.UDATABASEGridColumn.VisibleIndex = 2
        Me.UDATABASEGridColumn.Width = 150
        '
        'PUERTOGridColumn
        '
        Me.PUERTOGridColumn.Caption = "Puerto"
        Me.PUERTOGridColumn.FieldName = "Puerto"
        Me.PUERTOGridColumn.Name = "PUERTOGridColumn"
        Me.PUERTOGridColumn.OptionsColumn.AllowEdit = False
        Me.PUERTOGridColumn.Visible = True
        Me.PUERTOGridColumn.VisibleIndex = 3
        Me.PUERTOGridColumn.Width = 80
        '
        'PROTOCOLOGridColumn
        '
        Me.PROTOCOLOGridColumn.Caption = "Protocolo"
        Me.PROTOCOLOGridColumn.FieldName = "Protocolo"
        Me.PROTOCOLOGridColumn.Name = "PROTOCOLOGridColumn"
        Me.PROTOCOLOGridColumn.OptionsColumn.AllowEdit = False
        Me.PROTOCOLOGridColumn.Visible = True
        Me.PROTOCOLOGridColumn.VisibleIndex = 4
        Me.PROTOCOLOGridColumn.Width = 80
        '
        'UUSUARIOGridColumn
        '
        Me.UUSUARIOGridColumn.Caption = "Usuario"
        Me.UUSUARIOGridColumn.FieldName = "USR"
        Me.UUSUARIOGridColumn.Name = "UUSUARIOGridColumn"
        Me.UUSUARIOGridColumn.OptionsColumn.AllowEdit = False
        Me.UUSUARIOGridColumn.Visible = True
        Me.UUSUARIOGridColumn.VisibleIndex = 5
        Me.UUSUARIOGridColumn.Width = 150
        '
        'UPASSWORDGridColumn
        '
        Me.UPASSWORDGridColumn.Caption = "Password"
        Me.UPASSWORDGridColumn.ColumnEdit = Me.RepositoryItemTextEdit1
        Me.UPASSWORDGridColumn.FieldName = "Password"
        Me.UPASSWORDGridColumn.Name = "UPASSWORDGridColumn"
        Me.UPASSWORDGridColumn.OptionsColumn.AllowEdit = False
        Me.UPASSWORDGridColumn.Visible = True
        Me.UPASSWORDGridColumn.VisibleIndex = 6
        Me.UPASSWORDGridColumn.Width = 150
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        Me.RepositoryItemTextEdit1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'TipoComprobanteGridColumn
        '
        Me.TipoComprobanteGridColumn.Caption = "Origen"
        Me.TipoComprobanteGridColumn.FieldName = "Origen"
        Me.TipoComprobanteGridColumn.Name = "TipoComprobanteGridColumn"
        Me.TipoComprobanteGridColumn.OptionsColumn.AllowEdit = False
        Me.TipoComprobanteGridColumn.Visible = True
        Me.TipoComprobanteGridColumn.VisibleIndex = 7
        Me.TipoComprobanteGridColumn.Width = 100
        '
        'GridColumnPaquete
        '
        Me.GridColumnPaquete.Caption = "Paquete"
        Me.GridColumnPaquete.FieldName = "Paquete"
        Me.GridColumnPaquete.Name = "GridColumnPaquete"
        Me.GridColumnPaquete.OptionsColumn.AllowEdit = False
        Me.GridColumnPaquete.Visible = True
        Me.GridColumnPaquete.VisibleIndex = 8
        Me.GridColumnPaquete.Width = 200
        '
        'GridColumnFuncion
        '
        Me.GridColumnFuncion.Caption = "Funcion"
        Me.GridColumnFuncion.FieldName = "Funcion"
        Me.GridColumnFuncion.Name = "GridColumnFuncion"
        Me.GridColumnFuncion.OptionsColumn.AllowEdit = False
        Me.GridColumnFuncion.Visible = True
        Me.GridColumnFuncion.VisibleIndex = 9
        Me.GridColumnFuncion.Width = 200
        '
        'GridColumnProcedimiento
        '
        Me.GridColumnProcedimiento.Caption = "Procedimiento"
        Me.GridColumnProcedimiento.FieldName = "Procedimiento"
        Me.GridColumnProcedimiento.Name = "GridColumnProcedimiento"
        Me.GridColumnProcedimiento.OptionsColumn.AllowEdit = False
        Me.GridColumnProcedimiento.Visible = True
        Me.GridColumnProcedimiento.VisibleIndex = 10
        Me.GridColumnProcedimiento.Width = 200
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Id Proyecto"
        Me.GridColumn1.FieldName = "Id_Proyecto"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 11
        '
        'GridColumnMultiEmpresa
        '
        Me.GridColumnMultiEmpresa.Caption = "MultiEmpresa"
        Me.GridColumnMultiEmpresa.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.GridColumnMultiEmpresa.FieldName = "MultiEmpresa"
        Me.GridColumnMultiEmpresa.Name = "GridColumnMultiEmpresa"
        Me.GridColumnMultiEmpresa.OptionsColumn.AllowEdit = False
        Me.GridColumnMultiEmpresa.Visible = True
        Me.GridColumnMultiEmpresa.VisibleIndex = 12
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'GridColumnLicenciaM
        '
        Me.GridColumnLicenciaM.Caption = "Licencia"
        Me.GridColumnLicenciaM.FieldName = "LicenciaM"
        Me.GridColumnLicenciaM.Name = "GridColumnLicenciaM"
        Me.GridColumnLicenciaM.OptionsColumn.AllowEdit = False
        Me.GridColumnLicenciaM.Visible = True
        Me.GridColumnLicenciaM.VisibleIndex = 13
        Me.GridColumnLicenciaM.Width = 150
        '
        'xGDC390010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 579)
        Me.DescripcionFormulario = "Formulario que muestra la lista de conexiones a Mercado Norte"
        Me.FechaCreacionFormulario = New Date(2019, 5, 13, 18, 14, 29, 0)
        Me.KeyPreview = True
        Me.Name = "xGDC390010"
        Me.ProgramadorAutor = "Ing. Juan Pérez"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lista de Conexiones Mercado Norte"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListaGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListaGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AgregarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ModificarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EliminarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents HerramientasRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents OpcionesRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ListaGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ListaGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents UIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents USERVIDORGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUSUARIOGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UPASSWORDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UDATABASEGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SERVICE_NAMEGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PUERTOGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PROTOCOLOGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoComprobanteGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ImportarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridColumnPaquete As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFuncion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnProcedimiento As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnMultiEmpresa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnLicenciaM As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItemTest As DevExpress.XtraBars.BarButtonItem
End Class
