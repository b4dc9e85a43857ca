' Stand-in for the commercial DevComponents AdvTree control (no package available), written from
' the calls in this project on a WinForms control. It holds nodes with cells under column headers
' and draws them as rows (or as tiles when View is Tile): expand box, check box, image and one
' cell per visible column, the selected row highlighted. Mouse and keys select, check, expand
' and scroll; a header click sorts. Designer-only properties are plain properties.

Imports System.Net
Imports System.Text.RegularExpressions
Imports DevComponents.DotNetBar

Namespace DevComponents.AdvTree

    Public Class AdvTree
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Private Const LevelIndent As Integer = 16
        Private Const CheckSize As Integer = 13
        Private Const TextFlags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPadding

        Private Class Row
            Public Node As Node
            Public Level As Integer
            Public Bounds As Rectangle
        End Class

        Private Enum HotKind
            Expand
            Check
            Link
            Item
        End Enum

        Private Class HotSpot
            Public Bounds As Rectangle
            Public Kind As HotKind
            Public Node As Node
            Public Cell As Cell
            Public HRef As String
        End Class

        Private Class TextRun
            Public Text As String
            Public Color As Color
            Public Underline As Boolean
            Public HRef As String
        End Class

        Private ReadOnly _nodes As NodeCollection
        Private ReadOnly _columns As ColumnHeaderCollection
        Private ReadOnly vBar As New VScrollBar With {.Visible = False}
        Private ReadOnly hBar As New HScrollBar With {.Visible = False}
        Private ReadOnly rows As New List(Of Row)
        Private ReadOnly hotSpots As New List(Of HotSpot)
        Private _selectedNode As Node
        Private sortColumn As ColumnHeader
        Private updateCount As Integer
        Private layoutDirty As Boolean = True
        Private sortPending As Boolean
        Private contentWidth, contentHeight As Integer
        Private linkFont As Font
        Private fontHeight As Integer

        Public Event AfterCheck As EventHandler(Of AdvTreeCellEventArgs)
        Public Event AfterExpand As EventHandler(Of AdvTreeNodeEventArgs)
        Public Event AfterCollapse As EventHandler(Of AdvTreeNodeEventArgs)
        Public Event SelectedIndexChanged As EventHandler
        ''' <summary>Raised with the clicked cell as the sender.</summary>
        Public Event MarkupLinkClick As EventHandler(Of MarkupLinkClickEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _nodes = New NodeCollection(Nothing, Me)
            _columns = New ColumnHeaderCollection(Me)
            BackColor = SystemColors.Window
            AddHandler vBar.ValueChanged, Sub() Invalidate()
            AddHandler hBar.ValueChanged, Sub() Invalidate()
            Controls.Add(vBar)
            Controls.Add(hBar)
        End Sub

#Region "Properties"
        Public Property LicenseKey As String = ""
        Public Property PathSeparator As String = "\"
        ''' <summary>
        ''' This stub only stores the flag and has no node dragging, whereas DotNetBar's AdvTree
        ''' lets the user drag nodes to move them when it is set.
        ''' </summary>
        Public Property DragDropEnabled As Boolean = True
        Public Property DragDropNodeCopyEnabled As Boolean = True
        ''' <summary>
        ''' This stub stores the connector but never draws lines between nodes, as DotNetBar's
        ''' AdvTree does from it.
        ''' </summary>
        Public Property NodesConnector As NodeConnector
        ''' <summary>
        ''' This stub paints its background from BackColor and never reads this style, unlike
        ''' DotNetBar, which draws the control's background and border from it.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public ReadOnly Property Styles As New List(Of ElementStyle)
        ''' <summary>When set, a sort also orders every node's children.</summary>
        Public Property DeepSort As Boolean
        Public Property DoubleClickTogglesNode As Boolean = True

        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return _nodes
            End Get
        End Property

        Public ReadOnly Property Columns As ColumnHeaderCollection
            Get
                Return _columns
            End Get
        End Property

        ''' <summary>The style of nodes that have no Style of their own.</summary>
        Public Property NodeStyle As ElementStyle
        Public Property GridColumnLines As Boolean = True
        ''' <summary>Width of the expand button area before each node; 0 leaves no room and no button.</summary>
        Public Property ExpandWidth As Integer = 14
        ''' <summary>Images drawn instead of the plus and minus boxes when set.</summary>
        Public Property ExpandImage As Image
        Public Property CollapseImage As Image
        ''' <summary>Extra pixels added to the height of every row.</summary>
        Public Property NodeSpacing As Integer
        ''' <summary>Tile shows the nodes as tiles of TileSize laid out in lines, without header.</summary>
        Public Property View As eView
        Public Property TileSize As New Size(150, 100)
        ''' <summary>In a tile, Vertical puts the image above the texts; otherwise it is left of them.</summary>
        Public Property CellLayout As eCellLayout

        ''' <summary>Setting it (also to Nothing) raises SelectedIndexChanged when the selection changes.</summary>
        Public Property SelectedNode As Node
            Get
                Return _selectedNode
            End Get
            Set(value As Node)
                If value Is _selectedNode Then Exit Property
                _selectedNode = value
                ContentChanged()
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The selected node, or none: a list, not the nodes' parent collection.</summary>
        Public ReadOnly Property SelectedNodes As NodeCollection
            Get
                ' This stub holds at most the one selected node, whereas DotNetBar's AdvTree with
                ' MultiSelect can have several here.
                Return New NodeCollection(If(_selectedNode Is Nothing, New Node() {}, {_selectedNode}))
            End Get
        End Property

        ''' <summary>Every checked node of the tree, in tree order: a list, not their parent collection.</summary>
        Public ReadOnly Property CheckedNodes As NodeCollection
            Get
                Return New NodeCollection(AllNodes(_nodes).Where(Function(n) n.Checked))
            End Get
        End Property
#End Region

#Region "Methods"
        Public Sub BeginUpdate()
            updateCount += 1
        End Sub

        Public Sub EndUpdate()
            updateCount = Math.Max(0, updateCount - 1)
            ContentChanged()
        End Sub

        ''' <summary>The designer's initialization holds repainting like BeginUpdate and EndUpdate.</summary>
        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        ''' <summary>Expands every node that has children, raising AfterExpand for each one that was collapsed.</summary>
        Public Sub ExpandAll()
            SetAllExpanded(True)
        End Sub

        Public Sub CollapseAll()
            SetAllExpanded(False)
        End Sub

        Private Sub SetAllExpanded(value As Boolean)
            BeginUpdate()
            For Each n In AllNodes(_nodes).Where(Function(x) x.HasChildNodes).ToList()
                n.Expanded = value
            Next
            EndUpdate()
        End Sub

        ''' <summary>The first node, in tree order, whose DataKey equals key.</summary>
        Public Function FindNodeByDataKey(key As Object) As Node
            Return AllNodes(_nodes).FirstOrDefault(Function(n) Object.Equals(n.DataKey, key))
        End Function

        Private Shared Iterator Function AllNodes(nodes As NodeCollection) As IEnumerable(Of Node)
            For Each n In nodes
                Yield n
                For Each c In AllNodes(n.Nodes)
                    Yield c
                Next
            Next
        End Function
