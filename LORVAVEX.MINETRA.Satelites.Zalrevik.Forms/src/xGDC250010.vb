' Loads vouchers for a chosen month and year, keeps those with no policy generated yet, and shows
' them in a grid with their amounts sign-normalized; it then runs a configured process for each
' grouping. The search button fills m_gMaestraList and calls LoadLada, which binds that same list
' to the grid. The bar button groups the list by AgrupacionId, executes the matching button
' process for each group, and marks the rows in the grid's source. bEnableEvents keeps the
' handlers from re-entering one another. bStart makes Activated build the check-mark selection
' that LoadLada clears.
Imports System.Globalization
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.eBOOK
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports SpreadsheetGear

Public Class xGDC250010

    Private Sub xGDC250010_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            'Amarrando la barra de estado
            Me.FormNameBarStaticItem.Caption = Me.Name
            ' Defaults the filters to today; the combo index is zero-based, so March (month 3)
            ' selects index 2.
            Me.AnioSpinEdit.EditValue = Now.Year
            Me.MonthComboBoxEdit.SelectedIndex = (Now.Month - 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Friend WithEvents TempGridCheckMarksSelection As GridCheckMarksSelection
    Private Sub xGDC250010_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        'Evaluamos si es la primera vez que lanza el Activaded
        If Me.bStart Then
            'Evaluamos si esta en condiciones de enviar datos 
            Me.bStart = False
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Try
                    ' LoadLada calls ClearSelection on this object, so it must be created here
                    ' before any search runs.
                    Me.TempGridCheckMarksSelection = New GridCheckMarksSelection(Me.ImportGrid1View)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    Me.bStart = False
                    Me.bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    Private Sub ImportGrid1View_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles ImportGrid1View.CustomColumnDisplayText
        ' The en-US format is cloned so that setting the negative pattern does not change the
        ' shared culture object; pattern 14 renders -1234.5 as "($1,234.50)".
        Dim format As NumberFormatInfo = CType(CultureInfo.CreateSpecificCulture("en-US").NumberFormat.Clone(), NumberFormatInfo)
        format.CurrencyNegativePattern = 14

        ' The text is formatted for every column, but it is applied only to the three amount
        ' columns.
        Dim currencyText As String = String.Format(format, "{0:C2}", e.Value)
        If e.Column.FieldName = "Total" Or e.Column.FieldName = "Subtotal" Or e.Column.FieldName = "Iva" Then
            e.DisplayText = currencyText
        End If
    End Sub

    Dim m_gMaestraList As List(Of CLS_gMaestraInfo)
    Private Sub SearchSimpleButton_Click(sender As Object, e As EventArgs) Handles SearchSimpleButton.Click
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try

                ' Year 2010 or earlier is rejected; 2011 is the first year accepted.
                If Me.AnioSpinEdit.EditValue < 2011 Then
                    Throw New Exception("Debe establecer un año superior al 2010")
                End If

                If String.IsNullOrEmpty(Me.MonthComboBoxEdit.SelectedItem) Then
                    Throw New Exception("Debe establecer un mes")
                End If

                Me.SetProgramMessage("Buscando comprobantes...")
                ' The query covers clients, suppliers and payroll receipts for the selected month
                ' name and year; only entries whose PolizaGenerada is False are kept.
                Dim obj As New CLS_gMaestraBAL()

                'Datos de mes Actual
                m_gMaestraList = obj.GetEntityObjectsbyMesAño(Me.MonthComboBoxEdit.SelectedItem, Me.AnioSpinEdit.EditValue, False, "'Clientes','Proveedores','Recibos de Nómina'")
                If m_gMaestraList IsNot Nothing AndAlso m_gMaestraList.Count > 0 Then
                    Me.SetProgramMessage("No contabilizados...")
                    m_gMaestraList = m_gMaestraList.FindAll(Function(T) T.PolizaGenerada = False)
                End If

                'Cargamos los Datos en el grid
                LoadLada()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' Resetting bStart makes the next activation build a new check-mark selection.
                Me.bStart = True
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
                Me.SetProgramMessage("")
            End Try
        End If
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        If Not Me.bEnableEvents Then Exit Sub
        Me.bEnableEvents = False
        Try

            ' Repeats the search preconditions and requires a loaded list, so clicking before a
            ' search does nothing.
            If Me.AnioSpinEdit.EditValue > 2010 AndAlso Not String.IsNullOrEmpty(Me.MonthComboBoxEdit.SelectedItem) AndAlso
               Me.m_gMaestraList IsNot Nothing AndAlso Me.m_gMaestraList.Count > 0 Then

                ' The groups are typed as Object, so Key is read through late binding in the loop.
                Dim item As Object = m_gMaestraList.GroupBy(Of Integer)(Function(t) t.AgrupacionId).ToList

                For Each element As Object In item
                    'aqui abrimos un proceso para cada Key (agrupador)
                    Dim key As Integer = element.Key
                    ' A group is skipped when its key is zero or negative, or when all of its rows
                    ' are already flagged CanceladoContabilizado; this keeps a second click from
                    ' rerunning processed groups.
                    If key > 0 AndAlso m_gMaestraList.Exists(Function(T) T.AgrupacionId = key AndAlso Not T.CanceladoContabilizado) Then
                        ' The first button configured for this grouping under Zalrevik reports
                        ' supplies the process to run; if none is found, the group is left
                        ' unmarked.
                        Dim bili As List(Of CLS_ButtonInfo) = New CLS_Button().FindBy(New CLS_ButtonInfo() With {.ProgramName = "Zalrevik", .ProgramSectionName = "Reportes", .IdConfiguracion = key})
                        If bili IsNot Nothing AndAlso bili.Count > 0 Then
                            Dim NewTable As New Hashtable
                            NewTable.Add("REPORTE.FILTER_RESP01", key)
                            NewTable.Add("REPORTE.FILTER_RESP02", Me.AnioSpinEdit.EditValue)
                            ' The process receives the calendar month, which is the combo index
                            ' plus one; for example, index 2 sends 3.
                            NewTable.Add("REPORTE.FILTER_RESP03", Me.MonthComboBoxEdit.SelectedIndex + 1)

                            Call (New CLS_Process).ExecuteProcess(bili(0), NewTable)

                            ' Marcandola como Procesada en el Grid
                            For Each i As CLS_gMaestraInfo In TryCast(ImportGrid2Control1.DataSource, List(Of CLS_gMaestraInfo)).FindAll(Function(T) T.AgrupacionId = key)
                                i.CanceladoContabilizado = True
                            Next

                            ' Lets the grid repaint between processes.
                            Application.DoEvents()
                        End If
                    End If
                Next

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.bEnableEvents = True
        End Try
    End Sub

    Private Sub LoadLada()
        If Me.m_gMaestraList IsNot Nothing AndAlso Me.m_gMaestraList.Count > 0 Then
            Cursor = Cursors.WaitCursor
            TempGridCheckMarksSelection.ClearSelection()

            Dim newList As New List(Of CLS_gMaestraInfo)
            Dim estadoOriginal As String = String.Empty


            Dim lista2 As List(Of CLS_AgrupacionesInfo)

            Dim Bal As New CLS_AgrupacionesBAL
            ' Fills the lookup so grid cells show the grouping name instead of its Id.
            lista2 = Bal.GetEntityObjects()

            Me.AgrupacionRepositoryItemLookUpEdit.DataSource = lista2
            Me.AgrupacionRepositoryItemLookUpEdit.DisplayMember = "Nombre"
            Me.AgrupacionRepositoryItemLookUpEdit.ValueMember = "Id"

            If Me.m_gMaestraList IsNot Nothing AndAlso Me.m_gMaestraList.Count > 0 Then
                For Each lada As CLS_gMaestraInfo In Me.m_gMaestraList
                    '----Aqui normaliza las unidades           
                    Me.SetProgramMessage("Normalizando " & lada.uuid)

                    ' Client income vouchers keep their sign. Every other voucher has Total,
                    ' Subtotal and Iva forced negative; for example, 500 becomes -500 and -500
                    ' stays -500.
                    If String.Compare(lada.Origen, "Clientes") = 0 AndAlso lada.TipoComprobante = "ingreso" Then
                        'Debemos mantenerlo en positivo ya que es un ingreso para el amortiguador
                        lada.Total = lada.Total
                    Else
                        lada.Total = IIf(lada.Total < 0, lada.Total, lada.Total * -1)
                        lada.Subtotal = IIf(lada.Subtotal < 0, lada.Subtotal, lada.Subtotal * -1)
                        lada.Iva = IIf(lada.Iva < 0, lada.Iva, lada.Iva * -1)


                    End If
                    ' Cancelled vouchers are flagged invalid but still shown.
                    If lada.Cancelado Then
                        lada.IsValid = False
                    End If

                    newList.Add(lada)
                    estadoOriginal = lada.Origen

                    Application.DoEvents()
                Next


                ' The grid is bound to the normalized m_gMaestraList itself, so edits to the rows
                ' reach the list that the process button reads.
                Me.ImportGrid2Control1.DataSource = Me.m_gMaestraList
                'Expandiendo el grid
                Me.ImportGrid1View.ExpandAllGroups()
            End If
        Else
            ' An empty or missing result clears the grid instead of leaving old rows.
            Me.ImportGrid2Control1.DataSource = Nothing
        End If

    End Sub

End Class
