Namespace W11MPCL
    ''' <summary>
    ''' The program's hidden strings by id. The encoded table is not part of this source, so every
    ''' id reads as String.Empty.
    ''' </summary>
    Public Class StringTable
        Public Shared Function GetString(id As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace
