' Stand-in for the commercial DevComponents DotNetBar controls (no package available):
' bars, item panels, buttons, symbol boxes and text boxes, built on WinForms controls.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>A control that draws a list of items, tracks the one under the mouse and passes clicks to it.</summary>
    Public MustInherit Class ItemHostControl
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private hot As BaseItem

        Protected Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Friend MustOverride ReadOnly Property HostedItems As SubItemsCollection

        ''' <summary>Sets the Bounds of every visible item.</summary>
        Friend MustOverride Sub ArrangeItems()

        Friend Sub ItemChanged()
            If IsHandleCreated AndAlso InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf ItemChanged))
                Return
            End If
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ArrangeItems()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim offset = ScrollOffset
            e.Graphics.TranslateTransform(offset.X, offset.Y)
            For Each item In HostedItems
                If item.Visible Then PaintItem(e.Graphics, item, item Is hot)
            Next
            e.Graphics.ResetTransform()
        End Sub

        Friend Overridable Sub PaintItem(g As Graphics, item As BaseItem, isHot As Boolean)
            item.Paint(g, item.Bounds, Font, isHot)
        End Sub

        ''' <summary>How far the items are scrolled (AutoScrollPosition means more than that where DisplayRectangle is overridden).</summary>
        Private ReadOnly Property ScrollOffset As Point
            Get
                Return If(AutoScroll, AutoScrollPosition, Point.Empty)
            End Get
        End Property

        Private Function ItemAt(p As Point) As BaseItem
            Dim offset = ScrollOffset
            p.Offset(-offset.X, -offset.Y)
            Return HostedItems.FirstOrDefault(Function(i) i.Visible AndAlso i.Bounds.Contains(p))
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim item = ItemAt(e.Location)
            If item IsNot hot Then
                hot = item
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            hot = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim item = ItemAt(e.Location)
            If e.Button = MouseButtons.Left AndAlso item IsNot Nothing AndAlso item.Enabled Then item.OnItemClick()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(True)
        End Sub
    End Class

    ''' <summary>
    ''' A strip of items in one row: items with Stretch share the free width, items aligned Far
    ''' sit at the right end, a ControlContainerItem places its control in its slot.
    ''' </summary>
    Public Class Bar
        Inherits ItemHostControl

        Public Sub New()
            Items = New SubItemsCollection(Me)
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
        Public Property BarType As eBarType
        Public Property IsMaximized As Boolean
        Public Property Stretch As Boolean
        ''' <summary>
        ''' Style is only stored here, and the bar draws the same way for every value, unlike
        ''' DotNetBar, where Style picks the bar's visual style.
        ''' </summary>
        Public Property Style As eDotNetBarStyle

        Friend Overrides ReadOnly Property HostedItems As SubItemsCollection
            Get
                Return Items
            End Get
        End Property

        Friend Overrides Sub ArrangeItems()
            Dim r = Rectangle.Inflate(ClientRectangle, -2, -1)
            Dim shown = Items.Where(Function(i) i.Visible).ToList()
            Dim widths = shown.Select(Function(i) If(i.Stretch, 0, i.PreferredWidth(Font, r.Height))).ToList()
            Dim stretchCount = shown.Where(Function(i) i.Stretch).Count()
            Dim spare = Math.Max(0, r.Width - widths.Sum())
            Dim left = r.X, right = r.Right
            For k = 0 To shown.Count - 1
                Dim item = shown(k)
                Dim w = widths(k) + If(item.Stretch, spare \ stretchCount, 0)
                If item.ItemAlignment = eItemAlignment.Far Then
                    right -= w
                    item.Bounds = New Rectangle(right, r.Y, w, r.Height)
                Else
                    item.Bounds = New Rectangle(left, r.Y, w, r.Height)
                    left += w
                End If
            Next
            For Each cci In Items.OfType(Of ControlContainerItem)()
                If cci.Control Is Nothing Then Continue For
                cci.Control.Visible = cci.Visible
                cci.Control.Location = New Point(cci.Bounds.X + 2, cci.Bounds.Y + (cci.Bounds.Height - cci.Control.Height) \ 2)
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If BarType = eBarType.StatusBar Then e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
        End Sub
    End Class

    ''' <summary>A panel listing its items as buttons, one per row; BeginGroup draws a separator above one.</summary>
    Public Class ItemPanel
        Inherits ItemHostControl

        Public Sub New()
            Items = New SubItemsCollection(Me)
            BackgroundStyle = New ElementStyle()
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
        ''' <summary>
        ''' BackgroundStyle is only stored in this stub, and the panel paints with its BackColor,
        ''' whereas DotNetBar paints the panel's background and border from BackgroundStyle.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As ElementStyle
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property DragDropSupport As Boolean
        Public Property LayoutOrientation As eOrientation
        Public Property LicenseKey As String
        Public Property ReserveLeftSpace As Boolean
        Public Property Style As eDotNetBarStyle

        Friend Overrides ReadOnly Property HostedItems As SubItemsCollection
            Get
                Return Items
            End Get
        End Property

        Friend Overrides Sub ArrangeItems()
            Dim rowHeight = Font.Height + 12
            Dim y = 2
            For Each item In Items.Where(Function(i) i.Visible)
                If item.BeginGroup AndAlso y > 2 Then y += 7
                item.Bounds = New Rectangle(2, y, ClientSize.Width - 4, rowHeight)
                y += rowHeight
            Next
            AutoScrollMinSize = New Size(0, y + 2)
        End Sub

        Friend Overrides Sub PaintItem(g As Graphics, item As BaseItem, isHot As Boolean)
            MyBase.PaintItem(g, item, isHot)
            If item.BeginGroup AndAlso item.Bounds.Top > 2 Then
                g.DrawLine(SystemPens.ControlDark, item.Bounds.Left + 4, item.Bounds.Top - 4, item.Bounds.Right - 4, item.Bounds.Top - 4)
            End If
        End Sub
    End Class

    ''' <summary>A button whose symbol is shown as an image left of its text.</summary>
    Public Class ButtonX
        Inherits Button

        Private mSymbol As String = ""
        Private mSymbolColor As Color

        ''' <summary>
        ''' ColorTable is only stored here, so the button keeps the plain WinForms look, unlike
        ''' DotNetBar, which takes the button's colour scheme from it.
        ''' </summary>
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        ''' <summary>
        ''' SymbolSet is never read in this stub, so the set a symbol comes from makes no
        ''' difference, unlike DotNetBar, which draws the symbol from the chosen icon font.
        ''' </summary>
        Public Property SymbolSet As eSymbolSet

        Public Property TextAlignment As eButtonTextAlignment
            Get
                Return If(TextAlign = ContentAlignment.MiddleLeft, eButtonTextAlignment.Left, eButtonTextAlignment.Center)
            End Get
            Set(value As eButtonTextAlignment)
                TextAlign = If(value = eButtonTextAlignment.Left, ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter)
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return ForeColor
            End Get
            Set(value As Color)
                ForeColor = value
            End Set
        End Property

        Public Property Symbol As String
            Get
                Return mSymbol
            End Get
            Set(value As String)
                mSymbol = If(value, "")
                ShowSymbol()
            End Set
        End Property

        ''' <summary>The symbol's colour; empty uses ForeColor.</summary>
        Public Property SymbolColor As Color
            Get
                Return mSymbolColor
            End Get
            Set(value As Color)
                mSymbolColor = value
                ShowSymbol()
            End Set
        End Property

        Private Sub ShowSymbol()
            Image?.Dispose()
            ' SymbolGlyph.Draw is given no symbol text, so any non-empty Symbol yields the same
            ' image, whereas DotNetBar draws the glyph that Symbol names.
            Image = If(mSymbol = "", Nothing, SymbolImage(Font.Height + 4, If(mSymbolColor.IsEmpty, ForeColor, mSymbolColor)))
            ImageAlign = ContentAlignment.MiddleLeft
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub

        Friend Shared Function SymbolImage(size As Integer, color As Color) As Bitmap
            Dim bmp As New Bitmap(size, size)
            Using g = Graphics.FromImage(bmp)
                SymbolGlyph.Draw(g, New Rectangle(0, 0, size, size), color)
            End Using
            Return bmp
        End Function

        ''' <summary>Raises Click even while the button is hidden or its form is not shown yet.</summary>
        Public Shadows Sub PerformClick()
            OnClick(EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>A clickable box showing its symbol.</summary>
    Public Class SymbolBox
        Inherits Control

        Private mSymbol As String = ""

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            BackgroundStyle = New ElementStyle()
        End Sub

        Public ReadOnly Property BackgroundStyle As ElementStyle
        Public Property SymbolSet As eSymbolSet

        Public Property Symbol As String
            Get
                Return mSymbol
            End Get
            Set(value As String)
                mSymbol = If(value, "")
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Here too the symbol text is not passed on, so every non-empty Symbol paints alike,
            ' unlike the DotNetBar SymbolBox, which draws the named glyph.
            If mSymbol <> "" Then SymbolGlyph.Draw(e.Graphics, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText))
        End Sub
    End Class

    ''' <summary>
    ''' A text box that shows WatermarkText while it is empty and, when ButtonCustom is visible, a
    ''' button at its right end that raises ButtonCustomClick.
    ''' </summary>
    Public Class TextBoxX
        Inherits TextBox

        Private ReadOnly watermark As New Label With {.ForeColor = SystemColors.GrayText, .AutoSize = False, .Cursor = Cursors.IBeam}
        Private ReadOnly customButton As New Label With {.Visible = False, .AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter, .Cursor = Cursors.Default}

        Public Sub New()
            Border = New ElementStyle()
            ButtonCustom = New InputButtonSettings(Me)
            AddHandler watermark.Click, Sub() Focus()
            AddHandler customButton.Click, Sub() RaiseEvent ButtonCustomClick(Me, EventArgs.Empty)
            Controls.Add(customButton)
            Controls.Add(watermark)
        End Sub

        Public ReadOnly Property Border As ElementStyle
        Public ReadOnly Property ButtonCustom As InputButtonSettings
        Public Property PreventEnterBeep As Boolean
        ''' <summary>
        ''' Border and DisabledBackColor are only stored here, whereas in DotNetBar the text box
        ''' draws its border from Border and uses DisabledBackColor as its back colour while
        ''' disabled.
        ''' </summary>
        Public Property DisabledBackColor As Color

        Public Event ButtonCustomClick As EventHandler

        Public Property WatermarkText As String
            Get
                Return watermark.Text
            End Get
            Set(value As String)
                watermark.Text = value
                ArrangeParts()
            End Set
        End Property

        ''' <summary>Shows the button as ButtonCustom says: its Text, or its symbol when it has none.</summary>
        Friend Sub UpdateButton()
            Dim b = ButtonCustom
            customButton.Visible = b.Visible
            customButton.Enabled = b.Enabled
            customButton.Text = b.Text
            customButton.Image?.Dispose()
            customButton.Image = If(b.Text = "" AndAlso b.Symbol <> "", ButtonX.SymbolImage(Font.Height, b.SymbolColor), Nothing)
            ArrangeParts()
        End Sub

        Private Sub ArrangeParts()
            Dim h = ClientSize.Height
            Dim w = If(customButton.Text = "", h, TextRenderer.MeasureText(customButton.Text, Font).Width + 8)
            customButton.SetBounds(ClientSize.Width - w, 0, w, h)
            watermark.SetBounds(1, 0, ClientSize.Width - If(customButton.Visible, w, 0) - 1, h)
            watermark.Visible = Text = "" AndAlso watermark.Text <> ""
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            ArrangeParts()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            ArrangeParts()
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If PreventEnterBeep AndAlso e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    ''' <summary>Settings of a TextBoxX's custom button; each change shows at once.</summary>
    Public Class InputButtonSettings
        Private ReadOnly owner As TextBoxX
        Private mVisible As Boolean
        Private mEnabled As Boolean = True
        Private mText As String = ""
        Private mSymbol As String = ""
        Private mSymbolColor As Color = SystemColors.ControlText

        Friend Sub New(owner As TextBoxX)
            Me.owner = owner
        End Sub

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                owner.UpdateButton()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(value As Boolean)
                mEnabled = value
                owner.UpdateButton()
            End Set
        End Property

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = If(value, "")
                owner.UpdateButton()
            End Set
        End Property

        Public Property Symbol As String
            Get
                Return mSymbol
            End Get
            Set(value As String)
                mSymbol = If(value, "")
                owner.UpdateButton()
            End Set
        End Property

        Public Property SymbolColor As Color
            Get
                Return mSymbolColor
            End Get
            Set(value As Color)
                mSymbolColor = value
                owner.UpdateButton()
            End Set
        End Property
    End Class

End Namespace
