Imports DevExpress.XtraPivotGrid

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik

    ''' <summary>
    ''' The month's summary of the imported vouchers by group (origin, voucher type, group against status).
    ''' Clicking a cell selects the groups and statuses under it and raises FocuserRowChanged, so the
    ''' screen that holds the control lists those vouchers.
    ''' The data is the table of CLS_gMaestraBAL.GetResumenMensual: Origen, TipoComprobante, Agrupacion,
    ''' AgrupacionId, Estatus ("Vigente"/"Cancelado"), Comprobantes, Total.
    ''' </summary>
    Public Class CTRL_GeneralAgrupaciones
        Inherits System.Windows.Forms.UserControl

        Public Event FocuserRowChanged(ByVal sender As Object, ByVal e As EventArgs)

        Friend WithEvents PivotGridControl1 As PivotGridControl

        ''' <summary>Year and month of the data shown (set by the screen before loading).</summary>
        Public m_anio As Integer
        Public m_Mes As String

        ''' <summary>The groups (AgrupacionId) under the selected cell.</summary>
        Public Property AgrupacionIdList As List(Of Integer)
        ''' <summary>The statuses under the selected cell; empty means both.</summary>
        Public Property EstatusList As List(Of String)
        ''' <summary>When False the cancelled vouchers are left out of the summary.</summary>
        Public Property IsCancelledVisible As Boolean
        ''' <summary>A yearly summary does not split the columns by status.</summary>
        Public Property IsResumenAnual As Boolean

        Private m_Data As DataTable
        Private m_SelectedCell As Boolean

        Public Sub New()
            PivotGridControl1 = New PivotGridControl With {.Dock = DockStyle.Fill, .Name = "PivotGridControl1"}
            PivotGridControl1.Fields.Add(New PivotGridField("Origen", PivotArea.RowArea) With {.Name = "OrigenField", .AreaIndex = 0})
            PivotGridControl1.Fields.Add(New PivotGridField("TipoComprobante", PivotArea.RowArea) With {.Name = "TipoComprobanteField", .Caption = "Tipo", .AreaIndex = 1})
            PivotGridControl1.Fields.Add(New PivotGridField("Agrupacion", PivotArea.RowArea) With {.Name = "AgrupacionField", .AreaIndex = 2})
            PivotGridControl1.Fields.Add(New PivotGridField("Estatus", PivotArea.ColumnArea) With {.Name = "EstatusField", .AreaIndex = 0})
            PivotGridControl1.Fields.Add(New PivotGridField("Comprobantes", PivotArea.DataArea) With {.Name = "ComprobantesField", .AreaIndex = 0})
            PivotGridControl1.Fields.Add(New PivotGridField("Total", PivotArea.DataArea) With {.Name = "TotalField", .AreaIndex = 1})
            Controls.Add(PivotGridControl1)
            AgrupacionIdList = New List(Of Integer)
            EstatusList = New List(Of String)
        End Sub

        ''' <summary>Shows the summary (Nothing shows an empty one). Cancelled rows stay out unless IsCancelledVisible.</summary>
        Public Sub LoadPivotGridData(ByVal Data As DataTable)
            If Data IsNot Nothing AndAlso Not IsCancelledVisible AndAlso Data.Columns.Contains("Estatus") Then
                Dim rows = Data.Select("Estatus <> 'Cancelado'")
                Dim kept As DataTable = Data.Clone()
                For Each r As DataRow In rows
                    kept.ImportRow(r)
                Next
                Data = kept
            End If
            m_Data = Data
            PivotGridControl1.Fields("EstatusField").Area = If(IsResumenAnual, PivotArea.FilterArea, PivotArea.ColumnArea)
            PivotGridControl1.Fields("EstatusField").Visible = Data IsNot Nothing AndAlso Data.Columns.Contains("Estatus")
            PivotGridControl1.DataSource = Data
        End Sub

        ''' <summary>
        ''' Takes the selection again after a load: the groups of the cell clicked before that are still in
        ''' the data, or every group of the data when none was clicked; then raises FocuserRowChanged.
        ''' </summary>
        Public Sub FocusedCellChanged()
            Dim all As New List(Of Integer)
            If m_Data IsNot Nothing Then
                For Each r As DataRow In m_Data.Rows
                    If Not IsDBNull(r("AgrupacionId")) AndAlso Not all.Contains(CInt(r("AgrupacionId"))) Then all.Add(CInt(r("AgrupacionId")))
                Next
            End If
            If m_SelectedCell AndAlso AgrupacionIdList IsNot Nothing Then
                AgrupacionIdList = AgrupacionIdList.FindAll(Function(x) all.Contains(x))
            Else
                AgrupacionIdList = all
                EstatusList = New List(Of String)
            End If
            RaiseEvent FocuserRowChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub PivotGridControl1_CellClick(ByVal sender As Object, ByVal e As PivotCellEventArgs) Handles PivotGridControl1.CellClick
            Dim ids As New List(Of Integer)
            Dim estatus As New List(Of String)
            Dim rows = e.CreateDrillDownDataSource()
            For i As Integer = 0 To rows.RowCount - 1
                Dim id = rows.GetValue(i, "AgrupacionId")
                If id IsNot Nothing AndAlso Not IsDBNull(id) AndAlso Not ids.Contains(CInt(id)) Then ids.Add(CInt(id))
                Dim st = rows.GetValue(i, "Estatus")
                If st IsNot Nothing AndAlso Not IsDBNull(st) AndAlso Not estatus.Contains(CStr(st)) Then estatus.Add(CStr(st))
            Next
            ' A cell over both statuses (a total) filters none of them.
            If estatus.Count > 1 Then estatus.Clear()
            AgrupacionIdList = ids
            EstatusList = estatus
            m_SelectedCell = True
            RaiseEvent FocuserRowChanged(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
