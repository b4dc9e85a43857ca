Imports Microsoft.Win32

Namespace W11MPCL
    Public Class DetectHardwares
        ''' <summary>
        ''' Setup class GUIDs of the device kinds whose icons the callers show.
        ''' </summary>
        Public Class DeviceGUIDs
            Public Shared ReadOnly GUID_DEVCLASS_Battery As New Guid("72631e54-78a4-11d0-bcf7-00aa00b7b32a")
            Public Shared ReadOnly GUID_DEVCLASS_DiskDrive As New Guid("4d36e967-e325-11ce-bfc1-08002be10318")
            Public Shared ReadOnly GUID_DEVCLASS_Display As New Guid("4d36e968-e325-11ce-bfc1-08002be10318")
            Public Shared ReadOnly GUID_DEVCLASS_Processor As New Guid("50127dc3-0f36-415e-a6cc-4cb3be910b65")
            Public Shared ReadOnly GUID_DEVCLASS_System As New Guid("4d36e97d-e325-11ce-bfc1-08002be10318")
        End Class

        ''' <summary>
        ''' The icon of a device setup class, named by the class's "Icon" value (an index into
        ''' setupapi.dll). Nothing when the class or its icon is not registered.
        ''' </summary>
        Public Shared Function GetDeviceImageByGUIDByDPI(classGuid As Guid, size As Integer) As Image
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\" & classGuid.ToString("B"))
                If key Is Nothing OrElse Not IsNumeric(key.GetValue("Icon")) Then Return Nothing
                Return GetSetupapiImageByDPI(CInt(key.GetValue("Icon")), size)
            End Using
        End Function

        ''' <summary>
        ''' An icon of setupapi.dll by index (a negative index is a resource id), scaled for DPI.
        ''' </summary>
        Public Shared Function GetSetupapiImageByDPI(index As Integer, size As Integer) As Image
            Return MyClsIcon.ExtractSpecifiedSizeImageByDPI(Environment.SystemDirectory & "\setupapi.dll", index, size)
        End Function

        ''' <summary>
        ''' The drive letters (e.g. "C:") on the disk with this index, in upper case, from WMI's
        ''' links between partitions and logical disks.
        ''' </summary>
        Public Shared Function GetLogicalDiskFromWin32_DiskDrive_ToUpper(diskIndex As String) As ArrayList
            Dim letters As New ArrayList
            For Each link As Object In GetObject("winmgmts:").ExecQuery("SELECT * FROM Win32_LogicalDiskToPartition")
                ' Antecedent ends Win32_DiskPartition.DeviceID="Disk #0, Partition #1", Dependent
                ' ends Win32_LogicalDisk.DeviceID="C:".
                If link.Antecedent.ToString.Contains("""Disk #" & diskIndex & ",") Then letters.Add(link.Dependent.ToString.Split(""""c)(1).ToUpper)
            Next
            Return letters
        End Function
    End Class
End Namespace
