' Keeps the checker's settings as DWORD values under the current user's registry key taken from
' SoftwareInfo. Each property reads or writes the registry directly on every access, with nothing
' cached.
Imports W11MPCL

Module Module_Options
    Public configKeyName As String = SoftwareInfo.SubProgramRegistryConfigKey

    Public Enum EnumDeleteType
        RecycleBin
        InvalidURLDir
    End Enum

    Public Property FCTimeout As Byte
        Get
            ' Returns 30 when the value has not been stored.
            Return OperateRegistry.REG_DWORD_GetValue(Microsoft.Win32.Registry.CurrentUser, configKeyName, "FCTimeout", 30)
        End Get
        Set(value As Byte)
            OperateRegistry.REG_DWORD_SetValue(Microsoft.Win32.Registry.CurrentUser, configKeyName, "FCTimeout", value, -2)
        End Set
    End Property

    Public Property FCThreadNumber As Integer
        Get
            ' Returns 5 when the value has not been stored.
            Return OperateRegistry.REG_DWORD_GetValue(Microsoft.Win32.Registry.CurrentUser, configKeyName, "FCThreadNumber", 5)
        End Get
        Set(value As Integer)
            OperateRegistry.REG_DWORD_SetValue(Microsoft.Win32.Registry.CurrentUser, configKeyName, "FCThreadNumber", value, -2)
        End Set
    End Property

End Module
