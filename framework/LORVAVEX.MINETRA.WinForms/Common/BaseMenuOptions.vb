Namespace Common
    ''' <summary>
    ''' A menu option of a program: its key (the option code), the parameters it was given (from the
    ''' command line or from the form that runs it) and the form it was started from. Each program
    ''' inherits it and dispatches its own codes in PerformOption.
    ''' </summary>
    Public MustInherit Class BaseMenuOptions

        Protected m_OptionKeys As String
        Protected m_ParameterList As List(Of String)
        Protected m_ParentForm As Form

        Public Sub New(ByVal MenuOptionKeys As String)
            m_OptionKeys = If(MenuOptionKeys, String.Empty)
            m_ParameterList = New List(Of String)
        End Sub

        ''' <summary>The option code the object was created with.</summary>
        Public ReadOnly Property OptionKeys As String
            Get
                Return m_OptionKeys
            End Get
        End Property

        ''' <summary>The option's parameters, in order. Never Nothing: setting Nothing leaves an empty list.</summary>
        Public Property ParameterList As List(Of String)
            Get
                Return m_ParameterList
            End Get
            Set(value As List(Of String))
                m_ParameterList = If(value, New List(Of String))
            End Set
        End Property

        ''' <summary>The window the option was started from (Nothing from the command line).</summary>
        Public Property ParentForm As Form
            Get
                Return m_ParentForm
            End Get
            Set(value As Form)
                m_ParentForm = value
            End Set
        End Property

        ''' <summary>Runs the option named by OptionKeys.</summary>
        Public MustOverride Sub PerformOption()

        ''' <summary>Shows a message in the status bar of the parent window, when it has one.</summary>
        Public Sub SetProgramMessage(ByVal Message As String)
            If TypeOf m_ParentForm Is MinetraMainMenuRibbonMDIForm Then
                CType(m_ParentForm, MinetraMainMenuRibbonMDIForm).SetProgramMessage(Message)
            ElseIf TypeOf m_ParentForm Is eBookGeneralRibbonForm Then
                CType(m_ParentForm, eBookGeneralRibbonForm).SetProgramMessage(Message)
            End If
        End Sub

    End Class
End Namespace
