' Stand-in for the commercial DevComponents AdvTree control (no package available): the tree's
' column headers, its enums and event arguments, written from the calls in this project.

Imports System.Collections.ObjectModel

Namespace DevComponents.AdvTree

    Public Enum eSortDirection
        None
        Ascending
        Descending
    End Enum

    Public Enum eCellLayout
        [Default]
        Horizontal
        Vertical
    End Enum

    Public Enum eView
        Tree
        Tile
    End Enum

    Public Enum eTreeAction
        Code
        Mouse
        Keyboard
    End Enum

    Public Class AdvTreeCellEventArgs
        Inherits EventArgs

        Public Sub New(action As eTreeAction, cell As Cell)
            Me.Action = action
            Me.Cell = cell
        End Sub

        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Cell As Cell
    End Class

    Public Class AdvTreeNodeEventArgs
        Inherits EventArgs

        Public Sub New(action As eTreeAction, node As Node)
            Me.Action = action
            Me.Node = node
        End Sub

        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Node As Node
    End Class

    Public Class MarkupLinkClickEventArgs
        Inherits EventArgs

        Public Sub New(hRef As String)
            Me.HRef = hRef
        End Sub

        Public ReadOnly Property HRef As String
    End Class

    ''' <summary>
    ''' Designer-set line colour of the connector; the tree draws no connector lines.
    ''' </summary>
    Public Class NodeConnector
        Public Property LineColor As Color = SystemColors.ControlText
    End Class

    Public Class ColumnWidth
        Private ReadOnly owner As ColumnHeader
        Private _absolute As Integer = 100

        Friend Sub New(owner As ColumnHeader)
            Me.owner = owner
        End Sub

        Public Property Absolute As Integer
            Get
                Return _absolute
            End Get
            Set(value As Integer)
                _absolute = Math.Max(0, value)
                owner.Changed()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Column i shows cell i of every node. A click on the header sorts by the column when
    ''' SortingEnabled: ascending first, then each click turns the order round.
    ''' </summary>
    Public Class ColumnHeader
        Private _text As String = ""
        Private _visible As Boolean = True
        Private _sortDirection As eSortDirection
        Friend Tree As AdvTree

        Public Sub New()
            Width = New ColumnWidth(Me)
        End Sub

        Public Property Name As String = ""
        Public ReadOnly Property Width As ColumnWidth
        Public Property SortingEnabled As Boolean = True

        ''' <summary>
        ''' Compares two Node objects for the ascending order; Nothing compares the column's cell
        ''' texts. Descending uses SortComparerReverse, or this order turned round when that is
        ''' not set.
        ''' </summary>
        Public Property SortComparer As IComparer
        Public Property SortComparerReverse As IComparer

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' Setting a direction sorts the tree's nodes by this column (their children too when the
        ''' tree's DeepSort is set), clears the direction of the other columns, and keeps nodes
        ''' added later in that order.
        ''' </summary>
        Public Property SortDirection As eSortDirection
            Get
                Return _sortDirection
            End Get
            Set(value As eSortDirection)
                _sortDirection = value
                If Tree IsNot Nothing Then Tree.SortColumnChanged(Me)
            End Set
        End Property

        ''' <summary>
        ''' Sets the width to the widest of the header text and the cell texts of the rows shown.
        ''' </summary>
        Public Sub AutoSize()
            If Tree IsNot Nothing Then Width.Absolute = Tree.MeasureColumn(Me)
        End Sub

        Friend Sub ClearSortDirection()
            _sortDirection = eSortDirection.None
        End Sub

        Friend Function Compare(a As Node, b As Node) As Integer
            If _sortDirection = eSortDirection.Descending AndAlso SortComparerReverse IsNot Nothing Then Return SortComparerReverse.Compare(a, b)
            Dim c As Integer
            If SortComparer IsNot Nothing Then
                c = SortComparer.Compare(a, b)
            Else
                c = String.Compare(CellText(a), CellText(b), StringComparison.CurrentCultureIgnoreCase)
            End If
            Return If(_sortDirection = eSortDirection.Descending, -c, c)
        End Function

        Private Function CellText(n As Node) As String
            Dim i = Tree.Columns.IndexOf(Me)
            Return If(i < n.Cells.Count, n.Cells(i).Text, "")
        End Function

        Friend Sub Changed()
            If Tree IsNot Nothing Then Tree.ContentChanged()
        End Sub
    End Class

    Public Class ColumnHeaderCollection
        Inherits Collection(Of ColumnHeader)

        Private ReadOnly owner As AdvTree

        Friend Sub New(owner As AdvTree)
            Me.owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ColumnHeader)
            item.Tree = owner
            MyBase.InsertItem(index, item)
            owner.ContentChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Tree = Nothing
            MyBase.RemoveItem(index)
            owner.ContentChanged()
        End Sub
    End Class

End Namespace
