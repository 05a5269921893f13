<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC300010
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
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FilterPanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.YearLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.AnioSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.MonthLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.MonthComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ComprobantesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ComprobantesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SearchBarButtonItem, Me.ExportBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Reporte"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ExportBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CloseBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 1
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'ExportBarButtonItem
        '
        Me.ExportBarButtonItem.Caption = "Exportar a Excel"
        Me.ExportBarButtonItem.Id = 2
        Me.ExportBarButtonItem.Name = "ExportBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 3
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'FilterPanelControl
        '
        Me.FilterPanelControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterPanelControl.Size = New System.Drawing.Size(900, 40)
        Me.FilterPanelControl.Controls.Add(Me.YearLabelControl)
        Me.FilterPanelControl.Controls.Add(Me.AnioSpinEdit)
        Me.FilterPanelControl.Controls.Add(Me.MonthLabelControl)
        Me.FilterPanelControl.Controls.Add(Me.MonthComboBoxEdit)
        Me.FilterPanelControl.TabIndex = 0
        Me.FilterPanelControl.Name = "FilterPanelControl"
        '
        'YearLabelControl
        '
        Me.YearLabelControl.Location = New System.Drawing.Point(12, 12)
        Me.YearLabelControl.Text = "Año"
        Me.YearLabelControl.Name = "YearLabelControl"
        '
        'AnioSpinEdit
        '
        Me.AnioSpinEdit.Location = New System.Drawing.Point(50, 8)
        Me.AnioSpinEdit.Size = New System.Drawing.Size(80, 20)
        Me.AnioSpinEdit.Properties.IsFloatValue = False
        Me.AnioSpinEdit.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.AnioSpinEdit.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.AnioSpinEdit.TabIndex = 0
        Me.AnioSpinEdit.Name = "AnioSpinEdit"
        '
        'MonthLabelControl
        '
        Me.MonthLabelControl.Location = New System.Drawing.Point(150, 12)
        Me.MonthLabelControl.Text = "Mes"
        Me.MonthLabelControl.Name = "MonthLabelControl"
        '
        'MonthComboBoxEdit
        '
        Me.MonthComboBoxEdit.Location = New System.Drawing.Point(190, 8)
        Me.MonthComboBoxEdit.Size = New System.Drawing.Size(150, 20)
        Me.MonthComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MonthComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.MonthComboBoxEdit.TabIndex = 1
        Me.MonthComboBoxEdit.Name = "MonthComboBoxEdit"
        '
        'ComprobantesGridControl
        '
        Me.ComprobantesGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComprobantesGridControl.MainView = Me.ComprobantesGridView
        Me.ComprobantesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ComprobantesGridView})
        Me.ComprobantesGridControl.TabIndex = 1
        Me.ComprobantesGridControl.Name = "ComprobantesGridControl"
        '
        'ComprobantesGridView
        '
        Me.ComprobantesGridView.GridControl = Me.ComprobantesGridControl
        Me.ComprobantesGridView.OptionsBehavior.Editable = False
        Me.ComprobantesGridView.OptionsBehavior.AutoPopulateColumns = True
        Me.ComprobantesGridView.Name = "ComprobantesGridView"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ComprobantesGridControl)
        Me.ClientPanel.Controls.Add(Me.FilterPanelControl)
        '
        'xGDC300010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Name = "xGDC300010"
        Me.Text = "Reporte de comprobantes"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FilterPanelControl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents YearLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents AnioSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents MonthLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MonthComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ComprobantesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ComprobantesGridView As DevExpress.XtraGrid.Views.Grid.GridView
End Class