#End Region

#Region "Changes from nodes and columns"
        Friend Sub RaiseAfterCheck(e As AdvTreeCellEventArgs)
            RaiseEvent AfterCheck(Me, e)
        End Sub

        Friend Sub RaiseAfterExpandCollapse(e As AdvTreeNodeEventArgs)
            If e.Node.Expanded Then
                RaiseEvent AfterExpand(Me, e)
            Else
                RaiseEvent AfterCollapse(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Marks the rows for a new layout (and, when nodes were added, for a new sort) and repaints;
        ''' safe from worker threads, which post the repaint to the control's thread.
        ''' </summary>
        Friend Sub ContentChanged(Optional nodesAdded As Boolean = False)
            If nodesAdded Then sortPending = True
            layoutDirty = True
            If updateCount > 0 OrElse Not IsHandleCreated Then Exit Sub
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf Invalidate))
            Else
                Invalidate()
            End If
        End Sub

        Friend Sub NodeRemoved(n As Node)
            ContentChanged()
            If _selectedNode IsNot Nothing AndAlso n.Contains(_selectedNode) Then SelectedNode = Nothing
        End Sub

        Friend Sub SortColumnChanged(column As ColumnHeader)
            If column.SortDirection <> eSortDirection.None Then
                For Each c In _columns
                    If c IsNot column Then c.ClearSortDirection()
                Next
                sortColumn = column
            ElseIf column Is sortColumn Then
                sortColumn = Nothing
            End If
            ContentChanged(True)
        End Sub

        Friend Function MeasureColumn(column As ColumnHeader) As Integer
            EnsureLayout()
            Dim i = _columns.IndexOf(column)
            Dim w = TextRenderer.MeasureText(column.Text, Font).Width + 16
            For Each r In rows
                Dim n = r.Node
                Dim need = 8
                If i = 0 Then need += r.Level * LevelIndent + ExpandWidth + If(n.CheckBoxVisible, CheckSize + 4, 0) + If(n.Image Is Nothing, 0, n.Image.Width + 3)
                If i < n.Cells.Count Then
                    Dim c = n.Cells(i)
                    need += TextRenderer.MeasureText(String.Concat(ParseRuns(c.Text).Select(Function(t) t.Text)), Font).Width
                    If c.Images.Image IsNot Nothing Then need += c.Images.Image.Width + 3
                    If c.HostedItem IsNot Nothing Then need += c.HostedItem.PreferredWidth(Font, r.Bounds.Height)
                End If
                w = Math.Max(w, need)
            Next
            Return w
        End Function

        Friend Sub ScrollToNode(n As Node)
            EnsureLayout()
            Dim r = rows.FirstOrDefault(Function(x) x.Node Is n)
            If r Is Nothing OrElse Not vBar.Visible Then Exit Sub
            Dim viewH = ViewRect().Height
            Dim top = vBar.Value
            If r.Bounds.Top < top Then
                top = r.Bounds.Top
            ElseIf r.Bounds.Bottom > top + viewH Then
                top = r.Bounds.Bottom - viewH
            End If
            vBar.Value = Math.Max(0, Math.Min(top, vBar.Maximum - vBar.LargeChange + 1))
        End Sub
