' Runs the process a button stands for (006 GroupReportForm and xGDC250010).
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBOOK

    ''' <summary>Runs what a configured button (CLS_ButtonInfo) starts: a program, or a framework element with the given values.</summary>
    Public Class CLS_Process

        ''' <summary>
        ''' StartProcess runs ExeFullPath with ExeParameters; PerformElement opens element OptionTypeId of its kind (report,
        ''' subset, OLAP cube, dashboard) with Parameters (reports and dashboards take the values in the order of their keys).
        ''' </summary>
        Public Sub ExecuteProcess(ByVal Button As CLS_ButtonInfo, ByVal Parameters As Hashtable)
            If Button Is Nothing Then Exit Sub
            Dim values As New ArrayList
            If Parameters IsNot Nothing Then
                For Each key In Parameters.Keys.Cast(Of Object).OrderBy(Function(k) CStr(k), StringComparer.OrdinalIgnoreCase)
                    values.Add(Parameters(key))
                Next
            End If
            Select Case Button.ProcessType
                Case CLS_ButtonInfo.eType.StartProcess
                    Process.Start(Button.ExeFullPath, If(Button.ExeParameters, ""))
                Case CLS_ButtonInfo.eType.PerformElement
                    Select Case Button.MinetraOptionType
                        Case CLS_OptionTypeInfo.eMinetraElement.Report
                            Call New CLS_Report().PerformReport(Button.OptionTypeId, values, 0)
                        Case CLS_OptionTypeInfo.eMinetraElement.Subset
                            Call New CLS_Subset().PerformSubSet(Button.OptionTypeId, If(Parameters, New Hashtable), True)
                        Case CLS_OptionTypeInfo.eMinetraElement.OlapCube
                            Call New CLS_OLAPCube With {.OlapCubeId = Button.OptionTypeId}.PerformOlapCube()
                        Case CLS_OptionTypeInfo.eMinetraElement.Dashboard
                            Call New CLS_DashboardReal().PerformDashboard(Button.OptionTypeId, values)
                    End Select
            End Select
        End Sub

    End Class

End Namespace
