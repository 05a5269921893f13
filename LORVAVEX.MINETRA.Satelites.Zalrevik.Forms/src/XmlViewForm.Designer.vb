<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XmlViewForm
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
        Me.XmlMemoEdit = New DevExpress.XtraEditors.MemoEdit()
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
        Me.RibbonPage1.Text = "XML"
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
        Me.SaveBarButtonItem.Caption = "Guardar XML"
        Me.SaveBarButtonItem.Id = 1
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 2
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'XmlMemoEdit
        '
        Me.XmlMemoEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XmlMemoEdit.Properties.ReadOnly = True
        Me.XmlMemoEdit.TabIndex = 0
        Me.XmlMemoEdit.Name = "XmlMemoEdit"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.XmlMemoEdit)
        '
        'XmlViewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 560)
        Me.Name = "XmlViewForm"
        Me.Text = "Ver XML"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XmlMemoEdit As DevExpress.XtraEditors.MemoEdit
End Class
