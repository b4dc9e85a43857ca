Imports Microsoft.Win32

Namespace W11MPCL
    Public Class GetClassInfoFromClassID
        ''' <summary>
        ''' The name registered for a COM class ID (the default value of its CLSID key), or "" when
        ''' the class is not registered.
        ''' </summary>
        Public Shared Function GetClassName(classID As String) As String
            Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID\" & classID)
                If key Is Nothing Then Return ""
                Return CStr(key.GetValue("", ""))
            End Using
        End Function
    End Class
End Namespace
