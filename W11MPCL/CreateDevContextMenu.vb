Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Namespace W11MPCL
    ''' <summary>
    ''' A context menu for a tree made from the buttons of an item panel: each menu entry shows a
    ''' button's text and state when the menu opens and clicks that button.
    ''' </summary>
    Public Class CreateDevContextMenu
        Private ReadOnly tree As AdvTree
        Private ReadOnly panel As ItemPanel
        Private ReadOnly excludedItems As BaseItem()
        Private ReadOnly selectedItems As BaseItem()

        ''' <param name="excludedItems">Buttons left out of the menu (Nothing for none).</param>
        ''' <param name="selectedItems">Buttons that act on the selected node, listed only while a node is selected.</param>
        Public Sub New(tree As AdvTree, panel As ItemPanel, excludedItems As BaseItem(), selectedItems As BaseItem())
            Me.tree = tree
            Me.panel = panel
            Me.excludedItems = If(excludedItems, New BaseItem() {})
            Me.selectedItems = If(selectedItems, New BaseItem() {})
        End Sub

        ''' <summary>
        ''' Right-clicking the tree (which selects the node under the mouse) opens the menu.
        ''' </summary>
        Public Sub ContextMenuFromItemPanelForAdvTreeNode()
            Dim menu As New ContextMenuStrip
            AddHandler menu.Opening, AddressOf Menu_Opening
            tree.ContextMenuStrip = menu
        End Sub

        Private Sub Menu_Opening(sender As Object, e As ComponentModel.CancelEventArgs)
            Dim menu As ContextMenuStrip = DirectCast(sender, ContextMenuStrip)
            menu.Items.Clear()
            For Each item As BaseItem In panel.Items
                If TypeOf item IsNot ButtonItem OrElse Not item.Visible OrElse excludedItems.Contains(item) Then Continue For
                If tree.SelectedNode Is Nothing AndAlso selectedItems.Contains(item) Then Continue For
                If item.BeginGroup AndAlso menu.Items.Count > 0 Then menu.Items.Add(New ToolStripSeparator)
                Dim button As BaseItem = item
                Dim entry As New ToolStripMenuItem(item.Text) With {.Enabled = item.Enabled}
                AddHandler entry.Click, Sub() button.RaiseClick()
                menu.Items.Add(entry)
            Next
            e.Cancel = menu.Items.Count = 0
        End Sub
    End Class
End Namespace
