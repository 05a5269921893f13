<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportConfigurationForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportConfigurationForm))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.GuardarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ImageLargeCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.txtservidor = New DevExpress.XtraEditors.TextEdit()
        Me.txtPuerto = New DevExpress.XtraEditors.TextEdit()
        Me.txtNombreServicio = New DevExpress.XtraEditors.TextEdit()
        Me.txtDB = New DevExpress.XtraEditors.TextEdit()
        Me.txtpassword = New DevExpress.XtraEditors.TextEdit()
        Me.cmbProtocolo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.EmitidosTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RecibidosTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.RecibosTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TestConnectionSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.ValidateLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ConnectioLayoutControlGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.Root1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.HostLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PortLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ServiceNameLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.UserLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PasswordLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtProtocolo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImportLayoutControlGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.Root2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.HostLayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PortLayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ServiceNameLayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageLargeCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.txtservidor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPuerto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNombreServicio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtpassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProtocolo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmitidosTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecibidosTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecibosTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidateLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectioLayoutControlGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HostLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PortLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServiceNameLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProtocolo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportLayoutControlGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HostLayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PortLayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServiceNameLayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.GuardarBarButtonItem})
        Me.RibbonControl.LargeImages = Me.ImageLargeCollection
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(445, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(445, 418)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "1412975925_Revert.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Configuración"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.GuardarBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'GuardarBarButtonItem
        '
        Me.GuardarBarButtonItem.Caption = "Guardar"
        Me.GuardarBarButtonItem.Id = 9
        Me.GuardarBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.GuardarBarButtonItem.Name = "GuardarBarButtonItem"
        '
        'ImageLargeCollection
        '
        Me.ImageLargeCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageLargeCollection.ImageStream = CType(resources.GetObject("ImageLargeCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageLargeCollection.Images.SetKeyName(0, "Ribbon_Save_32x32.png")
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.txtservidor)
        Me.LayoutControl1.Controls.Add(Me.txtPuerto)
        Me.LayoutControl1.Controls.Add(Me.txtNombreServicio)
        Me.LayoutControl1.Controls.Add(Me.txtDB)
        Me.LayoutControl1.Controls.Add(Me.txtpassword)
        Me.LayoutControl1.Controls.Add(Me.cmbProtocolo)
        Me.LayoutControl1.Controls.Add(Me.EmitidosTextEdit)
        Me.LayoutControl1.Controls.Add(Me.RecibidosTextEdit)
        Me.LayoutControl1.Controls.Add(Me.RecibosTextEdit)
        Me.LayoutControl1.Controls.Add(Me.TestConnectionSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.SimpleButton1)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ValidateLayoutControlItem})
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(568, 305, 650, 400))
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(445, 418)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'txtservidor
        '
        Me.txtservidor.Location = New System.Drawing.Point(149, 52)
        Me.txtservidor.Name = "txtservidor"
        Me.txtservidor.Size = New System.Drawing.Size(262, 20)
        Me.txtservidor.StyleController = Me.LayoutControl1
        Me.txtservidor.TabIndex = 4
        '
        'txtPuerto
        '
        Me.txtPuerto.Location = New System.Drawing.Point(149, 100)
        Me.txtPuerto.Name = "txtPuerto"
        Me.txtPuerto.Size = New System.Drawing.Size(262, 20)
        Me.txtPuerto.StyleController = Me.LayoutControl1
        Me.txtPuerto.TabIndex = 6
        '
        'txtNombreServicio
        '
        Me.txtNombreServicio.Location = New System.Drawing.Point(149, 124)
        Me.txtNombreServicio.Name = "txtNombreServicio"
        Me.txtNombreServicio.Size = New System.Drawing.Size(262, 20)
        Me.txtNombreServicio.StyleController = Me.LayoutControl1
        Me.txtNombreServicio.TabIndex = 7
        '
        'txtDB
        '
        Me.txtDB.Location = New System.Drawing.Point(149, 148)
        Me.txtDB.Name = "txtDB"
        Me.txtDB.Size = New System.Drawing.Size(262, 20)
        Me.txtDB.StyleController = Me.LayoutControl1
        Me.txtDB.TabIndex = 8
        '
        'txtpassword
        '
        Me.txtpassword.Location = New System.Drawing.Point(149, 172)
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpassword.Size = New System.Drawing.Size(262, 20)
        Me.txtpassword.StyleController = Me.LayoutControl1
        Me.txtpassword.TabIndex = 9
        '
        'cmbProtocolo
        '
        Me.cmbProtocolo.Location = New System.Drawing.Point(149, 76)
        Me.cmbProtocolo.Name = "cmbProtocolo"
        Me.cmbProtocolo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProtocolo.Properties.Items.AddRange(New Object() {"TCP", "TCPS", "SDP"})
        Me.cmbProtocolo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbProtocolo.Size = New System.Drawing.Size(262, 20)
        Me.cmbProtocolo.StyleController = Me.LayoutControl1
        Me.cmbProtocolo.TabIndex = 5
        '
        'EmitidosTextEdit
        '
        Me.EmitidosTextEdit.Location = New System.Drawing.Point(149, 284)
        Me.EmitidosTextEdit.Name = "EmitidosTextEdit"
        Me.EmitidosTextEdit.Size = New System.Drawing.Size(262, 20)
        Me.EmitidosTextEdit.StyleController = Me.LayoutControl1
        Me.EmitidosTextEdit.TabIndex = 4
        '
        'RecibidosTextEdit
        '
        Me.RecibidosTextEdit.Location = New System.Drawing.Point(149, 308)
        Me.RecibidosTextEdit.Name = "RecibidosTextEdit"
        Me.RecibidosTextEdit.Size = New System.Drawing.Size(262, 20)
        Me.RecibidosTextEdit.StyleController = Me.LayoutControl1
        Me.RecibidosTextEdit.TabIndex = 6
        '
        'RecibosTextEdit
        '
        Me.RecibosTextEdit.Location = New System.Drawing.Point(149, 332)
        Me.RecibosTextEdit.Name = "RecibosTextEdit"
        Me.RecibosTextEdit.Size = New System.Drawing.Size(262, 20)
        Me.RecibosTextEdit.StyleController = Me.LayoutControl1
        Me.RecibosTextEdit.TabIndex = 7
        '
        'TestConnectionSimpleButton
        '
        Me.TestConnectionSimpleButton.Location = New System.Drawing.Point(24, 206)
        Me.TestConnectionSimpleButton.Name = "TestConnectionSimpleButton"
        Me.TestConnectionSimpleButton.Size = New System.Drawing.Size(397, 22)
        Me.TestConnectionSimpleButton.StyleController = Me.LayoutControl1
        Me.TestConnectionSimpleButton.TabIndex = 10
        Me.TestConnectionSimpleButton.Text = "Probar Conexion"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(24, 366)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(380, 22)
        Me.SimpleButton1.StyleController = Me.LayoutControl1
        Me.SimpleButton1.TabIndex = 11
        Me.SimpleButton1.Text = "Validar"
        '
        'ValidateLayoutControlItem
        '
        Me.ValidateLayoutControlItem.Control = Me.SimpleButton1
        Me.ValidateLayoutControlItem.Location = New System.Drawing.Point(0, 92)
        Me.ValidateLayoutControlItem.Name = "ValidateLayoutControlItem"
        Me.ValidateLayoutControlItem.Size = New System.Drawing.Size(384, 26)
        Me.ValidateLayoutControlItem.TextSize = New System.Drawing.Size(0, 0)
        Me.ValidateLayoutControlItem.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlGroup1.CustomizationFormText = "gghghh"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ConnectioLayoutControlGroup, Me.ImportLayoutControlGroup, Me.EmptySpaceItem2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(445, 418)
        Me.LayoutControlGroup1.Text = "asdasda"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'ConnectioLayoutControlGroup
        '
        Me.ConnectioLayoutControlGroup.CustomizationFormText = "Parámetros de conexión:"
        Me.ConnectioLayoutControlGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.Root1, Me.LayoutControlItem1})
        Me.ConnectioLayoutControlGroup.Location = New System.Drawing.Point(0, 0)
        Me.ConnectioLayoutControlGroup.Name = "ConnectioLayoutControlGroup"
        Me.ConnectioLayoutControlGroup.Size = New System.Drawing.Size(425, 232)
        Me.ConnectioLayoutControlGroup.Text = "Parámetros de conexión:"
        '
        'Root1
        '
        Me.Root1.CustomizationFormText = "Root"
        Me.Root1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root1.GroupBordersVisible = False
        Me.Root1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.HostLayoutControlItem, Me.PortLayoutControlItem, Me.ServiceNameLayoutControlItem, Me.UserLayoutControlItem, Me.PasswordLayoutControlItem, Me.txtProtocolo})
        Me.Root1.Location = New System.Drawing.Point(0, 0)
        Me.Root1.Name = "Root1"
        Me.Root1.Size = New System.Drawing.Size(401, 164)
        Me.Root1.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root1.Text = "Root"
        Me.Root1.TextVisible = False
        '
        'HostLayoutControlItem
        '
        Me.HostLayoutControlItem.Control = Me.txtservidor
        Me.HostLayoutControlItem.CustomizationFormText = "Servidor:"
        Me.HostLayoutControlItem.Location = New System.Drawing.Point(0, 0)
        Me.HostLayoutControlItem.Name = "HostLayoutControlItem"
        Me.HostLayoutControlItem.Size = New System.Drawing.Size(381, 24)
        Me.HostLayoutControlItem.Text = "Servidor:"
        Me.HostLayoutControlItem.TextSize = New System.Drawing.Size(112, 13)
        '
        'PortLayoutControlItem
        '
        Me.PortLayoutControlItem.Control = Me.txtPuerto
        Me.PortLayoutControlItem.CustomizationFormText = "Puerto:"
        Me.PortLayoutControlItem.Location = New System.Drawing.Point(0, 48)
        Me.PortLayoutControlItem.Name = "PortLayoutControlItem"
        Me.PortLayoutControlItem.Size = New System.Drawing.Size(381, 24)
        Me.PortLayoutControlItem.Text = "Puerto:"
        Me.PortLayoutControlItem.TextSize = New System.Drawing.Size(112, 13)
        '
        'ServiceNameLayoutControlItem
        '
        Me.ServiceNameLayoutControlItem.Control = Me.txtNombreServicio
        Me.ServiceNameLayoutControlItem.CustomizationFormText = "SID/Nombre de servicio"
        Me.ServiceNameLayoutControlItem.Location = New System.Drawing.Point(0, 72)
        Me.ServiceNameLayoutControlItem.Name = "ServiceNameLayoutControlItem"
        Me.ServiceNameLayoutControlItem.Size = New System.Drawing.Size(381, 24)
        Me.ServiceNameLayoutControlItem.Text = "SID/Nombre de servicio"
        Me.ServiceNameLayoutControlItem.TextSize = New System.Drawing.Size(112, 13)
        '
        'UserLayoutControlItem
        '
        Me.UserLayoutControlItem.Control = Me.txtDB
        Me.UserLayoutControlItem.CustomizationFormText = "Usuario Id:"
        Me.UserLayoutControlItem.Location = New System.Drawing.Point(0, 96)
        Me.UserLayoutControlItem.Name = "UserLayoutControlItem"
        Me.UserLayoutControlItem.Size = New System.Drawing.Size(381, 24)
        Me.UserLayoutControlItem.Text = "Usuario Id:"
        Me.UserLayoutControlItem.TextSize = New System.Drawing.Size(112, 13)
        '
        'PasswordLayoutControlItem
        '
        Me.PasswordLayoutControlItem.Control = Me.txtpassword
        Me.PasswordLayoutControlItem.CustomizationFormText = "Contraseña"
        Me.PasswordLayoutControlItem.Location = New System.Drawing.Point(0, 120)
        Me.PasswordLayoutControlItem.Name = "PasswordLayoutControlItem"
        Me.PasswordLayoutControlItem.Size = New System.Drawing.Size(381, 24)
        Me.PasswordLayoutControlItem.Text = "Contraseña"
        Me.PasswordLayoutControlItem.TextSize = New System.Drawing.Size(112, 13)
        '
        'txtProtocolo
        '
        Me.txtProtocolo.Control = Me.cmbProtocolo
        Me.txtProtocolo.CustomizationFormText = "Protocolo:"
        Me.txtProtocolo.Location = New System.Drawing.Point(0, 24)
        Me.txtProtocolo.Name = "txtProtocolo"
        Me.txtProtocolo.Size = New System.Drawing.Size(381, 24)
        Me.txtProtocolo.Text = "Protocolo:"
        Me.txtProtocolo.TextSize = New System.Drawing.Size(112, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TestConnectionSimpleButton
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 164)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(401, 26)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'ImportLayoutControlGroup
        '
        Me.ImportLayoutControlGroup.CustomizationFormText = "Parámetros de importación:"
        Me.ImportLayoutControlGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.Root2})
        Me.ImportLayoutControlGroup.Location = New System.Drawing.Point(0, 232)
        Me.ImportLayoutControlGroup.Name = "ImportLayoutControlGroup"
        Me.ImportLayoutControlGroup.Size = New System.Drawing.Size(425, 134)
        Me.ImportLayoutControlGroup.Text = "Parámetros de importación:"
        '
        'Root2
        '
        Me.Root2.CustomizationFormText = "Root"
        Me.Root2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root2.GroupBordersVisible = False
        Me.Root2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.HostLayoutControlItem1, Me.PortLayoutControlItem1, Me.ServiceNameLayoutControlItem1})
        Me.Root2.Location = New System.Drawing.Point(0, 0)
        Me.Root2.Name = "Root2"
        Me.Root2.Size = New System.Drawing.Size(401, 92)
        Me.Root2.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root2.Text = "Root"
        Me.Root2.TextVisible = False
        '
        'HostLayoutControlItem1
        '
        Me.HostLayoutControlItem1.Control = Me.EmitidosTextEdit
        Me.HostLayoutControlItem1.CustomizationFormText = "Emitidos:"
        Me.HostLayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.HostLayoutControlItem1.Name = "HostLayoutControlItem1"
        Me.HostLayoutControlItem1.Size = New System.Drawing.Size(381, 24)
        Me.HostLayoutControlItem1.Text = "Emitidos:"
        Me.HostLayoutControlItem1.TextSize = New System.Drawing.Size(112, 13)
        '
        'PortLayoutControlItem1
        '
        Me.PortLayoutControlItem1.Control = Me.RecibidosTextEdit
        Me.PortLayoutControlItem1.CustomizationFormText = "Recibidos:"
        Me.PortLayoutControlItem1.Location = New System.Drawing.Point(0, 24)
        Me.PortLayoutControlItem1.Name = "PortLayoutControlItem1"
        Me.PortLayoutControlItem1.Size = New System.Drawing.Size(381, 24)
        Me.PortLayoutControlItem1.Text = "Recibidos:"
        Me.PortLayoutControlItem1.TextSize = New System.Drawing.Size(112, 13)
        '
        'ServiceNameLayoutControlItem1
        '
        Me.ServiceNameLayoutControlItem1.Control = Me.RecibosTextEdit
        Me.ServiceNameLayoutControlItem1.CustomizationFormText = "Recibos:"
        Me.ServiceNameLayoutControlItem1.Location = New System.Drawing.Point(0, 48)
        Me.ServiceNameLayoutControlItem1.Name = "ServiceNameLayoutControlItem1"
        Me.ServiceNameLayoutControlItem1.Size = New System.Drawing.Size(381, 24)
        Me.ServiceNameLayoutControlItem1.Text = "Recibos:"
        Me.ServiceNameLayoutControlItem1.TextSize = New System.Drawing.Size(112, 13)
        Me.ServiceNameLayoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 366)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(425, 32)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'ImportConfigurationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 579)
        Me.IsMdiContainer = True
        Me.Name = "xGDC400010"
        Me.Text = "Configuración de Importación"
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageLargeCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.txtservidor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPuerto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNombreServicio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtpassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProtocolo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmitidosTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecibidosTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecibosTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidateLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectioLayoutControlGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HostLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PortLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServiceNameLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProtocolo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportLayoutControlGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HostLayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PortLayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServiceNameLayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GuardarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageLargeCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ConnectioLayoutControlGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ImportLayoutControlGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents txtservidor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPuerto As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtNombreServicio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDB As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtpassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbProtocolo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Root1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents HostLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PortLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ServiceNameLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents UserLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PasswordLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtProtocolo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmitidosTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RecibidosTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RecibosTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TestConnectionSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Root2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents HostLayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PortLayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ServiceNameLayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ValidateLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
End Class
