Imports W11MPCL
Module Module_Main
    Public appTitle As String = My.Application.Info.Title
    ' A scheduled start passes the StartByTask argument.
    Public blnStartByTask As Boolean = My.Application.CommandLineArgs.Contains(PublicEnum.EnumBootArg.StartByTask.ToString)
    Public FormatDateTimeForFileName As String = "yyyyMMdd_HHmmss"
    ' The suite's helper programs, which sit beside this one. ExeAddWinApp carries its own
    ' leading backslash because the caller appends it without a separator.
    Public ExeHotkeyShortcut As String = "HotkeyShortcut.exe"
    Public ExeHotkeyShortcutUWP As String = "HotkeyShortcutUWP.exe"
    Public ExeAddWinApp As String = "\WindowsAppsManager.exe"
    Sub Main()
        ' Startup is handed to the shared helper with frmMain as the form.
        FormSetting.SubMainStart(Of frmMain)()
    End Sub
End Module
