<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC130010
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.AttachBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DownloadBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FormatsGridControl = New DevExpress.XtraGrid.GridControl()
        Me.FormatsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.NombreGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FileNameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.AttachBarButtonItem, Me.DownloadBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Formatos"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.AttachBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.DownloadBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CloseBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'AttachBarButtonItem
        '
        Me.AttachBarButtonItem.Caption = "Agregar RPT"
        Me.AttachBarButtonItem.Id = 1
        Me.AttachBarButtonItem.Name = "AttachBarButtonItem"
        '
        'DownloadBarButtonItem
        '
        Me.DownloadBarButtonItem.Caption = "Descargar RPT"
        Me.DownloadBarButtonItem.Id = 2
        Me.DownloadBarButtonItem.Name = "DownloadBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 3
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'FormatsGridControl
        '
        Me.FormatsGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormatsGridControl.MainView = Me.FormatsGridView
        Me.FormatsGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.FormatsGridView})
        Me.FormatsGridControl.TabIndex = 0
        Me.FormatsGridControl.Name = "FormatsGridControl"
        '
        'FormatsGridView
        '
        Me.FormatsGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.NombreGridColumn, Me.OrigenGridColumn, Me.TipoGridColumn, Me.FileNameGridColumn})
        Me.FormatsGridView.GridControl = Me.FormatsGridControl
        Me.FormatsGridView.OptionsBehavior.Editable = False
        Me.FormatsGridView.Name = "FormatsGridView"
        '
        'NombreGridColumn
        '
        Me.NombreGridColumn.Caption = "Clasificación"
        Me.NombreGridColumn.FieldName = "Nombre"
        Me.NombreGridColumn.Visible = True
        Me.NombreGridColumn.VisibleIndex = 0
        Me.NombreGridColumn.Name = "NombreGridColumn"
        '
        'OrigenGridColumn
        '
        Me.OrigenGridColumn.Caption = "Origen"
        Me.OrigenGridColumn.FieldName = "Origen"
        Me.OrigenGridColumn.Visible = True
        Me.OrigenGridColumn.VisibleIndex = 1
        Me.OrigenGridColumn.Name = "OrigenGridColumn"
        '
        'TipoGridColumn
        '
        Me.TipoGridColumn.Caption = "Tipo de comprobante"
        Me.TipoGridColumn.FieldName = "TipoComprobante"
        Me.TipoGridColumn.Visible = True
        Me.TipoGridColumn.VisibleIndex = 2
        Me.TipoGridColumn.Name = "TipoGridColumn"
        '
        'FileNameGridColumn
        '
        Me.FileNameGridColumn.Caption = "Formato (RPT)"
        Me.FileNameGridColumn.FieldName = "FileName"
        Me.FileNameGridColumn.Visible = True
        Me.FileNameGridColumn.VisibleIndex = 3
        Me.FileNameGridColumn.Name = "FileNameGridColumn"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.FormatsGridControl)
        '
        'xGDC130010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Name = "xGDC130010"
        Me.Text = "Formatos de impresión"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents AttachBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DownloadBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FormatsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FormatsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NombreGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FileNameGridColumn As DevExpress.XtraGrid.Columns.GridColumn
End Class
