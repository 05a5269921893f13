Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid

Namespace Common.Classes
    ''' <summary>Saves and restores a grid view's layout (columns, order, widths, sorting) per user and screen.</summary>
    Public Class CLS_xtraGridControl

        ''' <summary>The layout's name for a screen (and, optionally, one of its variants) and the signed-in user.</summary>
        Public Shared Function GetLayoutName(ByVal FormName As String, Optional ByVal Suffix As String = Nothing) As String
            Dim user As String = If(PROCNASA.GLOBAL.gUsuario Is Nothing, String.Empty, PROCNASA.GLOBAL.gUsuario.Login)
            Dim name As String = If(String.IsNullOrEmpty(Suffix), FormName, String.Format("{0}_{1}", FormName, Suffix))
            Return If(String.IsNullOrEmpty(user), name, String.Format("{0}_{1}", name, user))
        End Function

        ''' <summary>Where the screens look for a layout: Temp\v&lt;name&gt;.xml in the working folder.</summary>
        Private Shared Function LayoutFile(ByVal LayoutName As String) As String
            Dim folder As String = Path.Combine(Environment.CurrentDirectory, "Temp")
            For Each c As Char In Path.GetInvalidFileNameChars()
                LayoutName = LayoutName.Replace(c, "_"c)
            Next
            Return Path.Combine(folder, "v" & LayoutName & ".xml")
        End Function

        Public Sub SaveDevexpressLayout(ByVal LayoutName As String, ByVal View As GridView)
            Dim file As String = LayoutFile(LayoutName)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            View.SaveLayoutToXml(file)
        End Sub

        ''' <summary>Restores a saved layout; a screen with no saved layout keeps its designer layout.</summary>
        Public Sub RestoreDevexpressLayout(ByVal LayoutName As String, ByVal View As GridView)
            Dim file As String = LayoutFile(LayoutName)
            If IO.File.Exists(file) Then View.RestoreLayoutFromXml(file)
        End Sub
    End Class
End Namespace
