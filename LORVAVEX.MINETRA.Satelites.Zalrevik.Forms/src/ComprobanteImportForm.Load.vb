Imports System.IO
Imports DevExpress
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.FN
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Multiempresa

Partial Public Class ComprobanteImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private WithEvents SplashScreenManager2 As DevExpress.XtraSplashScreen.SplashScreenManager

    ' Conexion a base de datos ORIGINAL
#Region "Fachadas"
#End Region
#Region "DataTable"


#End Region
#Region "Propiedades"
    Public Property PastDays As Integer
    Public Property IsAutomatic As Boolean
#End Region
#Region "Eventos"

    ''' <summary>
    ''' Runs once per Load event. The bStart and bEnableEvents flags are cleared while setup runs so
    ''' the block cannot start again before it finishes. Finally always restores both flags, even
    ''' after a failure.
    ''' </summary>
    Private Sub xGDC110010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs before the guard, so the company settings load on every Load, even when the guarded
        ' setup below is skipped.
        LoadCompanyConfig_()
        If IsDisposed Then Exit Sub
        If (bStart) Then
            bStart = False
            If (bEnableEvents) Then
                bEnableEvents = False

                Cursor = Cursors.WaitCursor 'Preparing the wait cursor

                SetProgramMessage("Cargando módulo.")
                FormNameBarStaticItem.Caption = Me.Name

                Try
                    ' Keeps the starting connection string and project code before
                    ' LoadProjectsConfig runs. CInt throws if ProjectCode is not numeric. That
                    ' lands in the Catch and skips all remaining setup, including the automatic
                    ' search.
                    OriginalConnectionString = [GLOBAL].CONFIG.SystemConnectionString
                    SelectedConnectionString = OriginalConnectionString
                    OriginalProjectId = CInt([GLOBAL].CONFIG.ProjectCode)

                    OrganizeFiles = New CLS_OrganizeFiles()
                    BitacoraMultiempresaBAL = New CLS_BitacoraMultiempresa_BAL()
                    ListFiles = New List(Of FileInfo)()
                    DictionaryFiles = New Dictionary(Of String, List(Of FileInfo))

                    CallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack()
                    AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

                    LoadingSplash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.SplashScreen, DevExpress.Utils.HorzAlignment.Default)

                    Me.LoadImportOptions()
                    Me.LoadProjectsConfig()
                    ' Events are turned back on here, before the automatic click, rather than
                    ' waiting for Finally. This way the click runs with events already enabled.
                    bEnableEvents = True

                    ' IsAutomatic is read during Load, so the caller must set it before the form
                    ' is shown.
                    If IsAutomatic Then
                        SearchBarButtonItem.PerformClick()
                    End If
                Catch ex As Exception
                    ' In automatic runs errors go to the import log instead of a dialog, so no
                    ' dialog can block an unattended import.
                    If Not IsAutomatic Then
                        MessageBox.Show(ex.Message + vbNewLine + ex.StackTrace, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        saveLog(ex.Message, "ERROR")
                    End If
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("") 'Clearing the message to inform the user the end of the load program
                    Cursor = Cursors.Default 'Return the normal cursor to inform the user the end of the load program
                End Try
            End If
        End If
    End Sub
#End Region
End Class
