Namespace Data

    ''' <summary>Tables shared by the framework's forms.</summary>
    Public Class GeneralTables

        ''' <summary>
        ''' The state of a long process as a progress window shows it: one row with a caption, a
        ''' description, the current value and the maximum (percent when the maximum is 100).
        ''' </summary>
        Public Class ProgressTableDataTable
            Inherits DataTable

            ''' <summary>
            ''' NewRow copies these defaults into each new row, so a row starts with empty texts,
            ''' Value 0 and MaxValue 100.
            ''' </summary>
            Public Sub New()
                MyBase.New("ProgressTable")
                Columns.Add("Caption", GetType(String)).DefaultValue = String.Empty
                Columns.Add("Description", GetType(String)).DefaultValue = String.Empty
                Columns.Add("Value", GetType(Integer)).DefaultValue = 0
                Columns.Add("MaxValue", GetType(Integer)).DefaultValue = 100
            End Sub

            ''' <summary>
            ''' The cast succeeds because the NewRowFromBuilder override makes every row of this
            ''' table a ProgressTableRow.
            ''' </summary>
            Public Function NewProgressTableRow() As ProgressTableRow
                Return CType(NewRow(), ProgressTableRow)
            End Function

            ''' <summary>
            ''' The row must come from NewProgressTableRow of this same table; DataTable refuses a
            ''' row that belongs to another table.
            ''' </summary>
            Public Sub AddProgressTableRow(row As ProgressTableRow)
                Rows.Add(row)
            End Sub

            ''' <summary>
            ''' An index outside Rows throws from the underlying collection.
            ''' </summary>
            Default Public ReadOnly Property Item(index As Integer) As ProgressTableRow
                Get
                    Return CType(Rows(index), ProgressTableRow)
                End Get
            End Property

            ''' <summary>
            ''' This override is what lets NewRow, and the DataTable machinery, build typed rows
            ''' instead of plain DataRow.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
                Return New ProgressTableRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(ProgressTableRow)
            End Function

            ''' <summary>
            ''' Clone and Copy call CreateInstance, so copies of the table keep this typed class and
            ''' its columns.
            ''' </summary>
            Protected Overrides Function CreateInstance() As DataTable
                Return New ProgressTableDataTable()
            End Function
        End Class

        Public Class ProgressTableRow
            Inherits DataRow

            ''' <summary>
            ''' Rows are built only through the table, which supplies the builder.
            ''' </summary>
            Protected Friend Sub New(builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Convert.ToString turns DBNull into an empty string, so a null Caption reads as "".
            ''' </summary>
            Public Property Caption As String
                Get
                    Return Convert.ToString(Me("Caption"))
                End Get
                Set(value As String)
                    Me("Caption") = value
                End Set
            End Property

            Public Property Description As String
                Get
                    Return Convert.ToString(Me("Description"))
                End Get
                Set(value As String)
                    Me("Description") = value
                End Set
            End Property

            ''' <summary>
            ''' A DBNull Value reads as 0, the same as the column default.
            ''' </summary>
            Public Property Value As Integer
                Get
                    Return If(IsDBNull(Me("Value")), 0, CInt(Me("Value")))
                End Get
                Set(v As Integer)
                    Me("Value") = v
                End Set
            End Property

            Public Property MaxValue As Integer
                Get
                    ' A DBNull MaxValue reads as 100, matching the column default. With that
                    ' default, Value can be read directly as a percent.
                    Return If(IsDBNull(Me("MaxValue")), 100, CInt(Me("MaxValue")))
                End Get
                Set(v As Integer)
                    Me("MaxValue") = v
                End Set
            End Property
        End Class

    End Class

End Namespace
