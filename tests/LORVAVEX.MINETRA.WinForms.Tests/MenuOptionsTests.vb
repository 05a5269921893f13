Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports Xunit

Public Class MenuOptionsTests

    ''' <summary>Only drives the base: records what PerformOption was dispatched with.</summary>
    Private Class RecordingOption
        Inherits BaseMenuOptions
        Public Performed As New List(Of String)
        Public Sub New(keys As String)
            MyBase.New(keys)
        End Sub
        Public Overrides Sub PerformOption()
            Performed.Add(OptionKeys & "(" & String.Join(",", m_ParameterList) & ")")
        End Sub
    End Class

    <Fact>
    Public Sub PerformOption_ThroughTheBase_RunsTheProgramsOptionWithItsKeyAndParameters()
        Dim recording As New RecordingOption("GAB")
        Dim opt As BaseMenuOptions = recording
        opt.ParameterList.Add("Sucursal1")
        opt.ParameterList.Add("7")
        opt.PerformOption()
        Assert.Equal({"GAB(Sucursal1,7)"}, recording.Performed)
    End Sub

    <Fact>
    Public Sub ParameterList_StartsEmpty_AndNothingLeavesAnEmptyList()
        Dim opt As New RecordingOption("GAC")
        Assert.Empty(opt.ParameterList)
        opt.ParameterList = New List(Of String) From {"1"}
        Assert.Equal({"1"}, opt.ParameterList)
        opt.ParameterList = Nothing
        Assert.NotNull(opt.ParameterList)
        Assert.Empty(opt.ParameterList)
    End Sub

    <Fact>
    Public Sub SetProgramMessage_ReachesTheParentWindowsStatusBar()
        Using parent As New eBookGeneralRibbonForm()
            Dim opt As New RecordingOption("GAA") With {.ParentForm = parent}
            opt.SetProgramMessage("Verificando tablas...")
            Assert.Equal("Verificando tablas...", parent.ProgramMessageBarStaticItem.Caption)
        End Using
        ' From the command line there is no window: the message goes nowhere and nothing fails.
        Call New RecordingOption("GAA").SetProgramMessage("sin ventana")
    End Sub

End Class
