' Lists the digitized documents linked to one DocId in a grid, and lets the user add, open,
' delete, annotate and export them. Loading, opening and deleting run on threads started through
' CLS_BackgroundCallBack. They report progress as string steps (LOAD, SHOWSPLASH, LOADGRIDCONTROL,
' ERROR, FINISHED), which CallBack_GralCallBack turns into cursor, splash, message-box and grid
' changes. DocId, UUID and NewConnectionString must be set before the form loads, because the
' title, the query and the child forms read them. The grid layout is restored on first activation
' and saved on closing under the same form-derived layout name.
Imports LORVAVEX.PROCNASA.Controls
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Digitalizador
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Digitalizador
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer.Digitalizador
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports System.Threading
Imports System.Diagnostics
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Namespace Digitalizador
Public Class xGDC500010
    Inherits eBookGeneralRibbonForm

#Region "DECLARACIONES"

    ''' <summary>
    ''' Carries the background steps; the form registers its handler on GralCallBack in Load before
    ''' any thread is started.
    ''' </summary>
    Private Callback As CLS_BackgroundCallBack
    ''' <summary>
    ''' Created in Load, before the first SHOWSPLASH step can arrive, so the callback handler can
    ''' show it without a null check.
    ''' </summary>
    Private Splash As CTRL_LoadingSplash
    ''' <summary>
    ''' Source of the checked rows that the view and delete actions read by index.
    ''' </summary>
    Dim TempGridCheckMarksSelection As GridCheckBoxRowSelector
    ''' <summary>
    ''' Shared by LoadDataSource and the reload at the end of DeleteDoc, so both fill the grid from
    ''' the same query.
    ''' </summary>
    Private ListDig As New CLS_Digitalizador_BAL
    ''' <summary>
    ''' Stays False until a restore succeeds, so a failed restore is tried again on the next
    ''' activation.
    ''' </summary>
    Private LayoutRestored As Boolean
    ''' <summary>
    ''' Parent document key that filters the grid query and is passed to the add and notes dialogs.
    ''' </summary>
    Property DocId As Integer
    Property UUID As String
    ''' <summary>
    ''' May be empty on entry; OpenDocumentFile then replaces it with the data layer's default, and
    ''' later calls reuse that value.
    ''' </summary>
    Property NewConnectionString As String

#End Region


#Region "INICIALIZACION DE FORMA"

    Private Sub xGDC500010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Establece el titulo del formulario
        FormNameBarStaticItem.Caption = Name
        ' Appends to the existing caption, so UUID must already be set when the form is shown.
        Text &= " a UUID: " & UUID

        Callback = New CLS_BackgroundCallBack

        'Indica que instrucciones se ejecutaran al ocurrir el evento en segundo plano
        AddHandler Callback.GralCallBack, AddressOf CallBack_GralCallBack

        ' Built before the load thread starts, because LoadDataSource fires SHOWSPLASH right away.
        Splash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.OnlyImage, HorzAlignment.Default)

        'Ejecuta el refrescado de informacion en segundo plano 
        Callback.RunMethod(New Threading.Thread(Sub() LoadDataSource()))

        'Para que puedan seleccionar varios registros
        'Control para seleccionar y deseleccionar multiples registros
        TempGridCheckMarksSelection = New GridCheckBoxRowSelector(GridViewRegistros)
    End Sub

#End Region


