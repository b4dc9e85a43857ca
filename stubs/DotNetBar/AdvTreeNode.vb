' Stand-in for the commercial DevComponents AdvTree control (no package available): the tree's
' nodes and cells, written from the calls in this project. A node holds its cells (cell 0 is the
' node's own text), its child nodes and its check, expand, visible and selection state; changes
' repaint the tree and raise its events.

Imports System.Collections.ObjectModel
Imports DevComponents.DotNetBar

Namespace DevComponents.AdvTree

    Public Class Node
        Private ReadOnly _cells As CellCollection
        Private ReadOnly _nodes As NodeCollection
        Private _checked, _expanded As Boolean
        Private _checkBoxVisible As Boolean
        Private _visible As Boolean = True
        Private _image As Image
        Private _style As ElementStyle
        Friend Owner As NodeCollection

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(text As String)
            _cells = New CellCollection(Me)
            _nodes = New NodeCollection(Me, Nothing)
            _cells.Add(New Cell(text))
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property DataKey As Object

        Public Property Text As String
            Get
                Return _cells(0).Text
            End Get
            Set(value As String)
                _cells(0).Text = value
            End Set
        End Property

        Public ReadOnly Property Cells As CellCollection
            Get
                Return _cells
            End Get
        End Property

        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return _nodes
            End Get
        End Property

        Public ReadOnly Property HasChildNodes As Boolean
            Get
                Return _nodes.Count > 0
            End Get
        End Property

        Public ReadOnly Property Parent As Node
            Get
                Return If(Owner Is Nothing, Nothing, Owner.OwnerNode)
            End Get
        End Property

        Public ReadOnly Property TreeControl As AdvTree
            Get
                If Owner Is Nothing Then Return Nothing
                If Owner.OwnerNode IsNot Nothing Then Return Owner.OwnerNode.TreeControl
                Return Owner.OwnerTree
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(Owner Is Nothing, -1, Owner.IndexOf(Me))
            End Get
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                Changed()
            End Set
        End Property

        Public Property Style As ElementStyle
            Get
                Return _style
            End Get
            Set(value As ElementStyle)
                _style = value
                Changed()
            End Set
        End Property

        Public Property CheckBoxVisible As Boolean
            Get
                Return _checkBoxVisible
            End Get
            Set(value As Boolean)
                _checkBoxVisible = value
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
        ''' Setting it in code raises the tree's AfterCheck with the Code action, as a click does
        ''' with the Mouse action.
        ''' </summary>
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                SetChecked(value, eTreeAction.Code)
            End Set
        End Property

        Friend Sub SetChecked(value As Boolean, action As eTreeAction)
            If _checked = value Then Exit Sub
            _checked = value
            Changed()
            Dim tree = TreeControl
            If tree IsNot Nothing Then tree.RaiseAfterCheck(New AdvTreeCellEventArgs(action, _cells(0)))
        End Sub

        ''' <summary>
        ''' Each change raises the tree's AfterExpand or AfterCollapse.
        ''' </summary>
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                SetExpanded(value, eTreeAction.Code)
            End Set
        End Property

        Friend Sub SetExpanded(value As Boolean, action As eTreeAction)
            If _expanded = value Then Exit Sub
            _expanded = value
            Changed()
            Dim tree = TreeControl
            If tree IsNot Nothing Then tree.RaiseAfterExpandCollapse(New AdvTreeNodeEventArgs(action, Me))
        End Sub

        Public Sub Expand()
            Expanded = True
        End Sub

        ''' <summary>
        ''' Expands the parents and scrolls the tree so this node's row is in view.
        ''' </summary>
        Public Sub EnsureVisible()
            Dim p = Parent
            While p IsNot Nothing
                p.Expanded = True
                p = p.Parent
            End While
            Dim tree = TreeControl
            If tree IsNot Nothing Then tree.ScrollToNode(Me)
        End Sub

        Public Sub Remove()
            If Owner IsNot Nothing Then Owner.Remove(Me)
        End Sub

        Friend Sub Changed()
            Dim tree = TreeControl
            If tree IsNot Nothing Then tree.ContentChanged()
        End Sub

        Friend Function Contains(n As Node) As Boolean
            While n IsNot Nothing
                If n Is Me Then Return True
                n = n.Parent
            End While
            Return False
        End Function
    End Class

    ''' <summary>
    ''' The child nodes of a node or the top nodes of a tree. Add returns the new index. A
    ''' collection made by the tree for SelectedNodes or CheckedNodes only lists nodes and leaves
    ''' their parents alone.
    ''' </summary>
    Public Class NodeCollection
        Inherits Collection(Of Node)

        Friend ReadOnly OwnerNode As Node
        Friend ReadOnly OwnerTree As AdvTree
        Private ReadOnly isList As Boolean

        Friend Sub New(ownerNode As Node, ownerTree As AdvTree)
            Me.OwnerNode = ownerNode
            Me.OwnerTree = ownerTree
        End Sub

        Friend Sub New(nodes As IEnumerable(Of Node))
            isList = True
            For Each n In nodes
                Items.Add(n)
            Next
        End Sub

        Public Shadows Function Add(node As Node) As Integer
            MyBase.Add(node)
            Return Count - 1
        End Function

        Public Sub AddRange(nodes As Node())
            For Each n In nodes
                MyBase.Add(n)
            Next
        End Sub

        Private ReadOnly Property Tree As AdvTree
            Get
                Return If(OwnerNode IsNot Nothing, OwnerNode.TreeControl, OwnerTree)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As Node)
            If Not isList Then
                If item.Owner IsNot Nothing Then
                    Dim oldOwner = item.Owner
                    Dim oldIndex = oldOwner.IndexOf(item)
                    oldOwner.RemoveAt(oldIndex)
                    If oldOwner Is Me AndAlso oldIndex < index Then index -= 1
                End If
                item.Owner = Me
            End If
            MyBase.InsertItem(index, item)
            If Not isList AndAlso Tree IsNot Nothing Then Tree.ContentChanged(True)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item = Me(index)
            Dim t = Tree
            MyBase.RemoveItem(index)
            If isList Then Exit Sub
            item.Owner = Nothing
            If t IsNot Nothing Then t.NodeRemoved(item)
        End Sub

        Protected Overrides Sub ClearItems()
            If isList Then
                MyBase.ClearItems()
                Exit Sub
            End If
            Dim t = Tree
            Dim removed = Items.ToArray()
            MyBase.ClearItems()
            For Each n In removed
                n.Owner = Nothing
                If t IsNot Nothing Then t.NodeRemoved(n)
            Next
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As Node)
            RemoveAt(index)
            Insert(index, item)
        End Sub

        ''' <summary>
        ''' Orders the nodes by comparer (which compares two Node objects), and their children too
        ''' when the tree's DeepSort is set. Nodes that compare equal keep their order.
        ''' </summary>
        Public Sub Sort(comparer As IComparer)
            Dim t = Tree
            SortBy(AddressOf comparer.Compare, t IsNot Nothing AndAlso t.DeepSort)
            If t IsNot Nothing Then t.ContentChanged()
        End Sub

        ''' <summary>
        ''' Reorders the nodes (and with deep their children) by comparison. The order is stable.
        ''' </summary>
        Friend Sub SortBy(comparison As Comparison(Of Node), deep As Boolean)
            Dim sorted = Items.Select(Function(n, i) New KeyValuePair(Of Node, Integer)(n, i)).ToList()
            sorted.Sort(Function(a, b)
                            Dim c = comparison(a.Key, b.Key)
                            Return If(c <> 0, c, a.Value.CompareTo(b.Value))
                        End Function)
            For i = 0 To sorted.Count - 1
                Items(i) = sorted(i).Key
                If deep Then sorted(i).Key.Nodes.SortBy(comparison, True)
            Next
        End Sub
    End Class

    Public Class Cell
        Private _text As String = ""
        Private _hostedItem As BaseItem

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            _text = If(text, "")
        End Sub

        Public ReadOnly Property Images As New CellImages(Me)

        ''' <summary>
        ''' The node that holds this cell.
        ''' </summary>
        Public Property Parent As Node

        ''' <summary>
        ''' The text may be markup: font color, u and a href tags are drawn, and a click on an a
        ''' element raises the tree's MarkupLinkClick with this cell as the sender.
        ''' </summary>
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' An item shown inside the cell; a SwitchButtonItem is drawn as a switch that a click
        ''' turns on or off.
        ''' </summary>
        Public Property HostedItem As BaseItem
            Get
                Return _hostedItem
            End Get
            Set(value As BaseItem)
                _hostedItem = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If Parent IsNot Nothing Then Parent.Changed()
        End Sub
    End Class

    Public Class CellImages
        Private ReadOnly owner As Cell
        Private _image As Image

        Friend Sub New(owner As Cell)
            Me.owner = owner
        End Sub

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                owner.Changed()
            End Set
        End Property
    End Class

    Public Class CellCollection
        Inherits Collection(Of Cell)

        Private ReadOnly owner As Node

        Friend Sub New(owner As Node)
            Me.owner = owner
        End Sub

        Public Shadows Function Add(cell As Cell) As Integer
            MyBase.Add(cell)
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Cell)
            item.Parent = owner
            MyBase.InsertItem(index, item)
            owner.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            owner.Changed()
        End Sub
    End Class

End Namespace
