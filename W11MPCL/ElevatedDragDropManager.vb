Namespace W11MPCL
    ''' <summary>
    ''' Raises ElevatedDragDrop when files are dropped on a control it was enabled for, also while
    ''' the program runs elevated; here it rides on WinForms drag and drop.
    ''' </summary>
    Public Class ElevatedDragDropManager
        Public Shared ReadOnly Property Instance As New ElevatedDragDropManager

        Public Event ElevatedDragDrop(sender As Object, e As ElevatedDragDropArgs)

        Public Sub EnableDragDrop(control As Control)
            control.AllowDrop = True
            AddHandler control.DragEnter, AddressOf Control_DragEnter
            AddHandler control.DragDrop, AddressOf Control_DragDrop
        End Sub

        Private Sub Control_DragEnter(sender As Object, e As DragEventArgs)
            e.Effect = If(e.Data.GetDataPresent(DataFormats.FileDrop), DragDropEffects.Copy, DragDropEffects.None)
        End Sub

        Private Sub Control_DragDrop(sender As Object, e As DragEventArgs)
            Dim files As String() = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
            If files IsNot Nothing AndAlso files.Length > 0 Then
                RaiseEvent ElevatedDragDrop(Me, New ElevatedDragDropArgs With {.HWnd = DirectCast(sender, Control).Handle, .Files = files})
            End If
        End Sub
    End Class
End Namespace
