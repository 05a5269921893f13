Namespace Controls
    ''' <summary>The main window's side tool bar strip; the main window places it at its right edge.</summary>
    Public Class XtraMinetraToolBar
        Inherits DevExpress.XtraEditors.PanelControl
    End Class
End Namespace
