''' <summary>
''' Process-wide state of the framework: the settings read from lorvavex.sys, the signed-in user and the
''' customization chosen for him. Callers reach it as PROCNASA.GLOBAL.X or, after Imports, as bare X.
''' </summary>
Public Module [GLOBAL]

    ''' <summary>Settings of the current project (connection strings, project name, license serial).</summary>
    Public CONFIG As BusinessLayer.CLS_Config99

    ''' <summary>Corporate settings: the connection string of the Minetra database.</summary>
    Public CONFIG_CORP As New BusinessLayer.CLS_ConfigCorp

    ''' <summary>The signed-in user; Nothing until sign-in.</summary>
    Public gUsuario As Classes.CLS_USUARIO

    ''' <summary>Culture and theme of the signed-in user's configuration.</summary>
    Public Customization As BusinessLayer.CLS_Customization

    Public SateliteProductName As String = String.Empty
    Public SateliteProductVersion As String = String.Empty

End Module
