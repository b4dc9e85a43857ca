Imports Microsoft.Win32

''' <summary>
''' The hotkey store: one subkey per item under BackupHotkeyRegKey, numbered in list order, each
''' holding the nine fields as named strings.
''' </summary>
Module Module_HotkeyItems
    Private ReadOnly ItemFields As String() = {"DisplayName", "Hotkeys", "ItemStatus", "FilePath", "Arg", "IconPath", "IconIndex", "HotkeyID", "KeyCode"}

    ''' <summary>
    ''' One row per item, its nine columns in the order of the list's cells.
    ''' </summary>
    Public Function GetHotkeyItems() As DataTable
        Dim dt As New DataTable
        For Each Field As String In ItemFields
            dt.Columns.Add(Field)
        Next
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(BackupHotkeyRegKey)
            If key IsNot Nothing Then
                For Each Name As String In key.GetSubKeyNames.OrderBy(Function(n) Val(n))
                    Using item As RegistryKey = key.OpenSubKey(Name)
                        dt.Rows.Add(ItemFields.Select(Function(f) item.GetValue(f, "")).ToArray)
                    End Using
                Next
            End If
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Adds the item after those already stored.
    ''' </summary>
    Public Sub WriteHotkeyItemToRegistry(DisplayName As String, Hotkeys As String, ItemStatus As String, FilePath As String, Arg As String,
                                         IconPath As String, IconIndex As String, HotkeyID As String, KeyCode As String)
        Dim Values As String() = {DisplayName, Hotkeys, ItemStatus, FilePath, Arg, IconPath, IconIndex, HotkeyID, KeyCode}
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(BackupHotkeyRegKey)
            Using item As RegistryKey = key.CreateSubKey(key.SubKeyCount.ToString)
                For i As Integer = 0 To ItemFields.Length - 1
                    item.SetValue(ItemFields(i), Values(i))
                Next
            End Using
        End Using
    End Sub

    Public Sub DeleteAllHotkeyItems()
        Registry.CurrentUser.DeleteSubKeyTree(BackupHotkeyRegKey, False)
    End Sub
End Module
