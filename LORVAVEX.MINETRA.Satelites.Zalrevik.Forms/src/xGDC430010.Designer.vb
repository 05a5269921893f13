<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC430010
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
        Me.OpenBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RunBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ScriptMemoEdit = New DevExpress.XtraEditors.MemoEdit()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.OpenBarButtonItem, Me.RunBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Script"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.OpenBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.RunBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CloseBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'OpenBarButtonItem
        '
        Me.OpenBarButtonItem.Caption = "Abrir script"
        Me.OpenBarButtonItem.Id = 1
        Me.OpenBarButtonItem.Name = "OpenBarButtonItem"
        '
        'RunBarButtonItem
        '
        Me.RunBarButtonItem.Caption = "Ejecutar"
        Me.RunBarButtonItem.Id = 2
        Me.RunBarButtonItem.Name = "RunBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 3
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'ScriptMemoEdit
        '
        Me.ScriptMemoEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScriptMemoEdit.TabIndex = 0
        Me.ScriptMemoEdit.Name = "ScriptMemoEdit"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ScriptMemoEdit)
        '
        'xGDC430010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 540)
        Me.Name = "xGDC430010"
        Me.Text = "Importar script"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents OpenBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RunBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ScriptMemoEdit As DevExpress.XtraEditors.MemoEdit
End Class
