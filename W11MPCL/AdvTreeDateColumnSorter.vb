Imports DevComponents.AdvTree

Namespace W11MPCL
    ''' <summary>
    ''' Sorts a tree column by the dates its cells hold instead of by their text.
    ''' </summary>
    Public Class AdvTreeDateColumnSorter
        Implements IComparer

        Private ReadOnly columnIndex As Integer
        Private ReadOnly descending As Boolean

        Public Sub New(columnIndex As Integer, descending As Boolean)
            Me.columnIndex = columnIndex
            Me.descending = descending
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer = CellDate(CType(x, Node)).CompareTo(CellDate(CType(y, Node)))
            Return If(descending, -result, result)
        End Function

        Private Function CellDate(node As Node) As Date
            Dim value As Date
            If node.Cells.Count > columnIndex Then Date.TryParse(node.Cells(columnIndex).Text, value)
            Return value
        End Function

        ''' <summary>
        ''' Makes a click on the column's header sort by date; with sortNow the nodes are sorted at
        ''' once in direction.
        ''' </summary>
        Public Shared Sub SortDateColumn(tree As AdvTree, columnIndex As Integer, sortNow As Boolean, direction As eSortDirection)
            Dim column As ColumnHeader = tree.Columns(columnIndex)
            column.SortComparer = New AdvTreeDateColumnSorter(columnIndex, False)
            column.SortComparerReverse = New AdvTreeDateColumnSorter(columnIndex, True)
            If sortNow AndAlso direction <> eSortDirection.None Then
                column.SortDirection = direction
                tree.Nodes.Sort(New AdvTreeDateColumnSorter(columnIndex, direction = eSortDirection.Descending))
            End If
        End Sub
    End Class
End Namespace