#Region "FUNCIONES"

    ''' <summary>
    ''' Activated fires every time the form regains focus; the saved layout is applied only the
    ''' first time, so column changes made later are kept.
    ''' </summary>
    Private Sub xGDC500010_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            If LayoutRestored Then Exit Sub
            'Restaura el layout
            Dim LayoutName As String = CLS_xtraGridControl.GetLayoutName(Name, Nothing)
            ' The key comes only from the form Name, and FormClosing builds the same key, so a
            ' saved layout is the one restored here.
            Dim GridLayout As New CLS_xtraGridControl()
            GridLayout.RestoreDevexpressLayout(LayoutName, GridViewRegistros)
            LayoutRestored = True
        Catch ex As Exception
            ' Errors are only shown as a warning; LayoutRestored is not set, so the restore runs
            ' again on the next activation.
            MessageBox.Show(String.Format("{0}: {1}", "xGDC500010_Activated", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub xGDC500010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            'Guarda el Layout
            Dim LayoutName As String = CLS_xtraGridControl.GetLayoutName(Name, Nothing)
            Dim GridLayout As New CLS_xtraGridControl()
            ' Saves the grid layout under the key that the Activated handler restores from.
            GridLayout.SaveDevexpressLayout(LayoutName, GridViewRegistros)

        Catch ex As Exception
            ' The close is not cancelled here, so a failed save still lets the form close.
            MessageBox.Show(String.Format("{0}: {1}", "xGDC500010_FormClosing", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub BarButtonItemAgregar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemAgregar.ItemClick
        Try
            ' The dialog is modal; it receives this form's connection string and DocId so the new
            ' file is linked to the same parent.
            Dim fAttach As New DigitalDocumentForm
            fAttach.ConnectionString = NewConnectionString
            fAttach.DocId = DocId
            fAttach.ShowDialog()
            ' Runs on the UI thread after the dialog closes, whatever its result, so the grid is
            ' refreshed even if nothing was added.
            LoadDataSource()
        Catch ex As Exception
            ' Rethrows with the handler name in front of the original message.
            Throw New Exception(String.Format("{0}: {1}", "BarButtonItemAgregar_ItemClick", ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemVisualizar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemVisualizar.ItemClick
        Try
            ' Exactly one checked row is required; with zero or two or more, the same "nothing
            ' selected" message appears.
            If TempGridCheckMarksSelection.SelectedCount = 1 Then
                ' NUM_DOC of the checked row is the id that OpenDocumentFile looks up.
                Dim DocumentoId As Integer = CInt(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("NUM_DOC"))
                ' The id is captured in a local before the thread starts, so the lambda does not
                ' read the selector later.
                Callback.RunMethod(New Threading.Thread(Sub() OpenDocumentFile(DocumentoId)))

            Else
                MessageBox.Show("No ha seleccionado ningun archivo", "Informacion")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BarButtonItemBorrar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemBorrar.ItemClick
        Try
            ' With no checked rows only a warning appears; otherwise the user must confirm before
            ' DeleteDoc runs on a background thread.
            If TempGridCheckMarksSelection.SelectedCount < 1 Then
                MessageBox.Show("No se ha seleccionado Conexion a Eliminar", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If MessageBox.Show("Desea eliminar los archivos Seleccionados?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Callback.RunMethod(New Threading.Thread(Sub() DeleteDoc()))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    Private Sub BarButtonItemNotas_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemNotas.ItemClick
        Try
            ' The notes dialog gets the same UUID, DocId and connection string as this form and
            ' runs modally; the grid is not reloaded afterwards.
            Dim fNotas As New NotesForm
            fNotas.UUID = UUID
            fNotas.DocId = DocId
            fNotas.NewConnectionString = NewConnectionString
            fNotas.ShowDialog()
        Catch ex As Exception
            Throw New Exception(String.Format("{0}: {1}", "BarButtonItemNotas_ItemClick", ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemExcel_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemExcel.ItemClick
        ' Exports whatever the grid control currently shows, using its current data source.
        CLS_Excel.ExportAndOpenExcelFile(GridControlRegistros)
    End Sub

#End Region


#Region "Carga información"

    'Carga informacion al grid control
    Private Sub LoadDataSource()
        Try


            ' LOAD switches to the wait cursor before the query starts.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOAD"})
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Obteniendo documentos"})
            ' The query runs on the calling thread, which is the background thread when started
            ' from Load.
            Dim oDs As DataTable = ListDig.GetDocumentosDigitalizados(DocId, NewConnectionString)
            ' The table is handed to the handler, which binds it to the grid.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOADGRIDCONTROL", .TableValue = oDs})

        Catch ex As Exception
            ' The error is tagged with the method name and shown by the ERROR case, which also
            ' hides the splash.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", "LoadDataSource", ex.Message)})
        Finally
            ' Fires even after an error; it has no MssgGral, so the FINISHED case only hides the
            ' splash and resets the cursor without a message box.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
        End Try
    End Sub

    ''' <summary>
    ''' The copy is written to the MINETRAFILETEMP folder under the startup path as today's date
    ''' (yyyyMMdd), "_", FileName and FileType. No dot is added, so FileType must carry it: FileName
    ''' "acta" and FileType ".pdf" give "...\MINETRAFILETEMP\yyyyMMdd_acta.pdf".
    ''' </summary>
    Private Sub OpenDocumentFile(ByVal DocumentoId As Integer)

        Dim FileDirectoryTemp As String = ""
        Dim iFileNameTemp As String = ""
        Dim FileExtTemp As String = ""
        Dim sFileNameTempFinal As String = ""
        Dim oProcESS As ProcessStartInfo
        ' Created before the Try so that the Finally block can dispose it on every path, including
        ' when no file is found.
        Dim Process As New System.Diagnostics.Process()
        Dim BAL As New Core.BusinessLayer.Digitalizador.CLS_Digitalizador_BAL
        Dim oDigi As CLS_Digitalizador_Info

        Try

            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Obteniendo documento"})
            ' If no record exists for the id, none of the steps below run, and only FINISHED is
            ' fired.
            oDigi = BAL.GetEntityObject(DocumentoId, NewConnectionString)
            If Not oDigi Is Nothing Then

                'Saca el nombre y extension del Archivo
                FileDirectoryTemp = System.IO.Path.Combine(Application.StartupPath, "MINETRAFILETEMP\")
                iFileNameTemp = oDigi.FileName
                FileExtTemp = oDigi.FileType

                'Genera el Full Path del archivo temporal
                sFileNameTempFinal = String.Format("{0}{2}_{1}{3}", FileDirectoryTemp, iFileNameTemp, Date.Now.ToString("yyyyMMdd"), FileExtTemp)

                'Valida que no existe el archivo temporal en el directorio, en caso de existe lo borra para
                'hacer la nueva copia del archivo
                If File.Exists(sFileNameTempFinal) Then
                    ' A copy with the same name from the same day is replaced, so opening the same
                    ' document twice in one day writes it again.
                    File.Delete(sFileNameTempFinal)
                End If

                If Not String.IsNullOrEmpty(sFileNameTempFinal) Then

                    'Create directory
                    Dim DirectoryTemp As New DirectoryInfo(FileDirectoryTemp)
                    ' Creates the temp folder on first use; DirectoryInfo.Create does nothing if
                    ' it already exists.
                    If Not DirectoryTemp.Exists Then DirectoryTemp.Create()

                    'Ejecutar el query de select oracle para extraer el archivo
                    Try

                        ' Assigns the property itself, so the fallback connection string stays in
                        ' effect for later actions on this form.
                        If String.IsNullOrEmpty(NewConnectionString) Then NewConnectionString = New CLS_Digitalizador_DAL().ConnectionString

                        Dim oFile As New CLS_FileAttach With {.ConnectionString = NewConnectionString}
                        ' The attachment is fetched by the record's Id, not by the NUM_DOC value
                        ' passed in.
                        Dim oFileAttachInfo As CLS_FileAttachInfo = oFile.GetFileAttach("@gDigitalizador", oDigi.Id, True)
                        ' With no file data, nothing is written or opened and no message appears;
                        ' the splash just closes at FINISHED.
                        If Not oFileAttachInfo.FileData Is Nothing Then

                            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = "Abriendo documento"})

                            'Escribe el archivo en el Path Temporal
                            PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(sFileNameTempFinal, oFileAttachInfo.FileData)

                            'Abre el archivo temporal con la aplicacion que tiene asociado en WINDOWS
                            oProcESS = New ProcessStartInfo(sFileNameTempFinal)
                            ' The working directory is the temp folder, so the opened program
                            ' starts there.
                            oProcESS.WorkingDirectory = FileDirectoryTemp
                            Process.StartInfo = oProcESS
                            Process.Start()

                        End If


                    Catch ex As Exception
                        ' Failures in fetching, writing or launching are reported here, and the
                        ' outer Finally still fires FINISHED.
                        Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", "OpenDocumentFile", ex.Message)})
                    End Try

                End If

            End If

        Catch ex As Exception
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", "OpenDocumentFile", ex.Message)})
        Finally
            ' Disposing the Process object only releases this component; a program already started
            ' by the shell keeps running.
            Process.Dispose()
            ' No MssgGral is set, so opening ends without a message box.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED"})
        End Try
    End Sub

    'Borrado de Registro Seleccionado
    Private Sub DeleteDoc()
        ' Turns True only after every selected row has been processed, and the Finally block uses
        ' it to choose the success message.
        Dim Eliminado As Boolean = False
        Try

            Dim BAL As New CLS_Digitalizador_BAL
            Dim TableRef As DataTable
            Dim oDig As CLS_Digitalizador_Info
            ' SelectedCount is read on every pass; with three checked rows the splash shows
            ' "Eliminando documento 1 de 3", then 2 and 3.
            For iRow As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                Dim ItemsEliminados As Integer = iRow + 1

                Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "SHOWSPLASH", .MssgGral = "Por favor, espere un momento...", .MssgDet = String.Format("Eliminando documento {0} de {1}", ItemsEliminados, TempGridCheckMarksSelection.SelectedCount)})
                Dim iId As Integer = CInt(TryCast(TempGridCheckMarksSelection.GetSelectedRow(iRow), DataRowView)("NUM_DOC"))
                ' The record is read before it is deleted, because its FileDataId is needed
                ' afterwards to remove the stored file.
                oDig = BAL.GetEntityObject(iId, NewConnectionString)
                ' The row is deleted even when no record was found; only the attachment removal
                ' depends on the lookup.
                BAL.Delete(iId, NewConnectionString)
                If Not oDig Is Nothing Then
                    BAL.DeleteAttachFile(oDig.FileDataId, NewConnectionString)
                End If
            Next
            ' If any row fails, the loop stops there; earlier deletions stay, later rows are not
            ' touched, and the grid is not reloaded.
            Eliminado = True

            ' Reloads with the same query as LoadDataSource, so deleted rows disappear from the
            ' grid.
            TableRef = ListDig.GetDocumentosDigitalizados(DocId, NewConnectionString)
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOADGRIDCONTROL", .TableValue = TableRef})

        Catch ex As Exception
            ' The ERROR case shows this message; Eliminado is still False, so FINISHED adds no
            ' success box.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", "DeleteNote", ex.Message)})
        Finally
            ' MssgGral is set only when every deletion succeeded, so the FINISHED case shows this
            ' message box only then.
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = If(Eliminado, "Eliminar", ""), .MssgDet = "Archivos Eliminados."})
        End Try
    End Sub

#End Region


#Region "Metodos de control"


    'Despues de cargar la informacion en segundo plano establece los valores necesarios en controles y actualiza el grid
    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        ' Each background step is handled here by its StepCustom string; a step that matches no
        ' case is ignored.
        Try
            Select Case e.Response.StepCustom

                ' LOAD is fired only by LoadDataSource, so opening and deleting leave the cursor
                ' unchanged until FINISHED.
                Case "LOAD"

                    'Cursor
                    Me.Cursor = Cursors.WaitCursor

                    'Ejecuta eventos
                    bEnableEvents = True

                ' Repeated SHOWSPLASH steps only replace the caption and description, as
                ' DeleteDoc's per-row progress does.
                Case "SHOWSPLASH"

                    'Muestra splash con mensaje
                    If Not Splash.Visible Then Splash.Show()
                    Splash.SetCaption(e.Response.MssgGral)
                    Splash.SetDescription(e.Response.MssgDet)

                ' ERROR does its own cleanup of splash and cursor, and FINISHED normally follows,
                ' repeating that cleanup.
                Case "ERROR"

                    'Oculta splash con mensaje y muestra error
                    If Splash.Visible Then Splash.Hide()

                    'Cursor
                    Me.Cursor = Cursors.Default

                    'EnableEvents
                    bEnableEvents = False

                    'Muestra error
                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' A message box appears only when MssgGral is non-empty, with MssgGral as title
                ' and MssgDet as text; after a full delete the box reads "Archivos Eliminados."
                ' under "Eliminar".
                Case "FINISHED"

                    'Oculta splash con mensaje
                    If Splash.Visible Then Splash.Hide()

                    'Cursor
                    Me.Cursor = Cursors.Default

                    'EnableEvents
                    bEnableEvents = False

                    'Muestra mensaje
                    If Not String.IsNullOrEmpty(e.Response.MssgGral) Then MessageBox.Show(e.Response.MssgDet, e.Response.MssgGral, MessageBoxButtons.OK)

                ' Replaces the grid's whole data source with the table sent by the background
                ' step.
                Case "LOADGRIDCONTROL"

                    GridControlRegistros.DataSource = e.Response.TableValue
                    GridControlRegistros.RefreshDataSource()

            End Select
        Catch ex As Exception
            ' Errors inside a step handler are shown here and do not stop later steps from being
            ' handled.
            MessageBox.Show(String.Format("{0}: {1}", "CallBack_GralCallBack", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

End Class
End Namespace
