' Stand-in for the commercial DevComponents DotNetBar controls (no package available):
' styled panels, the collapsible panel and the tab control, built on WinForms panels.
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar

    ''' <summary>A colour given directly or as a part of the colour scheme (taken from the system colours).</summary>
    Public Class ItemStyleColor
        Public Property Color As Color
        Public Property ColorSchemePart As eColorSchemePart

        Friend Function Resolve(fallback As Color) As Color
            If Not Color.IsEmpty Then Return Color
            Select Case ColorSchemePart
                Case eColorSchemePart.PanelBackground : Return SystemColors.Control
                Case eColorSchemePart.PanelBackground2 : Return SystemColors.ControlLight
                Case eColorSchemePart.PanelBorder, eColorSchemePart.BarDockedBorder : Return SystemColors.ControlDark
                Case eColorSchemePart.PanelText, eColorSchemePart.ItemText : Return SystemColors.ControlText
            End Select
            Return fallback
        End Function
    End Class

    ''' <summary>How a panel or title is drawn: gradient background, border and aligned text.</summary>
    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New ItemStyleColor
        Public ReadOnly Property BackColor2 As New ItemStyleColor
        Public ReadOnly Property BorderColor As New ItemStyleColor
        Public ReadOnly Property ForeColor As New ItemStyleColor
        Public Property Border As eBorderType
        Public Property BorderSide As eBorderSide
        Public Property GradientAngle As Integer

        Friend Sub Paint(g As Graphics, r As Rectangle, textArea As Rectangle, text As String, font As Font, back As Color, fore As Color, vertical As Boolean)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Dim c1 = BackColor1.Resolve(back)
            Using b As New LinearGradientBrush(r, c1, BackColor2.Resolve(c1), GradientAngle)
                g.FillRectangle(b, r)
            End Using
            Select Case Border
                Case eBorderType.SingleLine
                    Using p As New Pen(BorderColor.Resolve(SystemColors.ControlDark))
                        g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                    End Using
                Case eBorderType.RaisedInner
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedInner)
            End Select
            If String.IsNullOrEmpty(text) Then Return
            Using sf As New StringFormat With {.Alignment = Alignment, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter},
                  b As New SolidBrush(ForeColor.Resolve(fore))
                sf.FormatFlags = StringFormatFlags.NoWrap
                If vertical Then
                    ' Written downwards: turned a quarter clockwise about the area's top right corner.
                    Dim state = g.Save()
                    g.TranslateTransform(textArea.Right, textArea.Top)
                    g.RotateTransform(90)
                    g.DrawString(text, font, b, New RectangleF(3, 1, textArea.Height - 6, textArea.Width - 2), sf)
                    g.Restore(state)
                Else
                    g.DrawString(text, font, b, Rectangle.Inflate(textArea, -3, -1), sf)
                End If
            End Using
        End Sub
    End Class

    ''' <summary>A panel drawn with its Style, showing its Text.</summary>
    Public Class PanelEx
        Inherits Panel

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            Style = New ItemStyle()
        End Sub

        ''' <summary>
        ''' CanvasColor, ColorSchemeStyle and DisabledBackColor are only stored. No painting in this
        ''' stub reads them, so setting them changes nothing on screen. In DotNetBar, CanvasColor is
        ''' the base colour behind and blended with the style, ColorSchemeStyle picks the colour
        ''' scheme, and DisabledBackColor is the background of a disabled panel.
        ''' </summary>
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DisabledBackColor As Color
        Public ReadOnly Property Style As ItemStyle

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Style.Paint(e.Graphics, ClientRectangle, ClientRectangle, Text, Font, BackColor, ForeColor, False)
        End Sub
    End Class

    Public Class TabControlPanel
        Inherits PanelEx
    End Class

    Public Class ExpandedChangeEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' A panel under a title bar. Collapsing shrinks it to the title bar (or, for RightToLeft, to a
    ''' strip as wide as the title is high, with the title written downwards) and raises ExpandedChanged.
    ''' </summary>
    Public Class ExpandablePanel
        Inherits PanelEx

        Private mExpanded As Boolean = True
        Private mTitleText As String = ""
        Private expandedSize As Integer

        Public Sub New()
            TitleStyle = New ItemStyle()
        End Sub

        Public Property CollapseDirection As eCollapseDirection
        Public Property ExpandOnTitleClick As Boolean
        Public Property HideControlsWhenCollapsed As Boolean
        Public Property ExpandButtonVisible As Boolean = True
        Public Property TitleHeight As Integer = 26
        Public ReadOnly Property TitleStyle As ItemStyle

        Public Event ExpandedChanged(sender As Object, e As ExpandedChangeEventArgs)

        Public Property TitleText As String
            Get
                Return mTitleText
            End Get
            Set(value As String)
                mTitleText = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return mExpanded
            End Get
            Set(value As Boolean)
                If value = mExpanded Then Return
                mExpanded = value
                Dim t = TitleBarHeight
                If CollapseDirection = eCollapseDirection.RightToLeft Then
                    If value Then Width = expandedSize Else expandedSize = Width : Width = t
                Else
                    If value Then Height = expandedSize Else expandedSize = Height : Height = t
                End If
                If HideControlsWhenCollapsed Then
                    For Each c As Control In Controls
                        c.Visible = value
                    Next
                End If
                Invalidate()
                RaiseEvent ExpandedChanged(Me, New ExpandedChangeEventArgs())
            End Set
        End Property

        Private ReadOnly Property TitleBarHeight As Integer
            Get
                Return CInt(TitleHeight * Dpi.Factor.Height)
            End Get
        End Property

        Private ReadOnly Property Vertical As Boolean
            Get
                Return Not mExpanded AndAlso CollapseDirection = eCollapseDirection.RightToLeft
            End Get
        End Property

        Private ReadOnly Property TitleRectangle As Rectangle
            Get
                Return If(Vertical, ClientRectangle, New Rectangle(0, 0, ClientSize.Width, TitleBarHeight))
            End Get
        End Property

        Private ReadOnly Property ButtonRectangle As Rectangle
            Get
                Dim t = TitleBarHeight
                Return If(Vertical, New Rectangle(0, 0, t, t), New Rectangle(ClientSize.Width - t, 0, t, t))
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim t = TitleBarHeight
                Return New Rectangle(0, t, ClientSize.Width, Math.Max(0, ClientSize.Height - t))
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim title = TitleRectangle
            If ExpandButtonVisible Then
                If Vertical Then title = Rectangle.FromLTRB(0, ButtonRectangle.Bottom, title.Right, title.Bottom) Else title.Width -= TitleBarHeight
            End If
            TitleStyle.Paint(e.Graphics, TitleRectangle, title, mTitleText, Font, BackColor, ForeColor, Vertical)
            If Not ExpandButtonVisible Then Return
            ' An arrow pointing the way the panel will move when clicked.
            Dim b = ButtonRectangle
            Dim c As New Point(b.X + b.Width \ 2, b.Y + b.Height \ 2)
            Dim s = Math.Max(3, b.Height \ 5)
            Dim towardsCollapse = mExpanded
            Dim arrow As Point()
            If CollapseDirection = eCollapseDirection.RightToLeft Then
                Dim d = If(towardsCollapse, -s, s)
                arrow = {New Point(c.X + d, c.Y), New Point(c.X - d, c.Y - s), New Point(c.X - d, c.Y + s)}
            Else
                Dim d = If(towardsCollapse, -s, s)
                arrow = {New Point(c.X, c.Y + d), New Point(c.X - s, c.Y - d), New Point(c.X + s, c.Y - d)}
            End If
            e.Graphics.FillPolygon(SystemBrushes.ControlText, arrow)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left OrElse Not TitleRectangle.Contains(e.Location) Then Return
            If ExpandOnTitleClick OrElse ExpandButtonVisible AndAlso ButtonRectangle.Contains(e.Location) Then Expanded = Not mExpanded
        End Sub
    End Class

    Public Class SuperTabStripSelectedTabChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A tab of a SuperTabControl; its AttachedControl is shown while it is selected.</summary>
    Public Class SuperTabItem
        Inherits ButtonItem

        Public Property AttachedControl As Control
        Public Property GlobalItem As Boolean

        Friend Overrides Sub OnItemClick()
            Dim host = TryCast(ContainerControl, SuperTabControl)
            If host IsNot Nothing Then host.SelectedTab = Me
        End Sub
    End Class

    Public Class SuperTabControlPanel
        Inherits Panel

        Public Property TabItem As SuperTabItem
    End Class

    ''' <summary>The close and menu boxes at the end of a tab strip.</summary>
    Public Class SuperTabControlBox
        Inherits BaseItem

        ''' <summary>
        ''' Both boxes are plain items that this stub never draws or responds to clicks on. In
        ''' DotNetBar, the control box at the end of the tab strip shows a close button and a menu
        ''' listing the tabs.
        ''' </summary>
        Public ReadOnly Property CloseBox As New BaseItem
        Public ReadOnly Property MenuBox As New BaseItem
    End Class

    ''' <summary>
    ''' A strip of tabs over the panels of the tabs. Only the selected tab's panel is visible; a
    ''' click on an enabled tab selects it; when the selected tab is hidden the first visible tab
    ''' is selected. SelectedTabChanged is raised on every change of the selection.
    ''' </summary>
    Public Class SuperTabControl
        Inherits ItemHostControl

        Private mSelectedIndex As Integer
        Private mTabFont, mSelectedTabFont As Font

        Public Sub New()
            Tabs = New SubItemsCollection(Me)
            ControlBox = New SuperTabControlBox()
        End Sub

        Public ReadOnly Property Tabs As SubItemsCollection
        Public ReadOnly Property ControlBox As SuperTabControlBox
        ''' <summary>
        ''' This is only stored, because the stub has no dragging of tabs and tabs keep the order of
        ''' the Tabs collection. In DotNetBar, this lets the user reorder tabs by dragging them.
        ''' </summary>
        Public Property ReorderTabsEnabled As Boolean

        Public Event SelectedTabChanged As EventHandler(Of SuperTabStripSelectedTabChangedEventArgs)

        Public Property TabFont As Font
            Get
                Return If(mTabFont, Font)
            End Get
            Set(value As Font)
                mTabFont = value
                ItemChanged()
            End Set
        End Property

        Public Property SelectedTabFont As Font
            Get
                Return If(mSelectedTabFont, TabFont)
            End Get
            Set(value As Font)
                mSelectedTabFont = value
                ItemChanged()
            End Set
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return mSelectedIndex
            End Get
            Set(value As Integer)
                If value = mSelectedIndex Then Return
                mSelectedIndex = value
                ShowSelectedPanel()
                Invalidate()
                RaiseEvent SelectedTabChanged(Me, New SuperTabStripSelectedTabChangedEventArgs())
            End Set
        End Property

        Public Property SelectedTab As SuperTabItem
            Get
                Return If(mSelectedIndex >= 0 AndAlso mSelectedIndex < Tabs.Count, TryCast(Tabs(mSelectedIndex), SuperTabItem), Nothing)
            End Get
            Set(value As SuperTabItem)
                SelectedTabIndex = Tabs.IndexOf(value)
            End Set
        End Property

        Private ReadOnly Property StripHeight As Integer
            Get
                Return Math.Max(TabFont.Height, SelectedTabFont.Height) + 14
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Return New Rectangle(0, StripHeight, ClientSize.Width, Math.Max(0, ClientSize.Height - StripHeight))
            End Get
        End Property

        Friend Overrides ReadOnly Property HostedItems As SubItemsCollection
            Get
                Return Tabs
            End Get
        End Property

        Private Sub ShowSelectedPanel()
            For Each t In Tabs.OfType(Of SuperTabItem)()
                If t.AttachedControl IsNot Nothing Then t.AttachedControl.Visible = t Is SelectedTab
            Next
            If SelectedTab?.AttachedControl IsNot Nothing Then SelectedTab.AttachedControl.Bounds = DisplayRectangle
        End Sub

        Friend Overrides Sub ArrangeItems()
            Dim x = 2
            For Each t In Tabs.Where(Function(i) i.Visible)
                Dim w = t.PreferredWidth(SelectedTabFont, StripHeight) + 12
                t.Bounds = New Rectangle(x, 4, w, StripHeight - 4)
                x += w + 2
            Next
            Dim sel = SelectedTab
            Dim firstShown = Tabs.FirstOrDefault(Function(i) i.Visible)
            If (sel Is Nothing OrElse Not sel.Visible) AndAlso firstShown IsNot Nothing Then
                SelectedTabIndex = Tabs.IndexOf(firstShown)
            Else
                ShowSelectedPanel()
            End If
        End Sub

        Friend Overrides Sub PaintItem(g As Graphics, item As BaseItem, isHot As Boolean)
            Dim r = item.Bounds
            Dim selected = item Is SelectedTab
            If selected Then
                g.FillRectangle(SystemBrushes.Window, r.X, r.Y, r.Width, r.Height + 1)
                g.DrawLines(SystemPens.ControlDark, {New Point(r.X, r.Bottom), New Point(r.X, r.Y), New Point(r.Right, r.Y), New Point(r.Right, r.Bottom)})
            End If
            item.Paint(g, Rectangle.Inflate(r, -4, 0), If(selected, SelectedTabFont, TabFont), isHot AndAlso Not selected)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, StripHeight, Width, StripHeight)
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
