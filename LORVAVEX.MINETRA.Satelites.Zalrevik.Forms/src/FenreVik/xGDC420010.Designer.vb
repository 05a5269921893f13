Namespace FenreVik
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC420010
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
        Me.AddBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.EditPanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.LoginLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.LoginTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.NombreLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.NombreTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.InicialesLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.InicialesTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PasswordLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PuestoLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.PuestoSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.UsersGridControl = New DevExpress.XtraGrid.GridControl()
        Me.UsersGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.AddBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Usuarios"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.AddBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CloseBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'AddBarButtonItem
        '
        Me.AddBarButtonItem.Caption = "Agregar usuario"
        Me.AddBarButtonItem.Id = 1
        Me.AddBarButtonItem.Name = "AddBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 2
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'EditPanelControl
        '
        Me.EditPanelControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.EditPanelControl.Size = New System.Drawing.Size(640, 150)
        Me.EditPanelControl.Controls.Add(Me.LoginLabelControl)
        Me.EditPanelControl.Controls.Add(Me.LoginTextEdit)
        Me.EditPanelControl.Controls.Add(Me.NombreLabelControl)
        Me.EditPanelControl.Controls.Add(Me.NombreTextEdit)
        Me.EditPanelControl.Controls.Add(Me.InicialesLabelControl)
        Me.EditPanelControl.Controls.Add(Me.InicialesTextEdit)
        Me.EditPanelControl.Controls.Add(Me.PasswordLabelControl)
        Me.EditPanelControl.Controls.Add(Me.PasswordTextEdit)
        Me.EditPanelControl.Controls.Add(Me.PuestoLabelControl)
        Me.EditPanelControl.Controls.Add(Me.PuestoSpinEdit)
        Me.EditPanelControl.TabIndex = 0
        Me.EditPanelControl.Name = "EditPanelControl"
        '
        'LoginLabelControl
        '
        Me.LoginLabelControl.Location = New System.Drawing.Point(12, 12)
        Me.LoginLabelControl.Text = "Usuario"
        Me.LoginLabelControl.Name = "LoginLabelControl"
        '
        'LoginTextEdit
        '
        Me.LoginTextEdit.Location = New System.Drawing.Point(110, 8)
        Me.LoginTextEdit.Size = New System.Drawing.Size(200, 20)
        Me.LoginTextEdit.TabIndex = 0
        Me.LoginTextEdit.Name = "LoginTextEdit"
        '
        'NombreLabelControl
        '
        Me.NombreLabelControl.Location = New System.Drawing.Point(12, 38)
        Me.NombreLabelControl.Text = "Nombre"
        Me.NombreLabelControl.Name = "NombreLabelControl"
        '
        'NombreTextEdit
        '
        Me.NombreTextEdit.Location = New System.Drawing.Point(110, 34)
        Me.NombreTextEdit.Size = New System.Drawing.Size(400, 20)
        Me.NombreTextEdit.TabIndex = 1
        Me.NombreTextEdit.Name = "NombreTextEdit"
        '
        'InicialesLabelControl
        '
        Me.InicialesLabelControl.Location = New System.Drawing.Point(12, 64)
        Me.InicialesLabelControl.Text = "Iniciales"
        Me.InicialesLabelControl.Name = "InicialesLabelControl"
        '
        'InicialesTextEdit
        '
        Me.InicialesTextEdit.Location = New System.Drawing.Point(110, 60)
        Me.InicialesTextEdit.Size = New System.Drawing.Size(100, 20)
        Me.InicialesTextEdit.Properties.MaxLength = 10
        Me.InicialesTextEdit.TabIndex = 2
        Me.InicialesTextEdit.Name = "InicialesTextEdit"
        '
        'PasswordLabelControl
        '
        Me.PasswordLabelControl.Location = New System.Drawing.Point(12, 90)
        Me.PasswordLabelControl.Text = "Contraseña"
        Me.PasswordLabelControl.Name = "PasswordLabelControl"
        '
        'PasswordTextEdit
        '
        Me.PasswordTextEdit.Location = New System.Drawing.Point(110, 86)
        Me.PasswordTextEdit.Size = New System.Drawing.Size(200, 20)
        Me.PasswordTextEdit.Properties.UseSystemPasswordChar = True
        Me.PasswordTextEdit.TabIndex = 3
        Me.PasswordTextEdit.Name = "PasswordTextEdit"
        '
        'PuestoLabelControl
        '
        Me.PuestoLabelControl.Location = New System.Drawing.Point(12, 116)
        Me.PuestoLabelControl.Text = "Puesto"
        Me.PuestoLabelControl.Name = "PuestoLabelControl"
        '
        'PuestoSpinEdit
        '
        Me.PuestoSpinEdit.Location = New System.Drawing.Point(110, 112)
        Me.PuestoSpinEdit.Size = New System.Drawing.Size(80, 20)
        Me.PuestoSpinEdit.Properties.IsFloatValue = False
        Me.PuestoSpinEdit.TabIndex = 4
        Me.PuestoSpinEdit.Name = "PuestoSpinEdit"
        '
        'UsersGridControl
        '
        Me.UsersGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsersGridControl.MainView = Me.UsersGridView
        Me.UsersGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.UsersGridView})
        Me.UsersGridControl.TabIndex = 1
        Me.UsersGridControl.Name = "UsersGridControl"
        '
        'UsersGridView
        '
        Me.UsersGridView.GridControl = Me.UsersGridControl
        Me.UsersGridView.OptionsBehavior.Editable = False
        Me.UsersGridView.OptionsBehavior.AutoPopulateColumns = True
        Me.UsersGridView.Name = "UsersGridView"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.UsersGridControl)
        Me.ClientPanel.Controls.Add(Me.EditPanelControl)
        '
        'xGDC420010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 520)
        Me.Name = "xGDC420010"
        Me.Text = "Usuarios del grupo"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents AddBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EditPanelControl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LoginLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LoginTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents NombreLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents NombreTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents InicialesLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents InicialesTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PasswordLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PasswordTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PuestoLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PuestoSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents UsersGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents UsersGridView As DevExpress.XtraGrid.Views.Grid.GridView
End Class
End Namespace
