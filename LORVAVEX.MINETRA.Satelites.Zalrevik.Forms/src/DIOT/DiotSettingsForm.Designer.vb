Namespace DIOT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiotSettingsForm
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
        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.OriginLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.OriginComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.AccountsLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.AccountsOriginTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UseContaNETCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Configuración"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CloseBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'SaveBarButtonItem
        '
        Me.SaveBarButtonItem.Caption = "Guardar"
        Me.SaveBarButtonItem.Id = 1
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 2
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'OriginLabelControl
        '
        Me.OriginLabelControl.Location = New System.Drawing.Point(20, 24)
        Me.OriginLabelControl.Text = "Origen de los CFDI"
        Me.OriginLabelControl.Name = "OriginLabelControl"
        '
        'OriginComboBoxEdit
        '
        Me.OriginComboBoxEdit.Location = New System.Drawing.Point(160, 20)
        Me.OriginComboBoxEdit.Size = New System.Drawing.Size(260, 20)
        Me.OriginComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.OriginComboBoxEdit.TabIndex = 0
        Me.OriginComboBoxEdit.Name = "OriginComboBoxEdit"
        '
        'AccountsLabelControl
        '
        Me.AccountsLabelControl.Location = New System.Drawing.Point(20, 60)
        Me.AccountsLabelControl.Text = "Origen de las cuentas"
        Me.AccountsLabelControl.Name = "AccountsLabelControl"
        '
        'AccountsOriginTextEdit
        '
        Me.AccountsOriginTextEdit.Location = New System.Drawing.Point(160, 56)
        Me.AccountsOriginTextEdit.Size = New System.Drawing.Size(260, 20)
        Me.AccountsOriginTextEdit.TabIndex = 1
        Me.AccountsOriginTextEdit.Name = "AccountsOriginTextEdit"
        '
        'UseContaNETCheckEdit
        '
        Me.UseContaNETCheckEdit.Location = New System.Drawing.Point(158, 92)
        Me.UseContaNETCheckEdit.Size = New System.Drawing.Size(260, 20)
        Me.UseContaNETCheckEdit.Properties.Caption = "Usar ContaNET"
        Me.UseContaNETCheckEdit.TabIndex = 2
        Me.UseContaNETCheckEdit.Name = "UseContaNETCheckEdit"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.UseContaNETCheckEdit)
        Me.ClientPanel.Controls.Add(Me.AccountsOriginTextEdit)
        Me.ClientPanel.Controls.Add(Me.AccountsLabelControl)
        Me.ClientPanel.Controls.Add(Me.OriginComboBoxEdit)
        Me.ClientPanel.Controls.Add(Me.OriginLabelControl)
        '
        'DiotSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 250)
        Me.Name = "xGDC470010"
        Me.Text = "Configuración DIOT"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents OriginLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents OriginComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents AccountsLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents AccountsOriginTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents UseContaNETCheckEdit As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
