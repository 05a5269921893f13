Imports DevExpress.XtraGrid.Views.Grid

Namespace Common
    ''' <summary>
    ''' Check-box row selection on a GridView: puts the view in check-box multi-select mode and
    ''' gives the checked rows, in grid order, as row handles or as the row objects of the data source.
    ''' </summary>
    Public Class GridCheckBoxRowSelector

        Protected ReadOnly m_View As GridView
        ''' <summary>The checked rows, in grid order, as the last check or uncheck left them: a row removed from the grid stays here until the selection changes.</summary>
        Private m_Rows As Object() = {}

        Public Sub New(ByVal View As GridView)
            m_View = View
            m_View.OptionsSelection.MultiSelect = True
            m_View.OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
            m_View.ClearSelection()
            AddHandler m_View.SelectionChanged, Sub() m_Rows = SelectedHandles().Select(Function(h) m_View.GetRow(h)).ToArray()
        End Sub

        ''' <summary>Row handles of the checked data rows (group rows are left out), in grid order.</summary>
        Protected Function SelectedHandles() As Integer()
            Return m_View.GetSelectedRows().Where(Function(h) h >= 0).OrderBy(Function(h) h).ToArray()
        End Function

        Public ReadOnly Property SelectedCount As Integer
            Get
                Return SelectedHandles().Length
            End Get
        End Property

        ''' <summary>True when there are rows and every one of them is checked.</summary>
        Public ReadOnly Property IsSelectedAll As Boolean
            Get
                Return m_View.DataRowCount > 0 AndAlso SelectedCount = m_View.DataRowCount
            End Get
        End Property

        ''' <summary>The row handle of the index-th checked row.</summary>
        Public Function GetSelectedHandler(ByVal index As Integer) As Integer
            Return SelectedHandles()(index)
        End Function

        ''' <summary>The data-source object (DataRowView, entity …) of the index-th checked row, also after rows checked before it left the grid.</summary>
        Public Function GetSelectedRow(ByVal index As Integer) As Object
            Return m_Rows(index)
        End Function

        Public Sub ClearSelection()
            m_View.ClearSelection()
        End Sub

    End Class

    ''' <summary>Check-mark selection on a GridView: the same check-box row selection under the name older screens use.</summary>
    Public Class GridCheckMarksSelection
        Inherits GridCheckBoxRowSelector

        Public Sub New(ByVal View As GridView)
            MyBase.New(View)
        End Sub
    End Class
End Namespace
