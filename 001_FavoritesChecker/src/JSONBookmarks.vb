' Loads a bookmarks JSON file into an AdvTree, lets the user delete checked entries, and writes
' the edited JSON back to the same path. GetBookmarks reads and parses the file into one shared
' JObject and reads the names of the bookmark_bar and other roots. It then builds a root node for
' each non-empty name and recurses through that root's children. Each entry node keeps its own
' JToken in Tag, so RemoveCheckedItems deletes straight from the parsed document before
' SaveBookmark serializes it. GetBookmarks must run first, because removal and saving both work on
' the parsed object.
Imports System.IO
Imports DevComponents.AdvTree
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports W11MPCL

''' <summary>
''' Mirrors the file's two roots into the tree; each entry node's Tag holds the JSON token used to
''' delete it.
''' </summary>
Public Class JsonBookmarks
    Private bookmarkPath As String
    Private AdvTreeControl As DevComponents.AdvTree.AdvTree
    ''' <summary>
    ''' Parsed document shared by loading, removal and saving; the JTokens stored in node tags point
    ''' into it, so removing a token edits this object.
    ''' </summary>
    Private o_JObject As JObject
    Private jsonString As String
    Private nameBookmarksBar As String
    Private nameOther As String
    ''' <summary>
    ''' Holds link nodes only (entries with a name but no date_modified); folders are never added.
    ''' It is filled during loading and pruned after removal.
    ''' </summary>
    Public listCheckedNodesEdgeChrome As New List(Of Node)

    Public Sub New(BookmarkFile As String, BookmarkTree As DevComponents.AdvTree.AdvTree)
        Me.bookmarkPath = BookmarkFile
        Me.AdvTreeControl = BookmarkTree
    End Sub

    ''' <summary>
    ''' Any read, parse or lookup failure ends loading with its message, so the tree can be left
    ''' empty or half filled; the tree's update is ended either way.
    ''' </summary>
    Public Sub GetBookmarks()
        Try
            jsonString = File.ReadAllText(bookmarkPath)
            o_JObject = JObject.Parse(jsonString)
            GetBookmarkFolderName()
            GetAllBookmarks()
            AdvTreeControl.ExpandAll()
        Catch ex As Exception
            AdvTreeControl.EndUpdate()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GetBookmarkFolderName()
        ' A missing roots or root key makes Item return Nothing and the next call throw, which
        ' GetBookmarks catches and reports.
        Dim barObject = o_JObject.Item("roots").Item("bookmark_bar")
        nameBookmarksBar = barObject.Value(Of String)("name")

        Dim otherObject = o_JObject.Item("roots").Item("other")
        nameOther = otherObject.Value(Of String)("name")
    End Sub

    Private Sub GetAllBookmarks()
        AdvTreeControl.BeginUpdate()

        ' A missing or empty name skips this root, since VB compares Nothing as equal to an empty
        ' string.
        If nameBookmarksBar <> "" Then
            Dim rootNode = New Node(nameBookmarksBar)
            ' Root tags hold a path string, not a token; RemoveCheckedItems never casts them
            ' because it returns on nodes without a parent.
            rootNode.Tag = o_JObject("roots")("bookmark_bar").Path
            ' Seven blank cells line up with the seven cells CreateNode adds to every entry.
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            DPI.SetAdvTreeNodeHeight(rootNode)

            AdvTreeControl.Nodes.Add(rootNode)

            ' Leaving out the token makes GetBookmarkChildren start from this root's children
            ' array.
            GetBookmarkChildren(rootNode, , "bookmark_bar")
        End If

        If nameOther <> "" Then
            Dim rootNode = New Node(nameOther)
            rootNode.Tag = o_JObject("roots")("other").Path
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            rootNode.Cells.Add(New Cell(""))
            DPI.SetAdvTreeNodeHeight(rootNode)

            AdvTreeControl.Nodes.Add(rootNode)

            GetBookmarkChildren(rootNode, , "other")
        End If

        AdvTreeControl.EndUpdate()
    End Sub

    Private Sub GetBookmarkChildren(parentNode As Node, Optional jobject As JToken = Nothing, Optional rootName As String = "bookmark_bar")
        ' The top-level call looks up the array by root name; recursive calls pass the token in.
        If jobject Is Nothing Then
            jobject = o_JObject("roots")(rootName)("children")
        End If
        ' An array makes HasKey return False, so arrays fall through to the loop while objects
        ' descend into their children.
        If HasKey(jobject, "children") Then
            GetBookmarkChildren(parentNode, jobject("children"), rootName)
        Else
            Dim cnode As Node
            For Each childToken In jobject
                cnode = Nothing
                ' An entry with date_modified is treated as a folder: its url cell stays blank and
                ' its own children are read beneath it.
                If HasKey(childToken, "date_modified") Then
                    cnode = CreateNode(childToken("id").ToString(), childToken("name").ToString(), childToken("date_added").ToString(), childToken("guid").ToString(), childToken("type").ToString(), , childToken("date_modified").ToString, childToken)
                    GetBookmarkChildren(cnode, childToken("children"), rootName)
                ElseIf HasKey(childToken, "name") Then
                    ' Anything else with a name is a link, and only links go into the check list.
                    cnode = CreateNode(childToken("id").ToString(), childToken("name").ToString(), childToken("date_added").ToString(), childToken("guid").ToString(), childToken("type").ToString(), childToken("url").ToString(), , childToken)
                    listCheckedNodesEdgeChrome.Add(cnode)
                End If
                DPI.SetAdvTreeNodeHeight(cnode)
                parentNode.Nodes.Add(cnode)
            Next
        End If
    End Sub

    Private Function CreateNode(ByVal id As String, ByVal name As String, ByVal dateadded As String, ByVal guidText As String, ByVal nodeType As String, Optional ByVal url As String = "", Optional ByVal datemodified As String = "", Optional token As JToken = Nothing) As Node
        ' Returns Nothing only when both id and type are missing.
        If id Is Nothing AndAlso nodeType Is Nothing Then Return Nothing
        Dim newNode = New Node(name) With {.CheckBoxVisible = True}
        DPI.SetAdvTreeNodeHeight(newNode)
        newNode.Cells.Add(New Cell(url))
        ' Date text is converted for display; text that cannot be converted is kept as it is.
        dateadded = ConvertDate(dateadded)
        newNode.Cells.Add(New Cell(dateadded))
        newNode.Cells.Add(New Cell(nodeType))
        newNode.Cells.Add(New Cell(guidText))
        newNode.Cells.Add(New Cell(id))
        newNode.Cells.Add(New Cell(""))
        newNode.Cells.Add(New Cell(""))
        ' The token lets RemoveCheckedItems remove this entry, wherever the tree has moved the node.
        newNode.Tag = token

        Return newNode
    End Function

    ''' <summary>
    ''' Any exception from the lookup, such as indexing an array by name, counts as the key being
    ''' absent. A key whose value is JSON null still counts as present.
    ''' </summary>
    Private Function HasKey(ByVal jtoken As JToken, Optional ByVal key As String = "children") As Boolean
        Dim keyFound = False
        Try
            If jtoken(key) IsNot Nothing Then
                keyFound = True
            End If
        Catch ex As Exception
        End Try
        Return keyFound
    End Function

    Public Sub RemoveCheckedItems()
        ' Always takes the first checked node, because each removal changes the CheckedNodes
        ' collection.
        Do While AdvTreeControl.CheckedNodes.Count > 0
            Dim checkedNode As DevComponents.AdvTree.Node = AdvTreeControl.CheckedNodes(0)
            If checkedNode IsNot Nothing Then
                Dim pnode As DevComponents.AdvTree.Node = checkedNode.Parent
                ' A checked node without a parent (a root) ends the whole removal at once, so
                ' nothing after the loop runs and the file is not saved.
                If pnode Is Nothing Then Return
                ' The token is removed from the shared document first, then the node is removed
                ' from the tree.
                CType(checkedNode.Tag, JToken).Remove()
                checkedNode.Remove()
            End If
        Loop
        ' Removed links, also those inside a removed folder, leave the Start Check list.
        listCheckedNodesEdgeChrome.RemoveAll(Function(n) n.TreeControl Is Nothing)
        AdvTreeControl.Update()
        SaveBookmark()
    End Sub

    Private Sub SaveBookmark()
        ' sync_metadata is dropped before writing; Remove returns False without error when the key
        ' is absent.
        o_JObject.Remove("sync_metadata")
        Dim output = JsonConvert.SerializeObject(o_JObject, Formatting.Indented)
        ' Overwrites the whole original file with the edited document.
        File.WriteAllText(bookmarkPath, output)
    End Sub

    ''' <summary>
    ''' Replaces both roots' children with arrays built from Child lists, and returns the indented
    ''' JSON text without writing it.
    ''' </summary>
    Private Function SetChildren(bookmarkbar_newchildren As List(Of Child), other_newchildren As List(Of Child)) As String
        o_JObject("roots")("bookmark_bar")("children") = JArray.FromObject(bookmarkbar_newchildren)
        o_JObject("roots")("other")("children") = JArray.FromObject(other_newchildren)
        o_JObject.Remove("sync_metadata")
        Return JsonConvert.SerializeObject(o_JObject, Formatting.Indented)
    End Function

    ''' <summary>
    ''' Removes the first item with a matching id; returning right away keeps the For Each from
    ''' going on over the changed list.
    ''' </summary>
    Private Sub RemoveChildListItem(ByRef Children As List(Of Child), id As String)
        For Each childItem In Children
            If childItem.id = id Then
                Children.Remove(childItem)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' 转换时间格式，将欧陆时间转换为当地时间
    ''' </summary>
    Private Function ConvertDate(OriginalTime As String) As String
        If OriginalTime <> "" Then
            Try
                ' Non-numeric text, or a value out of range for FromFileTimeUtc, throws and is
                ' returned unchanged. Example: 1,000,000 microseconds times 10 gives 10,000,000
                ' ticks of 100 ns, one second past the file-time epoch, shown in local time.
                Dim microseconds As Long = Convert.ToInt64(OriginalTime)
                '微秒转成100纳秒
                Return System.TimeZoneInfo.ConvertTimeFromUtc(DateTime.FromFileTimeUtc(10 * microseconds), System.TimeZoneInfo.Local).ToString
            Catch ex As Exception
                Return OriginalTime
            End Try
        End If
        Return OriginalTime
    End Function
End Class

''' <summary>
''' Plain holder for one entry's fields, used when building replacement children lists.
''' </summary>
Public Class Child
    Public dateadded As String
    Public guid As String
    Public id As String
    Public name As String
    Public type As String
    Public url As String
    Public Sub New(date_added As String, guid As String, id As String, name As String, type As String, url As String)
        Me.dateadded = date_added
        Me.guid = guid
        Me.id = id
        Me.name = name
        Me.type = type
        Me.url = url
    End Sub
End Class
