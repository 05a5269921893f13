<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC120010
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
        Me.NewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DeleteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.EditPanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.NombreLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.NombreTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.OrigenLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.OrigenComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TipoLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.TipoComprobanteComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.AgrupacionesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.AgrupacionesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.NombreGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OrigenGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.NewBarButtonItem, Me.SaveBarButtonItem, Me.DeleteBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Clasificaciones"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.NewBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.DeleteBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CloseBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'NewBarButtonItem
        '
        Me.NewBarButtonItem.Caption = "Nuevo"
        Me.NewBarButtonItem.Id = 1
        Me.NewBarButtonItem.Name = "NewBarButtonItem"
        '
        'SaveBarButtonItem
        '
        Me.SaveBarButtonItem.Caption = "Guardar"
        Me.SaveBarButtonItem.Id = 2
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        '
        'DeleteBarButtonItem
        '
        Me.DeleteBarButtonItem.Caption = "Eliminar"
        Me.DeleteBarButtonItem.Id = 3
        Me.DeleteBarButtonItem.Name = "DeleteBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 4
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'EditPanelControl
        '
        Me.EditPanelControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.EditPanelControl.Size = New System.Drawing.Size(640, 96)
        Me.EditPanelControl.Controls.Add(Me.NombreLabelControl)
        Me.EditPanelControl.Controls.Add(Me.NombreTextEdit)
        Me.EditPanelControl.Controls.Add(Me.OrigenLabelControl)
        Me.EditPanelControl.Controls.Add(Me.OrigenComboBoxEdit)
        Me.EditPanelControl.Controls.Add(Me.TipoLabelControl)
        Me.EditPanelControl.Controls.Add(Me.TipoComprobanteComboBoxEdit)
        Me.EditPanelControl.TabIndex = 0
        Me.EditPanelControl.Name = "EditPanelControl"
        '
        'NombreLabelControl
        '
        Me.NombreLabelControl.Location = New System.Drawing.Point(12, 12)
        Me.NombreLabelControl.Text = "Nombre"
        Me.NombreLabelControl.Name = "NombreLabelControl"
        '
        'NombreTextEdit
        '
        Me.NombreTextEdit.Location = New System.Drawing.Point(130, 8)
        Me.NombreTextEdit.Size = New System.Drawing.Size(300, 20)
        Me.NombreTextEdit.TabIndex = 0
        Me.NombreTextEdit.Name = "NombreTextEdit"
        '
        'OrigenLabelControl
        '
        Me.OrigenLabelControl.Location = New System.Drawing.Point(12, 40)
        Me.OrigenLabelControl.Text = "Origen"
        Me.OrigenLabelControl.Name = "OrigenLabelControl"
        '
        'OrigenComboBoxEdit
        '
        Me.OrigenComboBoxEdit.Location = New System.Drawing.Point(130, 36)
        Me.OrigenComboBoxEdit.Size = New System.Drawing.Size(200, 20)
        Me.OrigenComboBoxEdit.Properties.Items.AddRange(New Object() {"Clientes", "Proveedores", "Pagos", "Recibos de Nómina"})
        Me.OrigenComboBoxEdit.TabIndex = 1
        Me.OrigenComboBoxEdit.Name = "OrigenComboBoxEdit"
        '
        'TipoLabelControl
        '
        Me.TipoLabelControl.Location = New System.Drawing.Point(12, 68)
        Me.TipoLabelControl.Text = "Tipo de comprobante"
        Me.TipoLabelControl.Name = "TipoLabelControl"
        '
        'TipoComprobanteComboBoxEdit
        '
        Me.TipoComprobanteComboBoxEdit.Location = New System.Drawing.Point(130, 64)
        Me.TipoComprobanteComboBoxEdit.Size = New System.Drawing.Size(200, 20)
        Me.TipoComprobanteComboBoxEdit.Properties.Items.AddRange(New Object() {"ingreso", "egreso", "traslado", "nomina", "pago"})
        Me.TipoComprobanteComboBoxEdit.TabIndex = 2
        Me.TipoComprobanteComboBoxEdit.Name = "TipoComprobanteComboBoxEdit"
        '
        'AgrupacionesGridControl
        '
        Me.AgrupacionesGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AgrupacionesGridControl.MainView = Me.AgrupacionesGridView
        Me.AgrupacionesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.AgrupacionesGridView})
        Me.AgrupacionesGridControl.TabIndex = 1
        Me.AgrupacionesGridControl.Name = "AgrupacionesGridControl"
        '
        'AgrupacionesGridView
        '
        Me.AgrupacionesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.NombreGridColumn, Me.OrigenGridColumn, Me.TipoGridColumn})
        Me.AgrupacionesGridView.GridControl = Me.AgrupacionesGridControl
        Me.AgrupacionesGridView.OptionsBehavior.Editable = False
        Me.AgrupacionesGridView.Name = "AgrupacionesGridView"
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
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.AgrupacionesGridControl)
        Me.ClientPanel.Controls.Add(Me.EditPanelControl)
        '
        'xGDC120010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 520)
        Me.Name = "xGDC120010"
        Me.Text = "Catálogo de clasificaciones"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents NewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DeleteBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EditPanelControl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents NombreLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents NombreTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents OrigenLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents OrigenComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TipoLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TipoComprobanteComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents AgrupacionesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents AgrupacionesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NombreGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OrigenGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
End Class
