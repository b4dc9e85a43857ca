Namespace W11MPCL
    ''' <summary>
    ''' Code points of the Material icon font used as button symbols.
    ''' </summary>
    Public Class Symbol
        Public Class Material
            Public Const MenuDown As Integer = &HE5C5
            Public Const MenuVertical As Integer = &HE5D4
        End Class
    End Class
End Namespace
