Imports Microsoft.Win32

Namespace W11MPCL
    Public Class OperateRegistry
        ''' <summary>
        ''' Reads a DWORD; a missing key or value, or one that is not a number, gives defaultValue.
        ''' </summary>
        Public Shared Function REG_DWORD_GetValue(root As RegistryKey, keyName As String, valueName As String, defaultValue As Integer) As Integer
            Using key As RegistryKey = root.OpenSubKey(keyName)
                If key Is Nothing Then Return defaultValue
                Dim value As Object = key.GetValue(valueName, defaultValue)
                If IsNumeric(value) Then Return CInt(value)
                Return defaultValue
            End Using
        End Function

        ''' <summary>
        ''' Writes a DWORD, creating the key; the value deleteWhenValue removes the value instead.
        ''' </summary>
        Public Shared Sub REG_DWORD_SetValue(root As RegistryKey, keyName As String, valueName As String, value As Integer, Optional deleteWhenValue As Integer = -2)
            Using key As RegistryKey = root.CreateSubKey(keyName)
                If value = deleteWhenValue Then
                    key.DeleteValue(valueName, False)
                Else
                    key.SetValue(valueName, value, RegistryValueKind.DWord)
                End If
            End Using
        End Sub
    End Class
End Namespace
