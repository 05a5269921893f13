<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeGroupForm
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
        Me.GroupLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.AgrupacionesLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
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
        'GroupLabelControl
        '
        Me.GroupLabelControl.Location = New System.Drawing.Point(20, 24)
        Me.GroupLabelControl.Text = "Clasificación"
        Me.GroupLabelControl.Name = "GroupLabelControl"
        '
        'AgrupacionesLookUpEdit
        '
        Me.AgrupacionesLookUpEdit.Location = New System.Drawing.Point(110, 20)
        Me.AgrupacionesLookUpEdit.Size = New System.Drawing.Size(300, 20)
        Me.AgrupacionesLookUpEdit.TabIndex = 0
        Me.AgrupacionesLookUpEdit.Name = "AgrupacionesLookUpEdit"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.AgrupacionesLookUpEdit)
        Me.ClientPanel.Controls.Add(Me.GroupLabelControl)
        '
        'ChangeGroupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 220)
        Me.Name = "ChangeGroupForm"
        Me.Text = "Cambiar Clasificación"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents AcceptBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GroupLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents AgrupacionesLookUpEdit As DevExpress.XtraEditors.LookUpEdit
End Class
