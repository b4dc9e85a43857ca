Imports Microsoft.Win32
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports W11MPCL

Module Module_Function

    ''' <summary>
    ''' The drive, removable storage and program policies the security form edits, each kept in
    ''' the Windows policy value its name names.
    ''' </summary>
    Public Class MyClsSysSecurity
        Private Const ExplorerPolicies As String = "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer"
        Private Const DisallowRunKey As String = ExplorerPolicies & "\DisallowRun"
        Private Const RestrictRunKey As String = ExplorerPolicies & "\RestrictRun"

        ''' <summary>
        ''' The switch cells 2 to 5 of a drive row, in order: NoDrives (hidden) and NoViewOnDrive
        ''' (restricted) of the current user, then of all users.
        ''' </summary>
        Private Shared ReadOnly driveMasks As (Root As RegistryKey, Name As String)() =
            {(Registry.CurrentUser, "NoDrives"), (Registry.CurrentUser, "NoViewOnDrive"),
             (Registry.LocalMachine, "NoDrives"), (Registry.LocalMachine, "NoViewOnDrive")}

        ''' <summary>
        ''' A drive's bit in NoDrives and NoViewOnDrive: bit 0 is A:, bit 2 is C:, bit 25 is Z:.
        ''' </summary>
        Private Shared Function LetterBit(driveNode As Node) As Integer
            Return 1 << (Asc(driveNode.Text.ToUpper.Chars(0)) - Asc("A"c))
        End Function

        Private Shared Function DriveSwitch(driveNode As Node, maskIndex As Integer) As SwitchButtonItem
            Return CType(driveNode.Cells(maskIndex + 2).HostedItem, SwitchButtonItem)
        End Function

        Public Sub GetNoDrivesOrNoViewOnDrive(tree As AdvTree)
            For i As Integer = 0 To driveMasks.Length - 1
                Dim bits As Integer = OperateRegistry.REG_DWORD_GetValue(driveMasks(i).Root, ExplorerPolicies, driveMasks(i).Name, 0)
                For Each driveNode As Node In tree.Nodes
                    DriveSwitch(driveNode, i).Value = (bits And LetterBit(driveNode)) <> 0
                Next
            Next
        End Sub

        ''' <summary>
        ''' Writes the four masks from the rows' switches; a mask with no drive removes its value.
        ''' </summary>
        Public Sub SaveHideOrNoViewDrives(tree As AdvTree)
            For i As Integer = 0 To driveMasks.Length - 1
                Dim bits As Integer = 0
                For Each driveNode As Node In tree.Nodes
                    If DriveSwitch(driveNode, i).Value Then bits = bits Or LetterBit(driveNode)
                Next
                OperateRegistry.REG_DWORD_SetValue(driveMasks(i).Root, ExplorerPolicies, driveMasks(i).Name, bits, 0)
            Next
        End Sub

        ''' <summary>
        ''' A policy switch kept as a DWORD of 1; off removes the value (not configured).
        ''' </summary>
        Private Shared Property PolicyOn(keyName As String, valueName As String, Optional root As RegistryKey = Nothing) As Boolean
            Get
                Return OperateRegistry.REG_DWORD_GetValue(If(root, Registry.LocalMachine), keyName, valueName, 0) = 1
            End Get
            Set(value As Boolean)
                OperateRegistry.REG_DWORD_SetValue(If(root, Registry.LocalMachine), keyName, valueName, If(value, 1, 0), 0)
            End Set
        End Property

        ''' <summary>All Removable Storage classes: Deny all access.</summary>
        Public Property Deny_All As Boolean
            Get
                Return PolicyOn("SOFTWARE\Policies\Microsoft\Windows\RemovableStorageDevices", "Deny_All")
            End Get
            Set(value As Boolean)
                PolicyOn("SOFTWARE\Policies\Microsoft\Windows\RemovableStorageDevices", "Deny_All") = value
            End Set
        End Property

        ''' <summary>USB storage is read-only: StorageDevicePolicies\WriteProtect.</summary>
        Public Property EnableWriteProtect As Boolean
            Get
                Return PolicyOn("SYSTEM\CurrentControlSet\Control\StorageDevicePolicies", "WriteProtect")
            End Get
            Set(value As Boolean)
                PolicyOn("SYSTEM\CurrentControlSet\Control\StorageDevicePolicies", "WriteProtect") = value
            End Set
        End Property

        ''' <summary>The USB storage driver's start type: 4 disabled, 3 started on demand.</summary>
        Public Property DisableUSBSTOR As Boolean
            Get
                Return OperateRegistry.REG_DWORD_GetValue(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\USBSTOR", "Start", 3) = 4
            End Get
            Set(value As Boolean)
                OperateRegistry.REG_DWORD_SetValue(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\USBSTOR", "Start", If(value, 4, 3))
            End Set
        End Property

        ''' <summary>Prevent installation of removable devices.</summary>
        Public Property DenyRemovableDevices As Boolean
            Get
                Return PolicyOn("SOFTWARE\Policies\Microsoft\Windows\DeviceInstall\Restrictions", "DenyRemovableDevices")
            End Get
            Set(value As Boolean)
                PolicyOn("SOFTWARE\Policies\Microsoft\Windows\DeviceInstall\Restrictions", "DenyRemovableDevices") = value
            End Set
        End Property

        ''' <summary>The USB hub powers a port off once its device is safely removed.</summary>
        Public Property DisableOnSoftRemove As Boolean
            Get
                Return PolicyOn("SYSTEM\CurrentControlSet\Services\usbhub\hubg", "DisableOnSoftRemove")
            End Get
            Set(value As Boolean)
                PolicyOn("SYSTEM\CurrentControlSet\Services\usbhub\hubg", "DisableOnSoftRemove") = value
            End Set
        End Property

        ''' <summary>Windows Search does not index removable drives.</summary>
        Public Property DisableRemovableDriveIndexing As Boolean
            Get
                Return PolicyOn("SOFTWARE\Policies\Microsoft\Windows\Windows Search", "DisableRemovableDriveIndexing")
            End Get
            Set(value As Boolean)
                PolicyOn("SOFTWARE\Policies\Microsoft\Windows\Windows Search", "DisableRemovableDriveIndexing") = value
            End Set
        End Property

        ''' <summary>Don't run specified Windows applications (the list is the DisallowRun key).</summary>
        Public Property DisallowRun As Boolean
            Get
                Return PolicyOn(ExplorerPolicies, "DisallowRun", Registry.CurrentUser)
            End Get
            Set(value As Boolean)
                PolicyOn(ExplorerPolicies, "DisallowRun", Registry.CurrentUser) = value
            End Set
        End Property

        ''' <summary>
        ''' The program list of a DisallowRun or RestrictRun key, in order: value names are the
        ''' numbers 1, 2, … and their data the program file names.
        ''' </summary>
        Private Shared Function ReadProgramList(keyName As String) As List(Of KeyValuePair(Of String, String))
            Dim list As New List(Of KeyValuePair(Of String, String))
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyName)
                If key IsNot Nothing Then
                    For Each valueName As String In key.GetValueNames().OrderBy(Function(name) Val(name))
                        list.Add(New KeyValuePair(Of String, String)(valueName, CStr(key.GetValue(valueName))))
                    Next
                End If
            End Using
            Return list
        End Function

        Private Shared Sub WriteProgramList(keyName As String, fileNames As IEnumerable(Of String))
            Registry.CurrentUser.DeleteSubKeyTree(keyName, False)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(keyName)
                Dim number As Integer = 0
                For Each fileName As String In fileNames
                    number += 1
                    key.SetValue(number.ToString, fileName)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Rows of program name and path; the policy keeps only the name, so a loaded row has no path.
        ''' </summary>
        Public Sub GetRestrictExe(tree As AdvTree)
            For Each item As KeyValuePair(Of String, String) In ReadProgramList(DisallowRunKey)
                Dim programNode As New Node(item.Value)
                programNode.Cells.Add(New Cell(""))
                tree.Nodes.Add(programNode)
            Next
        End Sub

        Public Sub AddRestrictExeLivItems(tree As AdvTree, dialog As OpenFileDialog)
            dialog.Multiselect = True
            If dialog.ShowDialog() <> DialogResult.OK Then Return
            For Each file As String In dialog.FileNames
                Dim programNode As New Node(IO.Path.GetFileName(file))
                programNode.Cells.Add(New Cell(file))
                tree.Nodes.Add(programNode)
            Next
        End Sub

        Public Sub SaveRestrictExe(tree As AdvTree)
            WriteProgramList(DisallowRunKey, From programNode As Node In tree.Nodes Select programNode.Text)
        End Sub

        Public Sub RestoreRestrictExe()
            DisallowRun = False
            Registry.CurrentUser.DeleteSubKeyTree(DisallowRunKey, False)
        End Sub

        ''' <summary>
        ''' Rows of number and program name from the RestrictRun list (Run only specified Windows
        ''' applications).
        ''' </summary>
        Public Sub GetRunExe(tree As AdvTree)
            For Each item As KeyValuePair(Of String, String) In ReadProgramList(RestrictRunKey)
                Dim programNode As New Node(item.Key)
                programNode.Cells.Add(New Cell(item.Value))
                tree.Nodes.Add(programNode)
            Next
        End Sub

        Public Sub AddCanRunLivItem(tree As AdvTree, file As String)
            Dim programNode As New Node((tree.Nodes.Count + 1).ToString)
            programNode.Cells.Add(New Cell(IO.Path.GetFileName(file)))
            tree.Nodes.Add(programNode)
        End Sub

        ''' <summary>
        ''' Turns RestrictRun on and writes the list, numbered again from 1.
        ''' </summary>
        Public Sub SaveRunExe(tree As AdvTree)
            PolicyOn(ExplorerPolicies, "RestrictRun", Registry.CurrentUser) = True
            WriteProgramList(RestrictRunKey, From programNode As Node In tree.Nodes Select programNode.Cells(1).Text)
        End Sub

        ''' <summary>
        ''' Lifts the run restriction: the RestrictRun switch and its whole list.
        ''' </summary>
        Public Sub RestoreAll()
            PolicyOn(ExplorerPolicies, "RestrictRun", Registry.CurrentUser) = False
            Registry.CurrentUser.DeleteSubKeyTree(RestrictRunKey, False)
        End Sub
    End Class

End Module
