' Stand-in for the commercial DevComponents DotNetBar controls (no package available):
' the items that bars, item panels, tab strips and tree cells hold, written on WinForms drawing.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar

    ''' <summary>
    ''' An item drawn by the control that holds it. A host sets ContainerControl, calls Paint with
    ''' the item's bounds and OnItemClick when the user clicks it; a change of the item repaints
    ''' (and, in a bar or item panel, lays out again) its host.
    ''' </summary>
    Public Class BaseItem
        Inherits Component

        Private mText As String = ""
        Private mVisible As Boolean = True
        Private mEnabled As Boolean = True

        Public Sub New()
            SubItems = New SubItemsCollection(Nothing)
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Stretch As Boolean
        Public Property ItemAlignment As eItemAlignment
        Public Property BeginGroup As Boolean
        Public Property MenuVisibility As eMenuVisibility
        Public ReadOnly Property SubItems As SubItemsCollection

        Public Event Click As EventHandler

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = If(value, "")
                Refresh()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                Refresh()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(value As Boolean)
                mEnabled = value
                Refresh()
            End Set
        End Property

        ''' <summary>The control that draws this item.</summary>
        Friend Property ContainerControl As Control
        ''' <summary>Where the host last placed the item, in the host's client coordinates.</summary>
        Friend Property Bounds As Rectangle

        ''' <summary>Raises Click as a click by the user does.</summary>
        Public Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Tells the host that the item changed.</summary>
        Friend Sub Refresh()
            Dim host = ContainerControl
            If host Is Nothing Then Return
            If TypeOf host Is ItemHostControl Then
                DirectCast(host, ItemHostControl).ItemChanged()
            ElseIf host.IsHandleCreated Then
                host.Invalidate()
            End If
        End Sub

        Friend Overridable Sub OnItemClick()
            RaiseClick()
        End Sub

        ''' <summary>The width the item wants in a row of the given height.</summary>
        Friend Overridable Function PreferredWidth(font As Font, height As Integer) As Integer
            Return TextRenderer.MeasureText(mText, font).Width + 8 + GlyphWidth(height)
        End Function

        ''' <summary>Room left of the text for a symbol.</summary>
        Friend Overridable Function GlyphWidth(height As Integer) As Integer
            Return 0
        End Function

        ''' <summary>Draws the item as a button: a highlight when hot, then its text.</summary>
        Friend Overridable Sub Paint(g As Graphics, r As Rectangle, font As Font, hot As Boolean)
            If hot AndAlso mEnabled Then
                Using b As New SolidBrush(SystemColors.GradientInactiveCaption), p As New Pen(SystemColors.Highlight)
                    g.FillRectangle(b, r)
                    g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                End Using
            End If
            TextRenderer.DrawText(g, mText, font, Rectangle.FromLTRB(r.X + GlyphWidth(r.Height), r.Y, r.Right, r.Bottom),
                                  If(mEnabled, SystemColors.ControlText, SystemColors.GrayText),
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
        End Sub
    End Class

    ''' <summary>Items of a bar, an item panel, a tab strip or an item; an item added gets the owner as host.</summary>
    Public Class SubItemsCollection
        Inherits Collection(Of BaseItem)

        Private ReadOnly owner As Control

        Friend Sub New(owner As Control)
            Me.owner = owner
        End Sub

        Public Sub AddRange(items As BaseItem())
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            MyBase.InsertItem(index, item)
            If owner IsNot Nothing Then item.ContainerControl = owner
            item.Refresh()
        End Sub
    End Class

    Public Class ButtonItem
        Inherits BaseItem

        Private mSymbol As String = ""

        Public Property ButtonStyle As eButtonStyle
        Public Property SymbolSet As eSymbolSet
        Public Property AutoExpandOnClick As Boolean

        Public Property Symbol As String
            Get
                Return mSymbol
            End Get
            Set(value As String)
                mSymbol = If(value, "")
                Refresh()
            End Set
        End Property

        Friend Overrides Function GlyphWidth(height As Integer) As Integer
            Return If(mSymbol = "", 0, Math.Min(height, 24) + 4)
        End Function

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, font As Font, hot As Boolean)
            MyBase.Paint(g, r, font, hot)
            If mSymbol = "" Then Return
            Dim s = Math.Min(r.Height, 24)
            SymbolGlyph.Draw(g, New Rectangle(r.X + 2, r.Y + (r.Height - s) \ 2, s, s), If(Enabled, SystemColors.ControlText, SystemColors.GrayText))
        End Sub
    End Class

    Public Class LabelItem
        Inherits BaseItem

        Public Property SingleLineColor As Color
        ''' <summary>Fixed width in pixels; 0 measures the text.</summary>
        Public Property Width As Integer

        Friend Overrides Function PreferredWidth(font As Font, height As Integer) As Integer
            Return If(Width > 0, Width, MyBase.PreferredWidth(font, height))
        End Function

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, font As Font, hot As Boolean)
            MyBase.Paint(g, r, font, False)
        End Sub

        Friend Overrides Sub OnItemClick()
        End Sub
    End Class

    Public Class ProgressBarItem
        Inherits BaseItem

        Private mValue As Integer
        Private mMaximum As Integer = 100
        Private mTextVisible As Boolean

        Public Sub New()
            BackStyle = New ElementStyle()
        End Sub

        Public ReadOnly Property BackStyle As ElementStyle
        Public Property ChunkGradientAngle As Single
        Public Property RecentlyUsed As Boolean

        Public Property Value As Integer
            Get
                Return mValue
            End Get
            Set(value As Integer)
                mValue = value
                Refresh()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return mMaximum
            End Get
            Set(value As Integer)
                mMaximum = value
                Refresh()
            End Set
        End Property

        ''' <summary>Whether Text is drawn over the bar.</summary>
        Public Property TextVisible As Boolean
            Get
                Return mTextVisible
            End Get
            Set(value As Boolean)
                mTextVisible = value
                Refresh()
            End Set
        End Property

        Friend Overrides Function PreferredWidth(font As Font, height As Integer) As Integer
            Return 100
        End Function

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, font As Font, hot As Boolean)
            Dim box As New Rectangle(r.X + 2, r.Y + 3, r.Width - 5, r.Height - 7)
            g.FillRectangle(SystemBrushes.Window, box)
            If mMaximum > 0 Then
                Dim part = CInt(box.Width * Math.Max(0, Math.Min(mValue, mMaximum)) / mMaximum)
                g.FillRectangle(Brushes.LimeGreen, box.X, box.Y, part, box.Height)
            End If
            g.DrawRectangle(SystemPens.ControlDark, box)
            If mTextVisible Then
                TextRenderer.DrawText(g, Text, font, box, SystemColors.ControlText,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            End If
        End Sub

        Friend Overrides Sub OnItemClick()
        End Sub
    End Class

    ''' <summary>Places a control in a bar at the item's position.</summary>
    Public Class ControlContainerItem
        Inherits BaseItem

        Private mControl As Control

        Public Property AllowItemResize As Boolean = True

        Public Property Control As Control
            Get
                Return mControl
            End Get
            Set(value As Control)
                mControl = value
                Refresh()
            End Set
        End Property

        Friend Overrides Function PreferredWidth(font As Font, height As Integer) As Integer
            Return If(mControl Is Nothing, 0, mControl.Width + 4)
        End Function

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, font As Font, hot As Boolean)
        End Sub

        Friend Overrides Sub OnItemClick()
        End Sub
    End Class

    ''' <summary>An on/off switch; a click flips Value.</summary>
    Public Class SwitchButtonItem
        Inherits BaseItem

        Private mValue As Boolean

        Public Property OnText As String = ""
        Public Property OffText As String = ""
        Public Property ButtonHeight As Integer = 20

        Public Property Value As Boolean
            Get
                Return mValue
            End Get
            Set(value As Boolean)
                mValue = value
                Refresh()
            End Set
        End Property

        Friend Overrides Sub OnItemClick()
            If Enabled Then Value = Not mValue
        End Sub

        Friend Overrides Function PreferredWidth(font As Font, height As Integer) As Integer
            Return ButtonHeight * 3
        End Function

        ''' <summary>A track coloured by the state with the knob at its on (right) or off (left) end.</summary>
        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, font As Font, hot As Boolean)
            Dim h = Math.Min(CInt(ButtonHeight * Dpi.Factor.Height), r.Height)
            Dim w = Math.Min(h * 3, r.Width)
            Dim x = If(ItemAlignment = eItemAlignment.Far, r.Right - w - 2, r.X + 2)
            Dim track As New Rectangle(x, r.Y + (r.Height - h) \ 2, w, h)
            Using b As New SolidBrush(If(Not Enabled, SystemColors.Control, If(mValue, Color.FromArgb(92, 184, 92), Color.Gainsboro)))
                g.FillRectangle(b, track)
            End Using
            g.DrawRectangle(SystemPens.ControlDark, track.X, track.Y, track.Width - 1, track.Height - 1)
            Dim knob As New Rectangle(If(mValue, track.Right - h, track.X), track.Y, h, h)
            g.FillRectangle(SystemBrushes.ControlLightLight, knob)
            g.DrawRectangle(SystemPens.ControlDarkDark, knob.X, knob.Y, knob.Width - 1, knob.Height - 1)
            Dim label = Rectangle.FromLTRB(If(mValue, track.X, knob.Right), track.Y, If(mValue, knob.X, track.Right), track.Bottom)
            TextRenderer.DrawText(g, If(mValue, OnText, OffText), font, label, If(mValue, Color.White, SystemColors.ControlText),
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
        End Sub
    End Class

    ''' <summary>
    ''' Symbols name glyphs of icon fonts that this machine lacks, so every symbol is drawn as the
    ''' same simple mark: a ring with a dot.
    ''' </summary>
    Friend NotInheritable Class SymbolGlyph
        Friend Shared Sub Draw(g As Graphics, r As Rectangle, color As Color)
            Dim d = Math.Max(4, Math.Min(r.Width, r.Height) * 3 \ 5)
            Dim c As New Rectangle(r.X + (r.Width - d) \ 2, r.Y + (r.Height - d) \ 2, d, d)
            Dim mode = g.SmoothingMode
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using p As New Pen(color, Math.Max(1, d \ 8)), b As New SolidBrush(color)
                g.DrawEllipse(p, c)
                g.FillEllipse(b, c.X + d \ 3, c.Y + d \ 3, d - 2 * (d \ 3), d - 2 * (d \ 3))
            End Using
            g.SmoothingMode = mode
        End Sub
    End Class

End Namespace
