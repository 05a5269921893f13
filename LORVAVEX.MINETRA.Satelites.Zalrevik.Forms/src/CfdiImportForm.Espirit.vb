' Part of the import form that hands connection-string checks to a business-layer object and saves
' the main grid's layout whenever that layout changes. Each check creates its own business-layer
' instance, so the calls share no state.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Partial Public Class CfdiImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private Function VerificaConexionEspirit(ByVal StringConexionEspirit As String) As Boolean
        ' The result is returned by assigning to the function name, which passes the business
        ' layer's answer back unchanged.
        Dim o_bal As New BusinessLayer.CLS_ExportarEspirit_BAL()
        VerificaConexionEspirit = o_bal.VerificaConexionEspirit(StringConexionEspirit)
    End Function

    Private Function CompruebaBaseVaciaEspirit(ByVal StringConexionEspirit As String) As Boolean
        Dim o_bal As New BusinessLayer.CLS_ExportarEspirit_BAL()
        CompruebaBaseVaciaEspirit = o_bal.CompruebaBaseVaciaEspirit(StringConexionEspirit)
    End Function

    Private Sub TrabajadoresEspiritbarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles TrabajadoresEspiritbarButtonItem.ItemClick

    End Sub

    Private Sub ImportGrid1View_Layout(sender As Object, e As EventArgs) Handles ImportGrid1View.Layout
        Try
            Dim o_CLS_xtraGridControl As New CLS_xtraGridControl()
            ' The layout name comes from the currently selected origin, so each origin keeps its
            ' own saved layout, rewritten on every Layout event.
            o_CLS_xtraGridControl.SaveDevexpressLayout(GetNameLayout(OrigenSeleccionado), ImportGrid1View)

        Catch ex As Exception
            ' Save failures are shown to the user instead of escaping the event handler.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
