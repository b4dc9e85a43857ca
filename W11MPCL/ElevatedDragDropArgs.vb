Namespace W11MPCL
    ''' <summary>
    ''' A drop of files: the window they were dropped on and their paths.
    ''' </summary>
    Public Class ElevatedDragDropArgs
        Inherits EventArgs

        Public Property HWnd As IntPtr
        Public Property Files As String()
    End Class
End Namespace
