<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGDC370010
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
        Me.TestBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.txtservidorLabel = New DevExpress.XtraEditors.LabelControl()
        Me.txtservidor = New DevExpress.XtraEditors.TextEdit()
        Me.txtUsuarioLabel = New DevExpress.XtraEditors.LabelControl()
        Me.txtUsuario = New DevExpress.XtraEditors.TextEdit()
        Me.txtpasswordLabel = New DevExpress.XtraEditors.LabelControl()
        Me.txtpassword = New DevExpress.XtraEditors.TextEdit()
        Me.DBComboBoxEditLabel = New DevExpress.XtraEditors.LabelControl()
        Me.DBComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtNombreServicioLabel = New DevExpress.XtraEditors.LabelControl()
        Me.txtNombreServicio = New DevExpress.XtraEditors.TextEdit()
        Me.txtPuertoLabel = New DevExpress.XtraEditors.LabelControl()
        Me.txtPuerto = New DevExpress.XtraEditors.TextEdit()
        Me.txtProtocoloLabel = New DevExpress.XtraEditors.LabelControl()
        Me.txtProtocolo = New DevExpress.XtraEditors.TextEdit()
        Me.OrigenComboBoxEditLabel = New DevExpress.XtraEditors.LabelControl()
        Me.OrigenComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TextEditFuncionLabel = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditFuncion = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditSPLabel = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditSP = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditPaqueteLabel = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditPaquete = New DevExpress.XtraEditors.TextEdit()
        Me.CheckEditMultiEmpresa = New DevExpress.XtraEditors.CheckEdit()
        Me.LicenciaLabel = New DevExpress.XtraEditors.LabelControl()
        Me.TextEditLicencia = New DevExpress.XtraEditors.TextEdit()
        Me.ProyectoLabel = New DevExpress.XtraEditors.LabelControl()
        Me.ProyectosLookUpEdit1 = New DevExpress.XtraEditors.LookUpEdit()
        Me.ClientPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem, Me.TestBarButtonItem, Me.CloseBarButtonItem})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Conexión"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.TestBarButtonItem)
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
        'TestBarButtonItem
        '
        Me.TestBarButtonItem.Caption = "Probar conexión"
        Me.TestBarButtonItem.Id = 2
        Me.TestBarButtonItem.Name = "TestBarButtonItem"
        '
        'CloseBarButtonItem
        '
        Me.CloseBarButtonItem.Caption = "Cerrar"
        Me.CloseBarButtonItem.Id = 3
        Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
        '
        'txtservidorLabel
        '
        Me.txtservidorLabel.Location = New System.Drawing.Point(12, 16)
        Me.txtservidorLabel.Text = "Servidor"
        Me.txtservidorLabel.Name = "txtservidorLabel"
        '
        'txtservidor
        '
        Me.txtservidor.Location = New System.Drawing.Point(130, 12)
        Me.txtservidor.Size = New System.Drawing.Size(210, 20)
        Me.txtservidor.TabIndex = 0
        Me.txtservidor.Name = "txtservidor"
        '
        'txtUsuarioLabel
        '
        Me.txtUsuarioLabel.Location = New System.Drawing.Point(12, 46)
        Me.txtUsuarioLabel.Text = "Usuario"
        Me.txtUsuarioLabel.Name = "txtUsuarioLabel"
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(130, 42)
        Me.txtUsuario.Size = New System.Drawing.Size(210, 20)
        Me.txtUsuario.TabIndex = 1
        Me.txtUsuario.Name = "txtUsuario"
        '
        'txtpasswordLabel
        '
        Me.txtpasswordLabel.Location = New System.Drawing.Point(12, 76)
        Me.txtpasswordLabel.Text = "Contraseña"
        Me.txtpasswordLabel.Name = "txtpasswordLabel"
        '
        'txtpassword
        '
        Me.txtpassword.Location = New System.Drawing.Point(130, 72)
        Me.txtpassword.Size = New System.Drawing.Size(210, 20)
        Me.txtpassword.TabIndex = 2
        Me.txtpassword.Properties.UseSystemPasswordChar = True
        Me.txtpassword.Name = "txtpassword"
        '
        'DBComboBoxEditLabel
        '
        Me.DBComboBoxEditLabel.Location = New System.Drawing.Point(12, 106)
        Me.DBComboBoxEditLabel.Text = "Base de datos"
        Me.DBComboBoxEditLabel.Name = "DBComboBoxEditLabel"
        '
        'DBComboBoxEdit
        '
        Me.DBComboBoxEdit.Location = New System.Drawing.Point(130, 102)
        Me.DBComboBoxEdit.Size = New System.Drawing.Size(210, 20)
        Me.DBComboBoxEdit.TabIndex = 3
        Me.DBComboBoxEdit.Name = "DBComboBoxEdit"
        '
        'txtNombreServicioLabel
        '
        Me.txtNombreServicioLabel.Location = New System.Drawing.Point(12, 136)
        Me.txtNombreServicioLabel.Text = "Nombre del servicio"
        Me.txtNombreServicioLabel.Name = "txtNombreServicioLabel"
        '
        'txtNombreServicio
        '
        Me.txtNombreServicio.Location = New System.Drawing.Point(130, 132)
        Me.txtNombreServicio.Size = New System.Drawing.Size(210, 20)
        Me.txtNombreServicio.TabIndex = 4
        Me.txtNombreServicio.Name = "txtNombreServicio"
        '
        'txtPuertoLabel
        '
        Me.txtPuertoLabel.Location = New System.Drawing.Point(12, 166)
        Me.txtPuertoLabel.Text = "Puerto"
        Me.txtPuertoLabel.Name = "txtPuertoLabel"
        '
        'txtPuerto
        '
        Me.txtPuerto.Location = New System.Drawing.Point(130, 162)
        Me.txtPuerto.Size = New System.Drawing.Size(210, 20)
        Me.txtPuerto.TabIndex = 5
        Me.txtPuerto.Name = "txtPuerto"
        '
        'txtProtocoloLabel
        '
        Me.txtProtocoloLabel.Location = New System.Drawing.Point(12, 196)
        Me.txtProtocoloLabel.Text = "Protocolo"
        Me.txtProtocoloLabel.Name = "txtProtocoloLabel"
        '
        'txtProtocolo
        '
        Me.txtProtocolo.Location = New System.Drawing.Point(130, 192)
        Me.txtProtocolo.Size = New System.Drawing.Size(210, 20)
        Me.txtProtocolo.TabIndex = 6
        Me.txtProtocolo.Name = "txtProtocolo"
        '
        'OrigenComboBoxEditLabel
        '
        Me.OrigenComboBoxEditLabel.Location = New System.Drawing.Point(12, 226)
        Me.OrigenComboBoxEditLabel.Text = "Origen"
        Me.OrigenComboBoxEditLabel.Name = "OrigenComboBoxEditLabel"
        '
        'OrigenComboBoxEdit
        '
        Me.OrigenComboBoxEdit.Location = New System.Drawing.Point(130, 222)
        Me.OrigenComboBoxEdit.Size = New System.Drawing.Size(210, 20)
        Me.OrigenComboBoxEdit.TabIndex = 7
        Me.OrigenComboBoxEdit.Properties.Items.AddRange(New Object() {"Clientes", "Proveedores", "Pagos", "Recibos de Nómina"})
        Me.OrigenComboBoxEdit.Name = "OrigenComboBoxEdit"
        '
        'TextEditFuncionLabel
        '
        Me.TextEditFuncionLabel.Location = New System.Drawing.Point(12, 256)
        Me.TextEditFuncionLabel.Text = "Función"
        Me.TextEditFuncionLabel.Name = "TextEditFuncionLabel"
        '
        'TextEditFuncion
        '
        Me.TextEditFuncion.Location = New System.Drawing.Point(130, 252)
        Me.TextEditFuncion.Size = New System.Drawing.Size(210, 20)
        Me.TextEditFuncion.TabIndex = 8
        Me.TextEditFuncion.Name = "TextEditFuncion"
        '
        'TextEditSPLabel
        '
        Me.TextEditSPLabel.Location = New System.Drawing.Point(12, 286)
        Me.TextEditSPLabel.Text = "Procedimiento"
        Me.TextEditSPLabel.Name = "TextEditSPLabel"
        '
        'TextEditSP
        '
        Me.TextEditSP.Location = New System.Drawing.Point(130, 282)
        Me.TextEditSP.Size = New System.Drawing.Size(210, 20)
        Me.TextEditSP.TabIndex = 9
        Me.TextEditSP.Name = "TextEditSP"
        '
        'TextEditPaqueteLabel
        '
        Me.TextEditPaqueteLabel.Location = New System.Drawing.Point(12, 316)
        Me.TextEditPaqueteLabel.Text = "Paquete"
        Me.TextEditPaqueteLabel.Name = "TextEditPaqueteLabel"
        '
        'TextEditPaquete
        '
        Me.TextEditPaquete.Location = New System.Drawing.Point(130, 312)
        Me.TextEditPaquete.Size = New System.Drawing.Size(210, 20)
        Me.TextEditPaquete.TabIndex = 10
        Me.TextEditPaquete.Name = "TextEditPaquete"
        '
        'CheckEditMultiEmpresa
        '
        Me.CheckEditMultiEmpresa.Location = New System.Drawing.Point(370, 12)
        Me.CheckEditMultiEmpresa.Size = New System.Drawing.Size(300, 20)
        Me.CheckEditMultiEmpresa.Properties.Caption = "Multiempresa"
        Me.CheckEditMultiEmpresa.TabIndex = 20
        Me.CheckEditMultiEmpresa.Name = "CheckEditMultiEmpresa"
        '
        'LicenciaLabel
        '
        Me.LicenciaLabel.Location = New System.Drawing.Point(372, 46)
        Me.LicenciaLabel.Text = "Licencia"
        Me.LicenciaLabel.Name = "LicenciaLabel"
        '
        'TextEditLicencia
        '
        Me.TextEditLicencia.Location = New System.Drawing.Point(470, 42)
        Me.TextEditLicencia.Size = New System.Drawing.Size(200, 20)
        Me.TextEditLicencia.TabIndex = 21
        Me.TextEditLicencia.Name = "TextEditLicencia"
        '
        'ProyectoLabel
        '
        Me.ProyectoLabel.Location = New System.Drawing.Point(372, 76)
        Me.ProyectoLabel.Text = "Proyecto"
        Me.ProyectoLabel.Name = "ProyectoLabel"
        '
        'ProyectosLookUpEdit1
        '
        Me.ProyectosLookUpEdit1.Location = New System.Drawing.Point(470, 72)
        Me.ProyectosLookUpEdit1.Size = New System.Drawing.Size(200, 20)
        Me.ProyectosLookUpEdit1.TabIndex = 22
        Me.ProyectosLookUpEdit1.Name = "ProyectosLookUpEdit1"
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ProyectosLookUpEdit1)
        Me.ClientPanel.Controls.Add(Me.ProyectoLabel)
        Me.ClientPanel.Controls.Add(Me.TextEditLicencia)
        Me.ClientPanel.Controls.Add(Me.LicenciaLabel)
        Me.ClientPanel.Controls.Add(Me.CheckEditMultiEmpresa)
        Me.ClientPanel.Controls.Add(Me.TextEditPaquete)
        Me.ClientPanel.Controls.Add(Me.TextEditPaqueteLabel)
        Me.ClientPanel.Controls.Add(Me.TextEditSP)
        Me.ClientPanel.Controls.Add(Me.TextEditSPLabel)
        Me.ClientPanel.Controls.Add(Me.TextEditFuncion)
        Me.ClientPanel.Controls.Add(Me.TextEditFuncionLabel)
        Me.ClientPanel.Controls.Add(Me.OrigenComboBoxEdit)
        Me.ClientPanel.Controls.Add(Me.OrigenComboBoxEditLabel)
        Me.ClientPanel.Controls.Add(Me.txtProtocolo)
        Me.ClientPanel.Controls.Add(Me.txtProtocoloLabel)
        Me.ClientPanel.Controls.Add(Me.txtPuerto)
        Me.ClientPanel.Controls.Add(Me.txtPuertoLabel)
        Me.ClientPanel.Controls.Add(Me.txtNombreServicio)
        Me.ClientPanel.Controls.Add(Me.txtNombreServicioLabel)
        Me.ClientPanel.Controls.Add(Me.DBComboBoxEdit)
        Me.ClientPanel.Controls.Add(Me.DBComboBoxEditLabel)
        Me.ClientPanel.Controls.Add(Me.txtpassword)
        Me.ClientPanel.Controls.Add(Me.txtpasswordLabel)
        Me.ClientPanel.Controls.Add(Me.txtUsuario)
        Me.ClientPanel.Controls.Add(Me.txtUsuarioLabel)
        Me.ClientPanel.Controls.Add(Me.txtservidor)
        Me.ClientPanel.Controls.Add(Me.txtservidorLabel)
        '
        'xGDC370010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(702, 480)
        Me.Name = "xGDC370010"
        Me.Text = "Conexión Mercado Norte"
        Me.ClientPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TestBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents txtservidorLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtservidor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUsuarioLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUsuario As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtpasswordLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtpassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DBComboBoxEditLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DBComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtNombreServicioLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNombreServicio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPuertoLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPuerto As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProtocoloLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtProtocolo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents OrigenComboBoxEditLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents OrigenComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TextEditFuncionLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditFuncion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditSPLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditSP As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditPaqueteLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditPaquete As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CheckEditMultiEmpresa As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LicenciaLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditLicencia As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ProyectoLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ProyectosLookUpEdit1 As DevExpress.XtraEditors.LookUpEdit
End Class
