Namespace W11MPCL
    ''' <summary>
    ''' Scales AdvTree sizes from the designer's 96 DPI to the screen's DPI.
    ''' </summary>
    Public Class DPI
        ''' <summary>
        ''' Ratio of the screen's horizontal DPI to 96, e.g. 144 DPI gives 1.5; it is measured again
        ''' on every read and is 1 when no screen Graphics can be created.
        ''' </summary>
        Public Shared ReadOnly Property Factor As Single
            Get
                Try
                    Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                        Return g.DpiX / 96.0F
                    End Using
                Catch ex As Exception
                    Return 1.0F
                End Try
            End Get
        End Property

        Public Shared Sub SetAdvTreeColumnWidth(tree As DevComponents.AdvTree.AdvTree)
            Dim f As Single = Factor
            For Each column As DevComponents.AdvTree.ColumnHeader In tree.Columns
                ' Multiplies the current width, so each call scales again: 100 becomes 150 at 1.5.
                column.Width.Absolute = CInt(column.Width.Absolute * f)
            Next
        End Sub

        Public Shared Sub SetAdvTreeNodeSpacing(tree As DevComponents.AdvTree.AdvTree)
            tree.NodeSpacing = CInt(tree.NodeSpacing * Factor)
        End Sub

        ''' <summary>
        ''' Row height follows the node's image, so the image is scaled.
        ''' </summary>
        Public Shared Sub SetAdvTreeNodeHeight(node As DevComponents.AdvTree.Node)
            Dim f As Single = Factor
            ' At factor 1 the image is kept as it is.
            If node Is Nothing OrElse node.Image Is Nothing OrElse f = 1 Then Return
            ' A 16x16 image at factor 1.25 is replaced by a new 20x20 bitmap.
            node.Image = New Bitmap(node.Image, CInt(node.Image.Width * f), CInt(node.Image.Height * f))
        End Sub
    End Class
End Namespace
