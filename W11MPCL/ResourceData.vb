Namespace W11MPCL.ResourceData
    ''' <summary>
    ''' The program's hidden strings. The encoded table is not part of this source, so every id
    ''' reads as String.Empty.
    ''' </summary>
    Public Class StringDecoder
        Public Shared Function ReadEncodedString(id As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace
