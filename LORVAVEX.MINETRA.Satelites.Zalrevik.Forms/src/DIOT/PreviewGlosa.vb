Namespace DIOT
    ''' <summary>
    ''' Vista previa de un archivo del data stage (glosa): muestra sus registros en una cuadrícula dentro del diálogo
    ''' que abre xGDP110010.
    ''' </summary>
    Public Class PreviewGlosa
        Inherits DevExpress.XtraEditors.XtraUserControl

        Private ReadOnly PreviewGridControl As New DevExpress.XtraGrid.GridControl
        Private ReadOnly PreviewGridView As New DevExpress.XtraGrid.Views.Grid.GridView

        Public Sub New(ByVal Data As DataTable)
            Me.Size = New Size(900, 450)
            PreviewGridControl.Dock = DockStyle.Fill
            PreviewGridControl.MainView = PreviewGridView
            PreviewGridView.GridControl = PreviewGridControl
            PreviewGridView.OptionsBehavior.Editable = False
            PreviewGridView.OptionsView.ShowGroupPanel = False
            Me.Controls.Add(PreviewGridControl)
            PreviewGridControl.DataSource = Data
            PreviewGridView.PopulateColumns()
            PreviewGridView.BestFitColumns()
        End Sub
    End Class
End Namespace
