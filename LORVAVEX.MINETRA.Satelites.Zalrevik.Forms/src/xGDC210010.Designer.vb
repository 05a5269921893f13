<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC210010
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
        Me.ReportLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.ReportLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ButtonNameLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.ButtonNameTextEdit = New DevExpress.XtraEditors.TextEdit()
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
        'ReportLabelControl
        '
        Me.ReportLabelControl.Location = New System.Drawing.Point(20, 24)
        Me.ReportLabelControl.Text = "Reporte"
        Me.ReportLabelControl.Name = "ReportLabelControl"
        '
        'ReportLookUpEdit
        '
        Me.ReportLookUpEdit.Location = New System.Drawing.Point(120, 20)
        Me.ReportLookUpEdit.Size = New System.Drawing.Size(320, 20)
        Me.ReportLookUpEdit.TabIndex = 0
        Me.ReportLookUpEdit.Name = "ReportLookUpEdit"
        '
        'ButtonNameLabelControl
        '
        Me.ButtonNameLabelControl.Location = New System.Drawing.Point(20, 60)
        Me.ButtonNameLabelControl.Text = "Nombre del botón"
        Me.ButtonNameLabelControl.Name = "ButtonNameLabelControl"
        '
        'ButtonNameTextEdit
        '
        Me.ButtonNameTextEdit.Location = New System.Drawing.Point(120, 56)
        Me.ButtonNameTextEdit.Size = New System.Drawing.Size(320, 20)
        Me.ButtonNameTextEdit.TabIndex = 1
        Me.ButtonNameTextEdit.Name = "ButtonNameTextEdit"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ButtonNameTextEdit)
        Me.ClientPanel.Controls.Add(Me.ButtonNameLabelControl)
        Me.ClientPanel.Controls.Add(Me.ReportLookUpEdit)
        Me.ClientPanel.Controls.Add(Me.ReportLabelControl)
        '
        'xGDC210010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 230)
        Me.Name = "xGDC210010"
        Me.Text = "Publicar reporte"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents AcceptBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReportLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ReportLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ButtonNameLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ButtonNameTextEdit As DevExpress.XtraEditors.TextEdit
End Class
