Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

''' <summary>The program's settings that My.Application's Startup fills and the screens read (MOD_General.gSystemConfig …).</summary>
Public Module MOD_General

    ''' <summary>Where the program runs and keeps its temporary files (set at Startup).</summary>
    Public gSystemConfig As New CLS_ConfiguracionInfo

    ''' <summary>The general configuration (option GAI) as last read.</summary>
    Public gZalrevikConfig As CLS_GeneralConfigInfo

End Module

''' <summary>The module name, the program's folder and the folder of its temporary files.</summary>
Public Class CLS_ConfiguracionInfo
    Public Property ModuleName As String = ""
    Public Property ApplicationDirectory As String = ""
    Public Property TempDirectory As String = ""
End Class