#End Region

#Region "Layout"
        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return If(_columns.Count > 0 AndAlso View = eView.Tree, fontHeight + 8, 0)
            End Get
        End Property

        Private Function ViewRect() As Rectangle
            Return Rectangle.FromLTRB(0, HeaderHeight, ClientSize.Width - If(vBar.Visible, vBar.Width, 0), ClientSize.Height - If(hBar.Visible, hBar.Height, 0))
        End Function

        Private Sub EnsureLayout()
            If Not layoutDirty Then Exit Sub
            layoutDirty = False
            fontHeight = Font.Height
            If sortPending Then
                sortPending = False
                If sortColumn IsNot Nothing Then _nodes.SortBy(AddressOf sortColumn.Compare, DeepSort)
            End If
            rows.Clear()
            contentHeight = 0
            AddRows(_nodes, 0)
            contentWidth = 0
            If View = eView.Tile Then
                Dim tw = Math.Max(1, TileSize.Width), th = Math.Max(1, TileSize.Height)
                Dim perLine = Math.Max(1, (ClientSize.Width - vBar.Width) \ tw)
                For i = 0 To rows.Count - 1
                    rows(i).Bounds = New Rectangle((i Mod perLine) * tw, (i \ perLine) * th, tw, th)
                Next
                contentHeight = ((rows.Count + perLine - 1) \ perLine) * th
            Else
                For Each c In _columns
                    If c.Visible Then contentWidth += c.Width.Absolute
                Next
            End If
            UpdateScrollBars()
        End Sub

        Private Sub AddRows(nodes As NodeCollection, level As Integer)
            For Each n In nodes
                If Not n.Visible Then Continue For
                Dim h = RowHeight(n)
                rows.Add(New Row With {.Node = n, .Level = level, .Bounds = New Rectangle(0, contentHeight, 0, h)})
                contentHeight += h
                If n.Expanded Then AddRows(n.Nodes, level + 1)
            Next
        End Sub

        Private Function RowHeight(n As Node) As Integer
            Dim h = fontHeight
            If n.Image IsNot Nothing Then h = Math.Max(h, n.Image.Height)
            For Each c In n.Cells
                If c.Images.Image IsNot Nothing Then h = Math.Max(h, c.Images.Image.Height)
            Next
            Return h + 6 + NodeSpacing
        End Function

        Private Sub UpdateScrollBars()
            Dim w = ClientSize.Width, h = ClientSize.Height - HeaderHeight
            Dim needV = contentHeight > h
            Dim needH = contentWidth > w - If(needV, vBar.Width, 0)
            If needH AndAlso Not needV Then needV = contentHeight > h - hBar.Height
            SetBar(vBar, needV, contentHeight, h - If(needH, hBar.Height, 0))
            SetBar(hBar, needH, contentWidth, w - If(needV, vBar.Width, 0))
            vBar.SetBounds(ClientSize.Width - vBar.Width, 0, vBar.Width, ClientSize.Height - If(needH, hBar.Height, 0))
            hBar.SetBounds(0, ClientSize.Height - hBar.Height, ClientSize.Width - If(needV, vBar.Width, 0), hBar.Height)
        End Sub

        Private Shared Sub SetBar(bar As ScrollBar, needed As Boolean, content As Integer, view As Integer)
            bar.Visible = needed
            If Not needed Then
                bar.Value = 0
                Exit Sub
            End If
            bar.Maximum = content - 1
            bar.LargeChange = Math.Max(1, view)
            bar.SmallChange = 20
            bar.Value = Math.Max(0, Math.Min(bar.Value, content - view))
        End Sub

        ''' <summary>A row's bounds in client coordinates.</summary>
        Private Function RowBounds(r As Row) As Rectangle
            Dim y = r.Bounds.Y + HeaderHeight - If(vBar.Visible, vBar.Value, 0)
            If View = eView.Tile Then Return New Rectangle(r.Bounds.X, y, r.Bounds.Width, r.Bounds.Height)
            Return New Rectangle(-If(hBar.Visible, hBar.Value, 0), y, Math.Max(contentWidth, ViewRect().Width), r.Bounds.Height)
        End Function

        Private Function NodeAt(p As Point) As Node
            If p.Y < HeaderHeight OrElse Not ViewRect().Contains(p) Then Return Nothing
            Dim r = rows.FirstOrDefault(Function(x) RowBounds(x).Contains(p))
            Return If(r Is Nothing, Nothing, r.Node)
        End Function

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            ContentChanged()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            linkFont = Nothing
            ContentChanged()
        End Sub
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            EnsureLayout()
            Dim g = e.Graphics
            hotSpots.Clear()
            If linkFont Is Nothing Then linkFont = New Font(Font, Font.Style Or FontStyle.Underline)
            Dim area = ViewRect()
            g.SetClip(area)
            For Each r In rows
                Dim b = RowBounds(r)
                If b.Bottom < area.Top OrElse b.Top > area.Bottom Then Continue For
                If View = eView.Tile Then
                    PaintTile(g, r.Node, b)
                Else
                    PaintRow(g, r, b, area)
                End If
            Next
            g.ResetClip()
            If HeaderHeight > 0 Then PaintHeader(g)
            If vBar.Visible AndAlso hBar.Visible Then g.FillRectangle(SystemBrushes.Control, hBar.Right, vBar.Bottom, vBar.Width, hBar.Height)
            MyBase.OnPaint(e)
        End Sub

        Private Function TextColorOf(n As Node, selected As Boolean) As Color
            If selected Then Return SystemColors.HighlightText
            For Each st In {n.Style, NodeStyle}
                If st IsNot Nothing AndAlso Not st.TextColor.IsEmpty Then Return st.TextColor
            Next
            Return ForeColor
        End Function

        Private Sub PaintRow(g As Graphics, r As Row, b As Rectangle, area As Rectangle)
            Dim n = r.Node
            Dim selected = n Is _selectedNode
            If selected Then g.FillRectangle(SystemBrushes.Highlight, b)
            If _columns.Count = 0 Then
                ' Without columns the cells follow each other on the row.
                Dim x = PaintNodeParts(g, r, b)
                For Each c In n.Cells
                    x += PaintCell(g, c, Rectangle.FromLTRB(x, b.Top, Math.Max(x, b.Right), b.Bottom), selected) + 12
                Next
                Exit Sub
            End If
            Dim left = b.X
            For i = 0 To _columns.Count - 1
                Dim col = _columns(i)
                If Not col.Visible Then Continue For
                Dim cr As New Rectangle(left, b.Y, col.Width.Absolute, b.Height)
                left += cr.Width
                g.SetClip(Rectangle.Intersect(area, cr))
                If i = 0 Then cr = Rectangle.FromLTRB(PaintNodeParts(g, r, cr), cr.Top, Math.Max(cr.Left, cr.Right), cr.Bottom)
                If i < n.Cells.Count Then PaintCell(g, n.Cells(i), cr, selected)
                g.SetClip(area)
                If GridColumnLines Then g.DrawLine(SystemPens.ControlLight, left - 1, b.Top, left - 1, b.Bottom - 1)
            Next
            ' Cells past the last column follow it on the row.
            For i = _columns.Count To n.Cells.Count - 1
                left += PaintCell(g, n.Cells(i), Rectangle.FromLTRB(left, b.Top, Math.Max(left, area.Right), b.Bottom), selected) + 12
            Next
        End Sub

        ''' <summary>Draws indent, expand button, check box and node image; returns where the text starts.</summary>
        Private Function PaintNodeParts(g As Graphics, r As Row, cr As Rectangle) As Integer
            Dim n = r.Node
            Dim x = cr.X + r.Level * LevelIndent
            Dim midY = cr.Y + cr.Height \ 2
            If ExpandWidth > 0 Then
                If n.HasChildNodes Then
                    Dim img = If(n.Expanded, CollapseImage, ExpandImage)
                    Dim box As Rectangle
                    If img IsNot Nothing Then
                        box = New Rectangle(x + (ExpandWidth - img.Width) \ 2, midY - img.Height \ 2, img.Width, img.Height)
                        g.DrawImage(img, box)
                    Else
                        box = New Rectangle(x + (ExpandWidth - 9) \ 2, midY - 4, 8, 8)
                        g.FillRectangle(SystemBrushes.Window, box)
                        g.DrawRectangle(SystemPens.ControlDark, box)
                        g.DrawLine(SystemPens.ControlText, box.X + 2, midY, box.Right - 2, midY)
                        If Not n.Expanded Then g.DrawLine(SystemPens.ControlText, box.X + 4, box.Y + 2, box.X + 4, box.Bottom - 2)
                    End If
                    box.Inflate(3, 3)
                    hotSpots.Add(New HotSpot With {.Bounds = box, .Kind = HotKind.Expand, .Node = n})
                End If
                x += ExpandWidth
            End If
            If n.CheckBoxVisible Then
                Dim box As New Rectangle(x + 1, midY - CheckSize \ 2, CheckSize, CheckSize)
                ControlPaint.DrawCheckBox(g, box, If(n.Checked, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                hotSpots.Add(New HotSpot With {.Bounds = box, .Kind = HotKind.Check, .Node = n})
                x += CheckSize + 4
            End If
            If n.Image IsNot Nothing Then
                g.DrawImage(n.Image, x, midY - n.Image.Height \ 2, n.Image.Width, n.Image.Height)
                x += n.Image.Width + 3
            End If
            Return x
        End Function

        ''' <summary>Draws a cell's image, hosted item and (markup) text into cr; returns the width used.</summary>
        Private Function PaintCell(g As Graphics, cell As Cell, cr As Rectangle, selected As Boolean) As Integer
            Dim n = cell.Parent
            Dim x = cr.X + 2
            Dim img = cell.Images.Image
            If img IsNot Nothing Then
                g.DrawImage(img, x, cr.Y + (cr.Height - img.Height) \ 2, img.Width, img.Height)
                x += img.Width + 3
            End If
            Dim item = cell.HostedItem
            If item IsNot Nothing AndAlso item.Visible Then
                item.ContainerControl = Me
                Dim ir = Rectangle.FromLTRB(x, cr.Top + 1, Math.Max(cr.Right - 2, x + item.PreferredWidth(Font, cr.Height)), cr.Bottom - 1)
                item.Bounds = ir
                item.Paint(g, ir, Font, False)
                hotSpots.Add(New HotSpot With {.Bounds = ir, .Kind = HotKind.Item, .Node = n, .Cell = cell})
                x = ir.Right
            End If
            Dim color = TextColorOf(n, selected)
            For Each run In ParseRuns(cell.Text)
                Dim f = If(run.Underline, linkFont, Font)
                Dim sz = TextRenderer.MeasureText(g, run.Text, f, Size.Empty, TextFlags)
                Dim rr As New Rectangle(x, cr.Y, Math.Max(0, Math.Min(sz.Width, cr.Right - x)), cr.Height)
                Dim c = If(selected OrElse run.Color.IsEmpty, If(run.HRef IsNot Nothing AndAlso Not selected, SystemColors.HotTrack, color), run.Color)
                TextRenderer.DrawText(g, run.Text, f, rr, c, TextFlags Or TextFormatFlags.EndEllipsis)
                If run.HRef IsNot Nothing Then hotSpots.Add(New HotSpot With {.Bounds = rr, .Kind = HotKind.Link, .Node = n, .Cell = cell, .HRef = run.HRef})
                x += sz.Width
            Next
            Return x - cr.X
        End Function

        Private Sub PaintTile(g As Graphics, n As Node, b As Rectangle)
            Dim inner = Rectangle.Inflate(b, -3, -3)
            Dim selected = n Is _selectedNode
            If selected Then g.FillRectangle(SystemBrushes.Highlight, inner)
            Dim img = n.Image
            Dim textRect = Rectangle.Inflate(inner, -4, -4)
            Dim flags = TextFormatFlags.NoPrefix Or TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis
            If img IsNot Nothing Then
                If CellLayout = eCellLayout.Vertical Then
                    g.DrawImage(img, inner.X + (inner.Width - img.Width) \ 2, textRect.Y, img.Width, img.Height)
                    textRect = Rectangle.FromLTRB(textRect.Left, textRect.Top + img.Height + 4, textRect.Right, textRect.Bottom)
                Else
                    g.DrawImage(img, textRect.X, inner.Y + (inner.Height - img.Height) \ 2, img.Width, img.Height)
                    textRect = Rectangle.FromLTRB(textRect.Left + img.Width + 4, textRect.Top, textRect.Right, textRect.Bottom)
                End If
            End If
            flags = flags Or If(CellLayout = eCellLayout.Vertical, TextFormatFlags.HorizontalCenter, TextFormatFlags.VerticalCenter)
            Dim text = String.Join(vbCrLf, n.Cells.Select(Function(c) String.Concat(ParseRuns(c.Text).Select(Function(t) t.Text))).Where(Function(s) s <> ""))
            TextRenderer.DrawText(g, text, Font, textRect, TextColorOf(n, selected), flags)
        End Sub

        Private Sub PaintHeader(g As Graphics)
            Dim hr As New Rectangle(0, 0, ClientSize.Width, HeaderHeight)
            Using b As New Drawing2D.LinearGradientBrush(hr, SystemColors.Window, SystemColors.Control, 90.0F)
                g.FillRectangle(b, hr)
            End Using
            Dim x = -If(hBar.Visible, hBar.Value, 0)
            For Each c In _columns
                If Not c.Visible Then Continue For
                Dim r As New Rectangle(x, 0, c.Width.Absolute, HeaderHeight)
                x += r.Width
                TextRenderer.DrawText(g, c.Text, Font, Rectangle.FromLTRB(r.Left + 4, r.Top, r.Right - 14, r.Bottom), ForeColor, TextFlags Or TextFormatFlags.EndEllipsis)
                If c Is sortColumn Then
                    Dim ax = r.Right - 12, ay = r.Height \ 2
                    Dim tri = If(c.SortDirection = eSortDirection.Ascending,
                                 {New Point(ax, ay + 2), New Point(ax + 8, ay + 2), New Point(ax + 4, ay - 2)},
                                 {New Point(ax, ay - 2), New Point(ax + 8, ay - 2), New Point(ax + 4, ay + 2)})
                    g.FillPolygon(SystemBrushes.ControlDark, tri)
                End If
                g.DrawLine(SystemPens.ControlDark, r.Right - 1, 3, r.Right - 1, r.Bottom - 4)
            Next
            g.DrawLine(SystemPens.ControlDark, 0, hr.Bottom - 1, hr.Right, hr.Bottom - 1)
        End Sub
#End Region

#Region "Markup"
        Private Shared ReadOnly tagPattern As New Regex("<(/?)(\w+)([^>]*)>")

        ''' <summary>
        ''' Splits a cell text into runs. A text that starts with a font, u or a tag is markup: the
        ''' tags set colour, underline and link, the rest of the tags are dropped.
        ''' </summary>
        Private Shared Function ParseRuns(text As String) As List(Of TextRun)
            Dim runs As New List(Of TextRun)
            Dim first = tagPattern.Match(text)
            If Not first.Success OrElse first.Index <> 0 OrElse Not {"font", "u", "a"}.Contains(first.Groups(2).Value.ToLowerInvariant()) Then
                runs.Add(New TextRun With {.Text = text})
                Return runs
            End If
            Dim colors As New Stack(Of Color)
            Dim underline = 0, pos = 0
            Dim href As String = Nothing
            For Each m As Match In tagPattern.Matches(text & "<end>")
                If m.Index > pos Then
                    runs.Add(New TextRun With {.Text = WebUtility.HtmlDecode(text.Substring(pos, m.Index - pos)),
                             .Color = If(colors.Count > 0, colors.Peek(), Color.Empty), .Underline = underline > 0, .HRef = href})
                End If
                pos = m.Index + m.Length
                Dim closing = m.Groups(1).Value = "/"
                Select Case m.Groups(2).Value.ToLowerInvariant()
                    Case "font"
                        If closing Then
                            If colors.Count > 0 Then colors.Pop()
                        Else
                            colors.Push(MarkupColor(Attribute(m.Groups(3).Value, "color"), If(colors.Count > 0, colors.Peek(), Color.Empty)))
                        End If
                    Case "u"
                        underline += If(closing, -1, 1)
                    Case "a"
                        href = If(closing, Nothing, If(Attribute(m.Groups(3).Value, "href"), ""))
                End Select
            Next
            Return runs
        End Function

        Private Shared Function Attribute(attributes As String, name As String) As String
            Dim m = Regex.Match(attributes, name & "\s*=\s*[""']([^""']*)[""']", RegexOptions.IgnoreCase)
            Return If(m.Success, m.Groups(1).Value, Nothing)
        End Function

        Private Shared Function MarkupColor(value As String, fallback As Color) As Color
            Try
                If value IsNot Nothing Then Return ColorTranslator.FromHtml(value)
            Catch ex As Exception
            End Try
            Return fallback
        End Function
#End Region

#Region "Mouse and keys"
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            EnsureLayout()
            If e.Y < HeaderHeight Then
                If e.Button = MouseButtons.Left Then HeaderClick(e.X)
                Exit Sub
            End If
            Dim hot = If(e.Button = MouseButtons.Left, hotSpots.FirstOrDefault(Function(h) h.Bounds.Contains(e.Location)), Nothing)
            If hot IsNot Nothing Then
                Select Case hot.Kind
                    Case HotKind.Expand
                        hot.Node.SetExpanded(Not hot.Node.Expanded, eTreeAction.Mouse)
                        Exit Sub
                    Case HotKind.Check
                        hot.Node.SetChecked(Not hot.Node.Checked, eTreeAction.Mouse)
                        Exit Sub
                End Select
            End If
            Dim n = NodeAt(e.Location)
            If n IsNot Nothing Then SelectedNode = n
            If hot Is Nothing Then Exit Sub
            If hot.Kind = HotKind.Link Then
                RaiseEvent MarkupLinkClick(hot.Cell, New MarkupLinkClickEventArgs(hot.HRef))
            ElseIf hot.Kind = HotKind.Item AndAlso hot.Cell.HostedItem IsNot Nothing Then
                hot.Cell.HostedItem.OnItemClick()
            End If
        End Sub

        Private Sub HeaderClick(x As Integer)
            Dim left = -If(hBar.Visible, hBar.Value, 0)
            For Each c In _columns
                If Not c.Visible Then Continue For
                left += c.Width.Absolute
                If x < left Then
                    If c.SortingEnabled Then
                        c.SortDirection = If(c Is sortColumn AndAlso c.SortDirection = eSortDirection.Ascending, eSortDirection.Descending, eSortDirection.Ascending)
                    End If
                    Exit Sub
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If Not DoubleClickTogglesNode OrElse hotSpots.Any(Function(h) h.Bounds.Contains(e.Location)) Then Exit Sub
            Dim n = NodeAt(e.Location)
            If n IsNot Nothing AndAlso n.HasChildNodes Then n.SetExpanded(Not n.Expanded, eTreeAction.Mouse)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not vBar.Visible Then Exit Sub
            Dim v = vBar.Value - Math.Sign(e.Delta) * 3 * (fontHeight + 6)
            vBar.Value = Math.Max(0, Math.Min(v, vBar.Maximum - vBar.LargeChange + 1))
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Space
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            EnsureLayout()
            Dim i = rows.FindIndex(Function(r) r.Node Is _selectedNode)
            Dim n = _selectedNode
            Select Case e.KeyCode
                Case Keys.Down
                    If i < rows.Count - 1 Then SelectedNode = rows(i + 1).Node
                Case Keys.Up
                    If i > 0 Then SelectedNode = rows(i - 1).Node
                Case Keys.Right
                    If n IsNot Nothing AndAlso n.HasChildNodes Then n.SetExpanded(True, eTreeAction.Keyboard)
                Case Keys.Left
                    If n IsNot Nothing Then n.SetExpanded(False, eTreeAction.Keyboard)
                Case Keys.Space
                    If n IsNot Nothing AndAlso n.CheckBoxVisible Then n.SetChecked(Not n.Checked, eTreeAction.Keyboard)
                Case Else
                    Exit Sub
            End Select
            e.Handled = True
            If _selectedNode IsNot Nothing Then ScrollToNode(_selectedNode)
        End Sub
#End Region

    End Class

End Namespace
