Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

''' <summary>
''' Print formats: the Crystal layout (.rpt) each classification prints its vouchers with. The file
''' is kept as the attachment "ZalrevikRPT" of the classification (IdSec = its id), which is where
''' the viewers and CLS_MenuOption look for it.
''' </summary>
Public Class xGDC130010

    ''' <summary>
    ''' Together with IdSec (the classification id), this key identifies the stored layout. Changing
    ''' it hides every layout already saved under it from this form.
    ''' </summary>
    Private Const ProgramSec As String = "ZalrevikRPT"

    Private Sub xGDC130010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            LoadFormats()
        Catch ex As Exception
            MessageBox.Show(String.Format("xGDC130010_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one row per classification, so n classifications cost n attachment lookups. FileName
    ''' is left empty when a classification has no layout.
    ''' </summary>
    Private Sub LoadFormats()
        Dim Table As New DataTable
        ' Id is typed Integer so FocusedId can read it with CInt. The other columns hold strings.
        Table.Columns.Add("Id", GetType(Integer))
        Table.Columns.Add("Nombre")
        Table.Columns.Add("Origen")
        Table.Columns.Add("TipoComprobante")
        Table.Columns.Add("FileName")
        Dim FileAttach As New CLS_FileAttach
        For Each Info As CLS_AgrupacionesInfo In (New CLS_AgrupacionesBAL).GetEntityObjects()
            ' The third argument is False here and True in the download, where FileData is read.
            ' This list uses only the file name.
            Dim Attached As CLS_FileAttachInfo = FileAttach.GetFileAttach(ProgramSec, Info.Id, False)
            Table.Rows.Add(Info.Id, Info.Nombre, Info.Origen, Info.TipoComprobante, If(Attached Is Nothing, "", Attached.FileName))
        Next
        FormatsGridControl.DataSource = Table
    End Sub

    ''' <summary>
    ''' Returns 0 when no row is focused. The attach handler treats 0 or less as no selection. The
    ''' download passes the value on and relies on its own checks of the returned record.
    ''' </summary>
    Private Function FocusedId() As Integer
        Dim Row As DataRow = FormatsGridView.GetFocusedDataRow()
        Return If(Row Is Nothing, 0, CInt(Row("Id")))
    End Function

    Private Sub AttachBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AttachBarButtonItem.ItemClick
        Dim AgrupacionId As Integer = FocusedId()
        If AgrupacionId <= 0 Then
            MessageBox.Show("Seleccione la clasificación.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Using Dialog As New OpenFileDialog
            Dialog.Filter = "Crystal Reports (*.rpt)|*.rpt"
            ' A cancelled dialog leaves before any lookup or read.
            If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Try
                ' An existing layout of the classification is replaced, not added to.
                Dim Info As CLS_FileAttachInfo = (New CLS_FileAttach).GetFileAttach(ProgramSec, AgrupacionId, False)
                ' The classification has no layout yet, so a new record is filled in.
                If Info Is Nothing Then Info = New CLS_FileAttachInfo
                Info.ProgramSec = ProgramSec
                Info.IdSec = AgrupacionId
                ' Only the file name is kept, not the path. The whole file is read into FileData
                ' in one call.
                Info.FileName = Path.GetFileName(Dialog.FileName)
                Info.ContentType = "application/octet-stream"
                Info.FileData = File.ReadAllBytes(Dialog.FileName)
                ' Each replacement resets the attach date.
                Info.AttachDate = Now
                Call (New CLS_FileAttach).Save(Info)
                ' Reloads the grid so the new file name appears.
                LoadFormats()
                MessageBox.Show("Formato guardado.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(String.Format("AttachBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
    End Sub

    Private Sub DownloadBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadBarButtonItem.ItemClick
        Dim Info As CLS_FileAttachInfo = (New CLS_FileAttach).GetFileAttach(ProgramSec, FocusedId(), True)
        ' Each of three cases counts as no layout: no record, a record with Id 0 or less, and a
        ' record with no bytes.
        If Info Is Nothing OrElse Info.Id <= 0 OrElse Info.FileData Is Nothing Then
            MessageBox.Show("La clasificación seleccionada no tiene formato.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Using Dialog As New SaveFileDialog
            Dialog.Filter = "Crystal Reports (*.rpt)|*.rpt"
            ' Suggests the name the layout was stored with.
            Dialog.FileName = Info.FileName
            If Dialog.ShowDialog(Me) = DialogResult.OK Then
                File.WriteAllBytes(Dialog.FileName, Info.FileData)
            End If
        End Using
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
