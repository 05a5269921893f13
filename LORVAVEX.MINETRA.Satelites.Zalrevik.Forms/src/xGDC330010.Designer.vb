<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xGDC330010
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xGDC330010))
    Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
    Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.GuardarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
    Me.ImageLargeCollection = New DevExpress.Utils.ImageCollection()
    Me.MonitorLayoutControl = New DevExpress.XtraLayout.LayoutControl()
    Me.AutomaticoCheckEdit = New DevExpress.XtraEditors.CheckEdit()
    Me.EndDateDateEdit = New DevExpress.XtraEditors.DateEdit()
    Me.StartDateDateEdit = New DevExpress.XtraEditors.DateEdit()
    Me.HoraTimeEdit = New DevExpress.XtraEditors.TimeEdit()
    Me.DiasSpinEdit = New DevExpress.XtraEditors.SpinEdit()
    Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.Dias = New DevExpress.XtraLayout.LayoutControlItem()
    Me.TabPane1 = New DevExpress.XtraBars.Navigation.TabPane()
    Me.TabNavigationPage1 = New DevExpress.XtraBars.Navigation.TabNavigationPage()
    Me.TabNavigationPage2 = New DevExpress.XtraBars.Navigation.TabNavigationPage()
    Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
    Me.WindowConSimpleButton = New DevExpress.XtraEditors.SimpleButton()
    Me.ConexionSimpleButton = New DevExpress.XtraEditors.SimpleButton()
    Me.URLTextEdit = New DevExpress.XtraEditors.TextEdit()
    Me.OptionTextEdit = New DevExpress.XtraEditors.TextEdit()
    Me.SINGTextEdit = New DevExpress.XtraEditors.TextEdit()
    Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
    Me.UserNameTextEdit = New DevExpress.XtraEditors.TextEdit()
    Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
    Me.MessageSplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WinForms.GeneralWaitForm), True, True)
    CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ClientPanel.SuspendLayout()
    CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ImageLargeCollection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.MonitorLayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.MonitorLayoutControl.SuspendLayout()
    CType(Me.AutomaticoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EndDateDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EndDateDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StartDateDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StartDateDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.HoraTimeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DiasSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Dias, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TabPane1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPane1.SuspendLayout()
    Me.TabNavigationPage1.SuspendLayout()
    Me.TabNavigationPage2.SuspendLayout()
    CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutControl1.SuspendLayout()
    CType(Me.URLTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.OptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SINGTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.UserNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'RibbonControl
    '
    Me.RibbonControl.ExpandCollapseItem.Id = 0
    Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.GuardarBarButtonItem})
    Me.RibbonControl.LargeImages = Me.ImageLargeCollection
    Me.RibbonControl.MaxItemId = 10
    Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
    Me.RibbonControl.Size = New System.Drawing.Size(333, 130)
    Me.RibbonControl.Toolbar.ShowCustomizeItem = False
    '
    'ClientPanel
    '
    Me.ClientPanel.Controls.Add(Me.TabPane1)
    Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
    Me.ClientPanel.Size = New System.Drawing.Size(333, 255)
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
    'MonitorLayoutControl
    '
    Me.MonitorLayoutControl.Controls.Add(Me.AutomaticoCheckEdit)
    Me.MonitorLayoutControl.Controls.Add(Me.EndDateDateEdit)
    Me.MonitorLayoutControl.Controls.Add(Me.StartDateDateEdit)
    Me.MonitorLayoutControl.Controls.Add(Me.HoraTimeEdit)
    Me.MonitorLayoutControl.Controls.Add(Me.DiasSpinEdit)
    Me.MonitorLayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.MonitorLayoutControl.Location = New System.Drawing.Point(0, 0)
    Me.MonitorLayoutControl.Name = "MonitorLayoutControl"
    Me.MonitorLayoutControl.OptionsView.UseDefaultDragAndDropRendering = False
    Me.MonitorLayoutControl.Root = Me.LayoutControlGroup1
    Me.MonitorLayoutControl.Size = New System.Drawing.Size(333, 228)
    Me.MonitorLayoutControl.TabIndex = 0
    Me.MonitorLayoutControl.Text = "LayoutControl1"
    '
    'AutomaticoCheckEdit
    '
    Me.AutomaticoCheckEdit.Location = New System.Drawing.Point(12, 84)
    Me.AutomaticoCheckEdit.MenuManager = Me.RibbonControl
    Me.AutomaticoCheckEdit.Name = "AutomaticoCheckEdit"
    Me.AutomaticoCheckEdit.Properties.Caption = "Automático"
    Me.AutomaticoCheckEdit.Size = New System.Drawing.Size(309, 19)
    Me.AutomaticoCheckEdit.StyleController = Me.MonitorLayoutControl
    Me.AutomaticoCheckEdit.TabIndex = 9
    '
    'EndDateDateEdit
    '
    Me.EndDateDateEdit.EditValue = Nothing
    Me.EndDateDateEdit.Location = New System.Drawing.Point(93, 60)
    Me.EndDateDateEdit.MenuManager = Me.RibbonControl
    Me.EndDateDateEdit.Name = "EndDateDateEdit"
    Me.EndDateDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.EndDateDateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.EndDateDateEdit.Size = New System.Drawing.Size(228, 20)
    Me.EndDateDateEdit.StyleController = Me.MonitorLayoutControl
    Me.EndDateDateEdit.TabIndex = 8
    '
    'StartDateDateEdit
    '
    Me.StartDateDateEdit.EditValue = Nothing
    Me.StartDateDateEdit.Location = New System.Drawing.Point(93, 36)
    Me.StartDateDateEdit.MenuManager = Me.RibbonControl
    Me.StartDateDateEdit.Name = "StartDateDateEdit"
    Me.StartDateDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.StartDateDateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.StartDateDateEdit.Size = New System.Drawing.Size(228, 20)
    Me.StartDateDateEdit.StyleController = Me.MonitorLayoutControl
    Me.StartDateDateEdit.TabIndex = 7
    '
    'HoraTimeEdit
    '
    Me.HoraTimeEdit.EditValue = New Date(2018, 12, 18, 0, 0, 0, 0)
    Me.HoraTimeEdit.Location = New System.Drawing.Point(93, 12)
    Me.HoraTimeEdit.MenuManager = Me.RibbonControl
    Me.HoraTimeEdit.Name = "HoraTimeEdit"
    Me.HoraTimeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.HoraTimeEdit.Size = New System.Drawing.Size(228, 20)
    Me.HoraTimeEdit.StyleController = Me.MonitorLayoutControl
    Me.HoraTimeEdit.TabIndex = 6
    '
    'DiasSpinEdit
    '
    Me.DiasSpinEdit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.DiasSpinEdit.Location = New System.Drawing.Point(93, 107)
    Me.DiasSpinEdit.MenuManager = Me.RibbonControl
    Me.DiasSpinEdit.Name = "DiasSpinEdit"
    Me.DiasSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.DiasSpinEdit.Properties.DisplayFormat.FormatString = "C"
    Me.DiasSpinEdit.Properties.IsFloatValue = False
    Me.DiasSpinEdit.Properties.Mask.EditMask = "N00"
    Me.DiasSpinEdit.Size = New System.Drawing.Size(228, 20)
    Me.DiasSpinEdit.StyleController = Me.MonitorLayoutControl
    Me.DiasSpinEdit.TabIndex = 4
    '
    'LayoutControlGroup1
    '
    Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.LayoutControlGroup1.GroupBordersVisible = False
    Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem1, Me.LayoutControlItem2, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.Dias})
    Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
    Me.LayoutControlGroup1.Size = New System.Drawing.Size(333, 228)
    Me.LayoutControlGroup1.TextVisible = False
    '
    'EmptySpaceItem1
    '
    Me.EmptySpaceItem1.AllowHotTrack = False
    Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 119)
    Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
    Me.EmptySpaceItem1.Size = New System.Drawing.Size(313, 89)
    Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
    '
    'LayoutControlItem2
    '
    Me.LayoutControlItem2.Control = Me.HoraTimeEdit
    Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlItem2.Name = "LayoutControlItem2"
    Me.LayoutControlItem2.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem2.Text = "Hora diaria"
    Me.LayoutControlItem2.TextSize = New System.Drawing.Size(78, 13)
    Me.LayoutControlItem2.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInCustomization
    '
    'LayoutControlItem6
    '
    Me.LayoutControlItem6.Control = Me.StartDateDateEdit
    Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 24)
    Me.LayoutControlItem6.Name = "LayoutControlItem6"
    Me.LayoutControlItem6.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem6.Text = "Fecha Inicial"
    Me.LayoutControlItem6.TextSize = New System.Drawing.Size(78, 13)
    '
    'LayoutControlItem7
    '
    Me.LayoutControlItem7.Control = Me.EndDateDateEdit
    Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 48)
    Me.LayoutControlItem7.Name = "LayoutControlItem7"
    Me.LayoutControlItem7.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem7.Text = "Fecha Final"
    Me.LayoutControlItem7.TextSize = New System.Drawing.Size(78, 13)
    '
    'LayoutControlItem8
    '
    Me.LayoutControlItem8.Control = Me.AutomaticoCheckEdit
    Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 72)
    Me.LayoutControlItem8.Name = "LayoutControlItem8"
    Me.LayoutControlItem8.Size = New System.Drawing.Size(313, 23)
    Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem8.TextVisible = False
    '
    'Dias
    '
    Me.Dias.Control = Me.DiasSpinEdit
    Me.Dias.Enabled = False
    Me.Dias.Location = New System.Drawing.Point(0, 95)
    Me.Dias.Name = "Dias"
    Me.Dias.Size = New System.Drawing.Size(313, 24)
    Me.Dias.Text = "Dias a verificar: "
    Me.Dias.TextSize = New System.Drawing.Size(78, 13)
    '
    'TabPane1
    '
    Me.TabPane1.AllowCollapse = DevExpress.Utils.DefaultBoolean.[Default]
    Me.TabPane1.Controls.Add(Me.TabNavigationPage1)
    Me.TabPane1.Controls.Add(Me.TabNavigationPage2)
    Me.TabPane1.Cursor = System.Windows.Forms.Cursors.Default
    Me.TabPane1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TabPane1.Location = New System.Drawing.Point(0, 0)
    Me.TabPane1.Name = "TabPane1"
    Me.TabPane1.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.TabNavigationPage2, Me.TabNavigationPage1})
    Me.TabPane1.RegularSize = New System.Drawing.Size(333, 255)
    Me.TabPane1.SelectedPage = Me.TabNavigationPage2
    Me.TabPane1.Size = New System.Drawing.Size(333, 255)
    Me.TabPane1.TabIndex = 1
    Me.TabPane1.Text = "Monitor"
    '
    'TabNavigationPage1
    '
    Me.TabNavigationPage1.Caption = "Monitor"
    Me.TabNavigationPage1.Controls.Add(Me.MonitorLayoutControl)
    Me.TabNavigationPage1.Name = "TabNavigationPage1"
    Me.TabNavigationPage1.Size = New System.Drawing.Size(333, 228)
    '
    'TabNavigationPage2
    '
    Me.TabNavigationPage2.Caption = "Web Service"
    Me.TabNavigationPage2.Controls.Add(Me.LayoutControl1)
    Me.TabNavigationPage2.Name = "TabNavigationPage2"
    Me.TabNavigationPage2.Size = New System.Drawing.Size(333, 228)
    '
    'LayoutControl1
    '
    Me.LayoutControl1.Controls.Add(Me.WindowConSimpleButton)
    Me.LayoutControl1.Controls.Add(Me.ConexionSimpleButton)
    Me.LayoutControl1.Controls.Add(Me.URLTextEdit)
    Me.LayoutControl1.Controls.Add(Me.OptionTextEdit)
    Me.LayoutControl1.Controls.Add(Me.SINGTextEdit)
    Me.LayoutControl1.Controls.Add(Me.PasswordTextEdit)
    Me.LayoutControl1.Controls.Add(Me.UserNameTextEdit)
    Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControl1.Name = "LayoutControl1"
    Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(347, 101, 650, 400))
    Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
    Me.LayoutControl1.Root = Me.LayoutControlGroup2
    Me.LayoutControl1.Size = New System.Drawing.Size(333, 228)
    Me.LayoutControl1.TabIndex = 0
    Me.LayoutControl1.Text = "LayoutControl1"
    '
    'WindowConSimpleButton
    '
    Me.WindowConSimpleButton.Location = New System.Drawing.Point(12, 108)
    Me.WindowConSimpleButton.Name = "WindowConSimpleButton"
    Me.WindowConSimpleButton.Size = New System.Drawing.Size(309, 22)
    Me.WindowConSimpleButton.StyleController = Me.LayoutControl1
    Me.WindowConSimpleButton.TabIndex = 11
    Me.WindowConSimpleButton.Text = "Conectar Via Referencia"
    Me.WindowConSimpleButton.Visible = False
    '
    'ConexionSimpleButton
    '
    Me.ConexionSimpleButton.Location = New System.Drawing.Point(12, 134)
    Me.ConexionSimpleButton.Name = "ConexionSimpleButton"
    Me.ConexionSimpleButton.Size = New System.Drawing.Size(309, 22)
    Me.ConexionSimpleButton.StyleController = Me.LayoutControl1
    Me.ConexionSimpleButton.TabIndex = 10
    Me.ConexionSimpleButton.Text = "Conectar Via Servicio"
    '
    'URLTextEdit
    '
    Me.URLTextEdit.Location = New System.Drawing.Point(61, 12)
    Me.URLTextEdit.MenuManager = Me.RibbonControl
    Me.URLTextEdit.Name = "URLTextEdit"
    Me.URLTextEdit.Size = New System.Drawing.Size(260, 20)
    Me.URLTextEdit.StyleController = Me.LayoutControl1
    Me.URLTextEdit.TabIndex = 8
    '
    'OptionTextEdit
    '
    Me.OptionTextEdit.Location = New System.Drawing.Point(61, 84)
    Me.OptionTextEdit.MenuManager = Me.RibbonControl
    Me.OptionTextEdit.Name = "OptionTextEdit"
    Me.OptionTextEdit.Size = New System.Drawing.Size(260, 20)
    Me.OptionTextEdit.StyleController = Me.LayoutControl1
    Me.OptionTextEdit.TabIndex = 7
    '
    'SINGTextEdit
    '
    Me.SINGTextEdit.Location = New System.Drawing.Point(61, 60)
    Me.SINGTextEdit.MenuManager = Me.RibbonControl
    Me.SINGTextEdit.Name = "SINGTextEdit"
    Me.SINGTextEdit.Size = New System.Drawing.Size(260, 20)
    Me.SINGTextEdit.StyleController = Me.LayoutControl1
    Me.SINGTextEdit.TabIndex = 6
    '
    'PasswordTextEdit
    '
    Me.PasswordTextEdit.Location = New System.Drawing.Point(83, 60)
    Me.PasswordTextEdit.MenuManager = Me.RibbonControl
    Me.PasswordTextEdit.Name = "PasswordTextEdit"
    Me.PasswordTextEdit.Size = New System.Drawing.Size(238, 20)
    Me.PasswordTextEdit.StyleController = Me.LayoutControl1
    Me.PasswordTextEdit.TabIndex = 5
    '
    'UserNameTextEdit
    '
    Me.UserNameTextEdit.Location = New System.Drawing.Point(61, 36)
    Me.UserNameTextEdit.MenuManager = Me.RibbonControl
    Me.UserNameTextEdit.Name = "UserNameTextEdit"
    Me.UserNameTextEdit.Size = New System.Drawing.Size(260, 20)
    Me.UserNameTextEdit.StyleController = Me.LayoutControl1
    Me.UserNameTextEdit.TabIndex = 4
    '
    'LayoutControlItem3
    '
    Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.LayoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
    Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
    Me.LayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem3.Control = Me.PasswordTextEdit
    Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 48)
    Me.LayoutControlItem3.Name = "LayoutControlItem3"
    Me.LayoutControlItem3.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem3.Text = "Contraseña:"
    Me.LayoutControlItem3.TextSize = New System.Drawing.Size(68, 13)
    '
    'LayoutControlGroup2
    '
    Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.LayoutControlGroup2.GroupBordersVisible = False
    Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.EmptySpaceItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem9, Me.LayoutControlItem11, Me.LayoutControlItem12})
    Me.LayoutControlGroup2.Name = "Root"
    Me.LayoutControlGroup2.Size = New System.Drawing.Size(333, 228)
    Me.LayoutControlGroup2.TextVisible = False
    '
    'LayoutControlItem1
    '
    Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.LayoutControlItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
    Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
    Me.LayoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem1.Control = Me.UserNameTextEdit
    Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 24)
    Me.LayoutControlItem1.Name = "LayoutControlItem1"
    Me.LayoutControlItem1.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem1.Text = "Usuario:"
    Me.LayoutControlItem1.TextSize = New System.Drawing.Size(46, 13)
    '
    'EmptySpaceItem2
    '
    Me.EmptySpaceItem2.AllowHotTrack = False
    Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 172)
    Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
    Me.EmptySpaceItem2.Size = New System.Drawing.Size(313, 36)
    Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
    '
    'LayoutControlItem4
    '
    Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.LayoutControlItem4.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
    Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
    Me.LayoutControlItem4.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem4.Control = Me.SINGTextEdit
    Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 72)
    Me.LayoutControlItem4.Name = "LayoutControlItem4"
    Me.LayoutControlItem4.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem4.Text = "SING:"
    Me.LayoutControlItem4.TextSize = New System.Drawing.Size(46, 13)
    '
    'LayoutControlItem5
    '
    Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.LayoutControlItem5.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
    Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
    Me.LayoutControlItem5.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem5.Control = Me.OptionTextEdit
    Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 96)
    Me.LayoutControlItem5.Name = "LayoutControlItem5"
    Me.LayoutControlItem5.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem5.Text = "OPTION:"
    Me.LayoutControlItem5.TextSize = New System.Drawing.Size(46, 13)
    '
    'LayoutControlItem9
    '
    Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.LayoutControlItem9.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
    Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
    Me.LayoutControlItem9.AppearanceItemCaption.Options.UseForeColor = True
    Me.LayoutControlItem9.Control = Me.URLTextEdit
    Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
    Me.LayoutControlItem9.Name = "LayoutControlItem9"
    Me.LayoutControlItem9.Size = New System.Drawing.Size(313, 24)
    Me.LayoutControlItem9.Text = "URL"
    Me.LayoutControlItem9.TextSize = New System.Drawing.Size(46, 13)
    '
    'LayoutControlItem11
    '
    Me.LayoutControlItem11.Control = Me.ConexionSimpleButton
    Me.LayoutControlItem11.CustomizationFormText = "Servicio"
    Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 146)
    Me.LayoutControlItem11.Name = "LayoutControlItem11"
    Me.LayoutControlItem11.Size = New System.Drawing.Size(313, 26)
    Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem11.TextVisible = False
    Me.LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    '
    'LayoutControlItem12
    '
    Me.LayoutControlItem12.Control = Me.WindowConSimpleButton
    Me.LayoutControlItem12.CustomizationFormText = "Referencia"
    Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 120)
    Me.LayoutControlItem12.Name = "LayoutControlItem12"
    Me.LayoutControlItem12.Size = New System.Drawing.Size(313, 26)
    Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
    Me.LayoutControlItem12.TextVisible = False
    Me.LayoutControlItem12.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    '
    'MessageSplashScreenManager
    '
    Me.MessageSplashScreenManager.ClosingDelay = 500
    '
    'xGDC330010
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(333, 416)
    Me.DescripcionFormulario = "Formulario que permite realizar la configuración del enlace al webservice de Boreal."
    Me.FechaCreacionFormulario = New Date(2019, 5, 15, 18, 3, 26, 0)
    Me.IsMdiContainer = True
    Me.KeyPreview = True
    Me.Name = "xGDC330010"
    Me.ProgramadorAutor = "Mario Ruiz Vega"
    Me.Text = "xGDC120010"
    Me.Controls.SetChildIndex(Me.RibbonControl, 0)
    Me.Controls.SetChildIndex(Me.ClientPanel, 0)
    CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ClientPanel.ResumeLayout(False)
    CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ImageLargeCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.MonitorLayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.MonitorLayoutControl.ResumeLayout(False)
    CType(Me.AutomaticoCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EndDateDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EndDateDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StartDateDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StartDateDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.HoraTimeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DiasSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Dias, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TabPane1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPane1.ResumeLayout(False)
    Me.TabNavigationPage1.ResumeLayout(False)
    Me.TabNavigationPage2.ResumeLayout(False)
    CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutControl1.ResumeLayout(False)
    CType(Me.URLTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.OptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.SINGTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PasswordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.UserNameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents GuardarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageLargeCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents MonitorLayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DiasSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents Dias As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents HoraTimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TabPane1 As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents TabNavigationPage1 As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents TabNavigationPage2 As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents OptionTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SINGTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PasswordTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents UserNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EndDateDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents StartDateDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AutomaticoCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents URLTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MessageSplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents ConexionSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents WindowConSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
End Class
