<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC380010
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
        Me.RunBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LogMemoEdit = New DevExpress.XtraEditors.MemoEdit()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RunBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Importación"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.RunBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CloseBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'RunBarButtonItem
        '
        Me.RunBarButtonItem.Caption = "Ejecutar"
        Me.RunBarButtonItem.Id = 1
        Me.RunBarButtonItem.Name = "RunBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 2
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'LogMemoEdit
        '
        Me.LogMemoEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogMemoEdit.Properties.ReadOnly = True
        Me.LogMemoEdit.TabIndex = 0
        Me.LogMemoEdit.Name = "LogMemoEdit"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LogMemoEdit)
        '
        'xGDC380010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 420)
        Me.Name = "xGDC380010"
        Me.Text = "Importación Mercado Norte"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RunBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LogMemoEdit As DevExpress.XtraEditors.MemoEdit
End Class
