<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeYearForm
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
        Me.AcceptBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.MonthLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.MonthComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.YearLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.AnioSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.AcceptBarButtonItem, Me.CancelBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Opciones"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.AcceptBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CancelBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'AcceptBarButtonItem
        '
        Me.AcceptBarButtonItem.Caption = "Aceptar"
        Me.AcceptBarButtonItem.Id = 1
        Me.AcceptBarButtonItem.Name = "AcceptBarButtonItem"
        '
        'CancelBarButtonItem
        '
        Me.CancelBarButtonItem.Caption = "Cancelar"
        Me.CancelBarButtonItem.Id = 2
        Me.CancelBarButtonItem.Name = "CancelBarButtonItem"
        '
        'MonthLabelControl
        '
        Me.MonthLabelControl.Location = New System.Drawing.Point(20, 24)
        Me.MonthLabelControl.Text = "Mes"
        Me.MonthLabelControl.Name = "MonthLabelControl"
        '
        'MonthComboBoxEdit
        '
        Me.MonthComboBoxEdit.Location = New System.Drawing.Point(90, 20)
        Me.MonthComboBoxEdit.Size = New System.Drawing.Size(180, 20)
        Me.MonthComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MonthComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.MonthComboBoxEdit.TabIndex = 0
        Me.MonthComboBoxEdit.Name = "MonthComboBoxEdit"
        '
        'YearLabelControl
        '
        Me.YearLabelControl.Location = New System.Drawing.Point(20, 60)
        Me.YearLabelControl.Text = "Año"
        Me.YearLabelControl.Name = "YearLabelControl"
        '
        'AnioSpinEdit
        '
        Me.AnioSpinEdit.Location = New System.Drawing.Point(90, 56)
        Me.AnioSpinEdit.Size = New System.Drawing.Size(100, 20)
        Me.AnioSpinEdit.Properties.IsFloatValue = False
        Me.AnioSpinEdit.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.AnioSpinEdit.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.AnioSpinEdit.TabIndex = 1
        Me.AnioSpinEdit.Name = "AnioSpinEdit"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.AnioSpinEdit)
        Me.ClientPanel.Controls.Add(Me.YearLabelControl)
        Me.ClientPanel.Controls.Add(Me.MonthComboBoxEdit)
        Me.ClientPanel.Controls.Add(Me.MonthLabelControl)
        '
        'ChangeYearForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 260)
        Me.Name = "xGDC190010"
        Me.Text = "Cambiar Mes o Año"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents AcceptBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MonthLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MonthComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents YearLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents AnioSpinEdit As DevExpress.XtraEditors.SpinEdit
End Class
