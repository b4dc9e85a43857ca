Imports Microsoft.Win32
Imports W11MPCL

Module Module_Options
    Public configKeyName As String = SoftwareInfo.SubProgramRegistryConfigKey
    ' The hotkey items are kept under this key, below the current user, and Backup takes the
    ' whole key.
    Public BackupHotkeyRegKey As String = configKeyName & "\Hotkeys"
    Public BackupHotkeyFileName As String = "Hotkeys_"

    ''' <summary>
    ''' Kept as a registry DWORD, 1 for on.
    ''' </summary>
    Public Property MinToTray As Boolean
        Get
            Return OperateRegistry.REG_DWORD_GetValue(Registry.CurrentUser, configKeyName, "MinToTray", 0) = 1
        End Get
        Set(value As Boolean)
            OperateRegistry.REG_DWORD_SetValue(Registry.CurrentUser, configKeyName, "MinToTray", If(value, 1, 0), -2)
        End Set
    End Property

    ''' <summary>
    ''' The folder of the last backup, Documents until one is made.
    ''' </summary>
    Public Property BackupHotkeyDirectory As String
        Get
            Return If(Registry.GetValue(Registry.CurrentUser.Name & "\" & configKeyName, "BackupHotkeyDirectory", Nothing), Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
        End Get
        Set(value As String)
            Registry.SetValue(Registry.CurrentUser.Name & "\" & configKeyName, "BackupHotkeyDirectory", value)
        End Set
    End Property
End Module
