Imports DevExpress.Utils

Namespace Controls

    ''' <summary>
    ''' A small "please wait" panel laid over a form: a caption and a description, placed at the top of
    ''' the form (left, centred or right after the alignment given) and kept in front while shown.
    ''' Its methods may be called from any thread; they run on the owner's UI thread.
    ''' </summary>
    Public Class CTRL_LoadingSplash
        Inherits UserControl

        ''' <summary>The looks the callers choose; all of them show the same plain panel here.</summary>
        Public Enum eLoadingType
            ''' <summary>
            ''' The value chosen here is only kept in LoadingType; nothing in this class branches on
            ''' it.
            ''' </summary>
            [Default]
            Normal
            External
            OnlyImage
            OnlyWheel
            SplashScreen
            Windows8
            eCard
        End Enum

        ''' <summary>
        ''' The control the panel is added to on the first Show; its client area is used by Place
        ''' and its thread by OnOwnerThread.
        ''' </summary>
        Private ReadOnly _owner As Control
        Private ReadOnly _alignment As HorzAlignment
        Private ReadOnly _caption As New Label With {.Dock = DockStyle.Top, .Height = 22, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly _description As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public ReadOnly Property LoadingType As eLoadingType

        Public Sub New(owner As Control, Optional loadingType As eLoadingType = eLoadingType.Default, Optional alignment As HorzAlignment = HorzAlignment.Default)
            _owner = owner
            Me.LoadingType = loadingType
            _alignment = alignment
            Size = New Size(300, 64)
            BorderStyle = BorderStyle.FixedSingle
            BackColor = SystemColors.Info
            ' The Fill label is added before the Top label, so the caption is docked first along
            ' the top and the description fills only the space left below it.
            Controls.Add(_description)
            Controls.Add(_caption)
            _caption.Text = "Por favor, espere un momento..."
            ' The panel stays hidden until Show, which is also when it joins the owner's controls.
            MyBase.Visible = False
        End Sub

        ''' <summary>
        ''' The panel is added to the owner only on the first call, because Parent is still Nothing
        ''' then. Later calls place it again, so a resized owner is followed. Refresh paints at
        ''' once, even when the UI thread moves straight on to other work.
        ''' </summary>
        Public Shadows Sub Show()
            OnOwnerThread(Sub()
                              If Parent Is Nothing Then _owner.Controls.Add(Me)
                              Place()
                              MyBase.Visible = True
                              BringToFront()
                              Refresh()
                          End Sub)
        End Sub

        ''' <summary>
        ''' Each of the three steps is sent to the owner's thread on its own. The texts are
        ''' therefore in place before the panel becomes visible.
        ''' </summary>
        Public Shadows Sub Show(caption As String, description As String)
            SetCaption(caption)
            SetDescription(description)
            Show()
        End Sub

        Public Shadows Sub Hide()
            OnOwnerThread(Sub() MyBase.Visible = False)
        End Sub

        Public Sub SetCaption(caption As String)
            OnOwnerThread(Sub()
                              _caption.Text = caption
                              _caption.Refresh()
                          End Sub)
        End Sub

        Public Sub SetDescription(description As String)
            OnOwnerThread(Sub()
                              _description.Text = description
                              _description.Refresh()
                          End Sub)
        End Sub

        ''' <summary>
        ''' x follows the alignment, while y always centres the panel vertically. Example: an
        ''' 800x600 client area and a 300x64 panel give x = 250 (centred), 8 (Near) or 492 (Far),
        ''' with y = 268. Math.Max keeps both at 0 or more when the owner is smaller than the panel.
        ''' </summary>
        Private Sub Place()
            Dim area As Rectangle = _owner.ClientRectangle
            Dim x As Integer
            Select Case _alignment
                Case HorzAlignment.Near : x = 8
                Case HorzAlignment.Far : x = area.Width - Width - 8
                Case Else : x = (area.Width - Width) \ 2
            End Select
            Location = New Point(Math.Max(0, x), Math.Max(0, (area.Height - Height) \ 2))
        End Sub

        ''' <summary>
        ''' Invoke waits until the action has run on the owner's thread. When the owner is Nothing
        ''' or has no handle yet, the action runs on the calling thread.
        ''' </summary>
        Private Sub OnOwnerThread(action As Action)
            If _owner IsNot Nothing AndAlso _owner.IsHandleCreated AndAlso _owner.InvokeRequired Then
                _owner.Invoke(action)
            Else
                action()
            End If
        End Sub

    End Class

End Namespace
