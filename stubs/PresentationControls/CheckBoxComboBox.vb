' Stand-in for PresentationControls.CheckBoxComboBox, a combo box whose items carry check boxes.
' Built on a WinForms ComboBox drawn by its owner: each listed item shows its check box, choosing an
' item toggles its check, and the closed box shows the titles of the checked items.
Namespace Global.PresentationControls

    Public Class CheckBoxComboBox
        Inherits ComboBox

        Private ReadOnly _CheckBoxItems As New CheckBoxComboBoxItemList(Me)

        Public Property CheckBoxProperties As New CheckBoxProperties
        Public Property DisplayMemberSingleItem As String = ""

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        ''' <summary>
        ''' One check box item per entry of Items, in the same order.
        ''' </summary>
        Public ReadOnly Property CheckBoxItems As CheckBoxComboBoxItemList
            Get
                While _CheckBoxItems.Count < Items.Count
                    _CheckBoxItems.Add(New CheckBoxComboBoxItem(Me, Items(_CheckBoxItems.Count).ToString))
                End While
                Return _CheckBoxItems
            End Get
        End Property

        Protected Overrides Sub OnSelectionChangeCommitted(e As EventArgs)
            If SelectedIndex >= 0 Then
                Dim item As CheckBoxComboBoxItem = CheckBoxItems(SelectedIndex)
                item.Checked = Not item.Checked
                ' Nothing stays selected, so choosing the same item again toggles it back.
                SelectedIndex = -1
            End If
            MyBase.OnSelectionChangeCommitted(e)
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            Dim textBounds As Rectangle = e.Bounds
            Dim text As String
            If e.Index < 0 OrElse (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
                text = String.Join(", ", CheckBoxItems.Where(Function(i) i.Checked).Select(Function(i) i.Text))
            Else
                Dim item As CheckBoxComboBoxItem = CheckBoxItems(e.Index)
                Dim glyphSize As Size = CheckBoxRenderer.GetGlyphSize(e.Graphics, VisualStyles.CheckBoxState.UncheckedNormal)
                CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(e.Bounds.X + 2, e.Bounds.Y + (e.Bounds.Height - glyphSize.Height) \ 2),
                                              If(item.Checked, VisualStyles.CheckBoxState.CheckedNormal, VisualStyles.CheckBoxState.UncheckedNormal))
                textBounds = New Rectangle(e.Bounds.X + glyphSize.Width + 4, e.Bounds.Y, e.Bounds.Width - glyphSize.Width - 4, e.Bounds.Height)
                text = item.Text
            End If
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.NoPrefix
            If CheckBoxProperties.AutoEllipsis Then flags = flags Or TextFormatFlags.EndEllipsis
            Dim textColor As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, e.ForeColor, CheckBoxProperties.ForeColor)
            TextRenderer.DrawText(e.Graphics, text, Font, textBounds, textColor, flags)
        End Sub
    End Class

    ''' <summary>
    ''' The look of the item texts: AutoEllipsis cuts a text that does not fit with "...", ForeColor
    ''' colours it when it is not highlighted.
    ''' </summary>
    Public Class CheckBoxProperties
        Public Property AutoSize As Boolean
        Public Property AutoEllipsis As Boolean
        Public Property ForeColor As Color = SystemColors.ControlText
    End Class

    Public Class CheckBoxComboBoxItem
        Private ReadOnly owner As CheckBoxComboBox
        Private _Checked As Boolean

        Public ReadOnly Property Text As String
        Public Property Tag As Object

        Friend Sub New(owner As CheckBoxComboBox, text As String)
            Me.owner = owner
            Me.Text = text
        End Sub

        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                _Checked = value
                owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class CheckBoxComboBoxItemList
        Inherits List(Of CheckBoxComboBoxItem)

        Private ReadOnly owner As CheckBoxComboBox

        Friend Sub New(owner As CheckBoxComboBox)
            Me.owner = owner
        End Sub

        ''' <summary>
        ''' The first item with this title.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(title As String) As CheckBoxComboBoxItem
            Get
                Return owner.CheckBoxItems.Find(Function(i) i.Text = title)
            End Get
        End Property
    End Class

End Namespace
