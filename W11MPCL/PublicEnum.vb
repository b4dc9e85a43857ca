Namespace W11MPCL
    Public Class PublicEnum
        ''' <summary>
        ''' Start arguments the suite's programs pass one another.
        ''' </summary>
        Public Enum EnumBootArg
            AddWindowsApp
            StartByTask
        End Enum
    End Class
End Namespace
