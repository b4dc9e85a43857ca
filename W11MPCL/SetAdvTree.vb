Imports DevComponents.AdvTree

Namespace W11MPCL
    Public Class SetAdvTree
        ''' <summary>
        ''' Counts visible nodes at every level, expanded or not; a hidden node's subtree is skipped
        ''' as a whole. For example, a visible parent with two visible children gives 3.
        ''' </summary>
        Public Shared Function GetVisibleNodeCount(nodes As NodeCollection) As Integer
            Dim count As Integer = 0
            For Each node As Node In nodes
                If node.Visible Then count += 1 + GetVisibleNodeCount(node.Nodes)
            Next
            Return count
        End Function

        Public Shared Function GetCheckedVisibleNodeCount(nodes As NodeCollection) As Integer
            Dim count As Integer = 0
            For Each node As Node In nodes
                ' An unchecked visible parent still adds its checked visible children, so one
                ' checked child under it counts 1.
                If node.Visible Then count += If(node.Checked, 1, 0) + GetCheckedVisibleNodeCount(node.Nodes)
            Next
            Return count
        End Function

        Public Shared Function GetVisibleSelectedNodeCount(selectedNodes As IEnumerable) As Integer
            ' Cast throws when an element is not a Node.
            Return selectedNodes.Cast(Of Node).Count(Function(n) n.Visible)
        End Function

        ''' <summary>
        ''' Checks or unchecks every node that shows a check box, at every level.
        ''' </summary>
        Public Shared Sub SetAllNodesChecked(nodes As NodeCollection, checked As Boolean)
            For Each node As Node In nodes
                If node.CheckBoxVisible Then node.Checked = checked
                ' The children are visited whether or not the parent shows a check box.
                SetAllNodesChecked(node.Nodes, checked)
            Next
        End Sub

        Public Shared Sub SetNodeAsCriticalElementStyle(node As Node)
            ' Assigning a new ElementStyle replaces the whole node style, not only its text
            ' colour.
            node.Style = New DevComponents.DotNetBar.ElementStyle With {.TextColor = Color.Red}
        End Sub

        Public Shared Sub SetNodeAsDisabledElementStyle(node As Node)
            node.Style = New DevComponents.DotNetBar.ElementStyle With {.TextColor = SystemColors.GrayText}
        End Sub

        Public Shared Sub SetNodeAsNormalElementStyle(node As Node)
            ' Nothing removes the node's own style, so it is drawn with the tree's default.
            node.Style = Nothing
        End Sub

        ''' <summary>
        ''' These are shared by every tree and every caller, so repeating a text on another tree
        ''' continues from the last position.
        ''' </summary>
        Private Shared lastSearchText As String = ""
        Private Shared lastSearchIndex As Integer = -1

        ''' <summary>
        ''' Selects the next node whose text in one of the columns contains text, expanding its
        ''' parents. Returns "position/count" of the match, "0/0" when none matches, "" for no text.
        ''' </summary>
        Public Shared Function SearchAdvTree(tree As AdvTree, text As String, Optional columns As Integer() = Nothing, Optional ignoreCase As Boolean = True) As String
            If text = "" Then
                lastSearchText = ""
                Return ""
            End If
            Dim comparison As StringComparison = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
            Dim matches As New List(Of Node)
            CollectMatches(tree.Nodes, text, columns, comparison, matches)
            ' With no match, lastSearchText is not updated, so the next search with text counts as
            ' a new one.
            If matches.Count = 0 Then Return "0/0"
            ' The same text moves to the next match and wraps around. With 3 matches and index 2,
            ' (2+1) Mod 3 gives 0, the first. A new text starts at 0. Mod also keeps an old index
            ' in range when the match count shrank.
            lastSearchIndex = If(text = lastSearchText, (lastSearchIndex + 1) Mod matches.Count, 0)
            lastSearchText = text
            Dim found As Node = matches(lastSearchIndex)
            found.EnsureVisible()
            tree.SelectedNode = found
            ' The position is 1-based, e.g. "2/3" for the second of three matches.
            Return (lastSearchIndex + 1).ToString & "/" & matches.Count.ToString
        End Function

        ''' <summary>
        ''' The find box's form: the search runs from startNode (the selection when Nothing) once the
        ''' text has minLength characters, matches get matchStyle when one is given, and the box's
        ''' button shows the position, or at most maxCount.
        ''' </summary>
        Public Shared Sub SearchAdvTree(tree As AdvTree, findBox As DevComponents.DotNetBar.Controls.TextBoxX, columns As Integer(), ignoreCase As Boolean, startNode As Node, matchStyle As DevComponents.DotNetBar.ElementStyle, minLength As Integer, maxCount As Integer)
            ' A text shorter than minLength changes nothing, not even the button text.
            If findBox.Text.Length < minLength Then Return
            If startNode IsNot Nothing Then tree.SelectedNode = startNode
            Dim result As String = SearchAdvTree(tree, findBox.Text, columns, ignoreCase)
            If matchStyle IsNot Nothing AndAlso tree.SelectedNode IsNot Nothing Then tree.SelectedNode.Style = matchStyle
            ' The count after '/' is read: "2/15" gives 15, "0/0" gives 0. For "" IndexOf gives
            ' -1, so Substring(0) is "" and Val gives 0.
            Dim count As Integer = CInt(Val(result.Substring(result.IndexOf("/"c) + 1)))
            ' Above maxCount the total is capped: "2/15" with maxCount 10 shows "2/10+".
            findBox.ButtonCustom.Text = If(count > maxCount, result.Substring(0, result.IndexOf("/"c) + 1) & maxCount & "+", result)
        End Sub

        Public Shared Sub ResetSearch(findBox As DevComponents.DotNetBar.Controls.TextBoxX)
            ' Clearing both makes the next search start at the first match.
            lastSearchText = ""
            lastSearchIndex = -1
            findBox.ButtonCustom.Text = ""
        End Sub

        Private Shared Sub CollectMatches(nodes As NodeCollection, text As String, columns As Integer(), comparison As StringComparison, matches As List(Of Node))
            For Each node As Node In nodes
                For i As Integer = 0 To node.Cells.Count - 1
                    ' columns Nothing searches every cell. Exit For adds a node once even when
                    ' several cells match. Hidden and collapsed nodes are searched too.
                    If (columns Is Nothing OrElse columns.Contains(i)) AndAlso node.Cells(i).Text.IndexOf(text, comparison) >= 0 Then
                        matches.Add(node)
                        Exit For
                    End If
                Next
                ' A node is collected before its children, so matches come in top-down tree order.
                CollectMatches(node.Nodes, text, columns, comparison, matches)
            Next
        End Sub
    End Class
End Namespace
