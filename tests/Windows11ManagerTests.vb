Imports System.IO
Imports System.Reflection
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports Microsoft.Win32
Imports Windows11Manager
Imports Xunit

''' <summary>
''' 006: frmSecurityDeviceProgram opened under Xvfb (its Load has no gate), its handlers driven on
''' policies written into Mono's registry; each test removes the policy values it leaves.
''' </summary>
Public Class Windows11ManagerTests
    ''' <summary>
    ''' The same policy path is used under both HKCU and HKLM. The four drive masks and the program
    ''' lists live here.
    ''' </summary>
    Private Const Explorer As String = "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer"

    Private Shared Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Private Shared Function Radio(f As frmSecurityDeviceProgram, name As String) As RadioButton
        Return CType(f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), RadioButton)
    End Function

    ''' <summary>
    ''' Handlers are called with a sender of Nothing and empty arguments.
    ''' </summary>
    Private Shared Function Click(f As frmSecurityDeviceProgram, handler As String) As Object
        Return Invoke(f, handler, Nothing, EventArgs.Empty)
    End Function

    ''' <summary>
    ''' Show runs Load, which has no registration gate here, so every list is filled from the
    ''' registry at once.
    ''' </summary>
    Private Shared Function Open() As frmSecurityDeviceProgram
        Dim f As New frmSecurityDeviceProgram
        f.Show()
        Return f
    End Function

    ''' <summary>Answers the next message box (a modal form under Mono) with result.</summary>
    Private Shared Sub Answer(result As DialogResult)
        ' The caller starts this before the call that shows the box, because that call blocks.
        ' Setting DialogResult on the modal form ends its loop with that answer.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Mono's message box is matched by its class name.
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.GetType().Name = "MessageBoxForm")
                                   If box Is Nothing Then Return
                                   timer.Dispose()
                                   box.DialogResult = result
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function Value(root As RegistryKey, key As String, name As String) As Object
        Using k As RegistryKey = root.OpenSubKey(key)
            ' Returns Nothing when either the key or the value is missing.
            Return k?.GetValue(name)
        End Using
    End Function

    Private Shared Sub Remove(root As RegistryKey, key As String, ParamArray names() As String)
        Using k As RegistryKey = root.OpenSubKey(key, True)
            If k Is Nothing Then Return
            For Each name As String In names
                ' False means values that are already absent are skipped without an error.
                k.DeleteValue(name, False)
            Next
        End Using
    End Sub

    Private Shared Function Switch(row As Node, cell As Integer) As SwitchButtonItem
        Return CType(row.Cells(cell).HostedItem, SwitchButtonItem)
    End Function

    <Fact>
    Public Sub HideDrivesSwitchesAreTheLetterBitsOfTheFourMasks()
        ' In a drive mask, bit n stands for the letter n places after A. So 1 << 3 is D and 1 <<
        ' 25 is Z, and here HKCU hides D: and Z:. HKLM's NoViewOnDrive of 1 << 2 blocks C:.
        Registry.CurrentUser.CreateSubKey(Explorer).SetValue("NoDrives", (1 << 3) Or (1 << 25), RegistryValueKind.DWord)
        Registry.LocalMachine.CreateSubKey(Explorer).SetValue("NoViewOnDrive", 1 << 2, RegistryValueKind.DWord)
        Try
            Dim f = Open()
            Dim rows = f.atHideDrive.Nodes.Cast(Of Node).ToDictionary(Function(n) n.Text)
            ' One row for each letter from C to Z, 24 in all, keyed by the row text.
            Assert.Equal(24, rows.Count)
            Assert.Equal("C:\", f.atHideDrive.Nodes(0).Text)
            ' Switch cells 2 to 5 hold, in order, HKCU NoDrives, HKCU NoViewOnDrive, HKLM NoDrives
            ' and HKLM NoViewOnDrive. Each one's on rows are the set bits of that mask.
            Assert.Equal({"D:\", "Z:\"}, rows.Values.Where(Function(n) Switch(n, 2).Value).Select(Function(n) n.Text))
            Assert.Equal({"C:\"}, rows.Values.Where(Function(n) Switch(n, 5).Value).Select(Function(n) n.Text))
            Assert.DoesNotContain(rows.Values, Function(n) Switch(n, 3).Value OrElse Switch(n, 4).Value)

            Switch(rows("D:\"), 2).Value = False
            Switch(rows("E:\"), 3).Value = True
            Switch(rows("Z:\"), 4).Value = True
            Answer(DialogResult.No)
            ' Applying rebuilds each mask from its column. D off leaves HKCU NoDrives at 1 << 25,
            ' E on gives HKCU NoViewOnDrive 1 << 4, Z on gives HKLM NoDrives 1 << 25, and HKLM
            ' NoViewOnDrive stays 1 << 2.
            Click(f, "btnXApplyHideDrive_Click")
            Assert.Equal(1 << 25, Value(Registry.CurrentUser, Explorer, "NoDrives"))
            Assert.Equal(1 << 4, Value(Registry.CurrentUser, Explorer, "NoViewOnDrive"))
            Assert.Equal(1 << 25, Value(Registry.LocalMachine, Explorer, "NoDrives"))
            Assert.Equal(1 << 2, Value(Registry.LocalMachine, Explorer, "NoViewOnDrive"))
            f.Close()
        Finally
            ' Both hives are cleaned, so no test or later run sees hidden drives.
            Remove(Registry.CurrentUser, Explorer, "NoDrives", "NoViewOnDrive")
            Remove(Registry.LocalMachine, Explorer, "NoDrives", "NoViewOnDrive")
        End Try
    End Sub

    <Fact>
    Public Sub VolumesEnableMountOrUnmountAndTheMountPanelOffersUnusedLetters()
        Dim f = Open()
        Dim lettered = f.atVolume.Nodes.Cast(Of Node).Where(Function(n) n.Text Like "[A-Z]:\*").ToList
        Assert.False(f.epUnmountPartition.Visible)
        ' With nothing selected, neither button is enabled.
        Assert.False(f.btnxMount.Enabled OrElse f.btnxUnmount.Enabled)
        For Each volume In lettered
            f.atVolume.SelectedNode = volume
            ' A volume that has a letter can only be unmounted.
            Assert.True(f.btnxUnmount.Enabled)
            Assert.False(f.btnxMount.Enabled)
        Next
        ' A volume with neither letter nor label has an empty text.
        Dim unlettered As New Node("")
        f.atVolume.Nodes.Add(unlettered)
        f.atVolume.SelectedNode = unlettered
        Assert.True(f.btnxMount.Enabled)
        Assert.False(f.btnxUnmount.Enabled)

        Click(f, "btnxMount_Click")
        Assert.True(f.epUnmountPartition.Visible)
        Dim offered = CType(f.cbUnusedLetters.DataSource, String())
        ' The panel offers each of the 26 letters that no listed volume uses. For example, with C:
        ' and D: in use, 24 are offered.
        Assert.Equal(26 - lettered.Count, offered.Length)
        Assert.DoesNotContain(offered, Function(l) lettered.Any(Function(n) n.Text.StartsWith(l)))
        Click(f, "btnxCancelAssignLetter_Click")
        Assert.False(f.epUnmountPartition.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub DiskWriteProtectionWritesTheDiskpartScriptOfTheSelectedDisk()
        Dim f = Open()
        Dim systemDrive As String = W11MPCL.KnownFolder.Folder_SystemPartitionWithColon
        ' The system partition is never listed, so it cannot be made read-only from here.
        Assert.DoesNotContain(f.atDiskWP.Nodes.Cast(Of Node), Function(n) n.Cells(1).Text.Contains(systemDrive))
        Assert.False(f.btnXEnableDiskWriteProtection.Enabled)
        ' The script names are hidden strings, so the scripts would be written to the temporary
        ' folder itself; the test names them.
        Dim script As String = Path.GetTempFileName()
        ' Both script paths point at the same file, so each click overwrites it and the file shows
        ' only that click's script.
        f.GetType().GetField("diskReadOnlyFileName", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, script)
        f.GetType().GetField("diskRestoreFileName", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, script)
        ' The disk number comes from the row's Tag. Cells 1 and 2 hold the letter and the bootable
        ' flag.
        Dim partition As New Node("Disk #7, Partition #0") With {.Tag = "7"}
        partition.Cells.Add(New Cell("K:"))
        partition.Cells.Add(New Cell("True"))
        f.atDiskWP.Nodes.Add(partition)
        f.atDiskWP.SelectedNode = partition
        Assert.True(f.btnXEnableDiskWriteProtection.Enabled AndAlso f.btnXRestoreDiskWriteProtection.Enabled)

        ' The disk is bootable, so each click also shows the warning toast, a form owned by f.
        ' diskpart can't start here, so each click also shows that error.
        Answer(DialogResult.OK)
        Click(f, "btnXEnableDiskWriteProtection_Click")
        ' The script selects the tagged disk and sets it read-only. Restore writes the same
        ' selection followed by the clear command.
        Assert.Equal({"select disk 7", "attributes disk set readonly"}, File.ReadAllLines(script))
        ' Each click adds one warning toast owned by the form, so there is one after the first
        ' click and two after the second.
        Assert.Single(f.OwnedForms)
        Answer(DialogResult.OK)
        Click(f, "btnXRestoreDiskWriteProtection_Click")
        Assert.Equal({"select disk 7", "attributes disk clear readonly"}, File.ReadAllLines(script))
        Assert.Equal(2, f.OwnedForms.Length)
        File.Delete(script)
        f.Close()
    End Sub

    <Fact>
    Public Sub RemovableStorageSavesWhatTheGroupAllowsAndRestoreClearsAll()
        Dim security As New Module_Function.MyClsSysSecurity
        ' The settings are written before the form opens, so Load must show them: write protection
        ' as the read-only choice, with the deny box checked.
        security.EnableWriteProtect = True
        security.DenyRemovableDevices = True
        Try
            Dim f = Open()
            Assert.True(Radio(f, "rbUSBReadOnly").Checked)
            Assert.True(f.cbDenyRemovableDevices.Checked)
            Assert.False(f.cbbDeny_All.Checked)

            f.cbDenyRemovableDevices.Checked = False
            f.cbbDeny_All.Checked = True
            ' Checking the deny-all box disables the group below it.
            Assert.False(f.grbDeny_All.Enabled)
            Click(f, "btnXSaveRemovableStorage_Click")
            Assert.True(security.Deny_All)
            ' The save keeps DenyRemovableDevices True even though its box was cleared, because
            ' the group was disabled and its settings were not saved.
            Assert.True(security.DenyRemovableDevices)

            Answer(DialogResult.Yes)
            ' Restore is confirmed with Yes. It re-enables the group, selects full access and
            ' clears every setting.
            Click(f, "btnXRestoreRemovableStorage_Click")
            Assert.True(f.grbDeny_All.Enabled AndAlso Radio(f, "rbUSBFullAccess").Checked)
            Assert.False(security.Deny_All OrElse security.EnableWriteProtect OrElse security.DisableUSBSTOR OrElse security.DenyRemovableDevices)
            Assert.Null(Value(Registry.LocalMachine, "SOFTWARE\Policies\Microsoft\Windows\RemovableStorageDevices", "Deny_All"))
            ' After restore the USBSTOR service's Start value reads 3.
            Assert.Equal(3, Value(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\USBSTOR", "Start"))
            f.Close()
        Finally
            ' Reset even when an assertion fails, and the Start value is removed, so the machine's
            ' settings are left as they were.
            security.Deny_All = False
            security.EnableWriteProtect = False
            security.DenyRemovableDevices = False
            Remove(Registry.LocalMachine, "SYSTEM\CurrentControlSet\Services\USBSTOR", "Start")
        End Try
    End Sub

    <Fact>
    Public Sub RestrictedProgramsLoadRemoveSaveAndAnEmptyListRestores()
        Dim security As New Module_Function.MyClsSysSecurity
        Using list As RegistryKey = Registry.CurrentUser.CreateSubKey(Explorer & "\DisallowRun")
            list.SetValue("1", "game.exe")
            list.SetValue("2", "chat.exe")
        End Using
        Try
            Dim f = Open()
            ' The list shows the values in the order they were stored.
            Assert.Equal({"game.exe", "chat.exe"}, f.atRestrictedProgram.Nodes.Cast(Of Node).Select(Function(n) n.Text))
            f.atRestrictedProgram.SelectedNode = f.atRestrictedProgram.Nodes(0)
            Click(f, "btnXRemoveRestrictExe_Click")
            Answer(DialogResult.No)
            Click(f, "btnXSaveRestrictExe_Click")
            ' Saving sets the DisallowRun flag to 1 and renumbers the remaining entries from 1, so
            ' chat.exe moves to "1" and "2" is gone.
            Assert.Equal(1, Value(Registry.CurrentUser, Explorer, "DisallowRun"))
            Assert.Equal("chat.exe", Value(Registry.CurrentUser, Explorer & "\DisallowRun", "1"))
            Assert.Null(Value(Registry.CurrentUser, Explorer & "\DisallowRun", "2"))

            f.atRestrictedProgram.SelectedNode = f.atRestrictedProgram.Nodes(0)
            Click(f, "btnXRemoveRestrictExe_Click")
            ' With the list empty, Remove is disabled.
            Assert.False(f.btnXRemoveRestrictExe.Enabled)
            Answer(DialogResult.No)
            Click(f, "btnXSaveRestrictExe_Click")
            ' Saving an empty list removes both the flag and the list key.
            Assert.Null(Value(Registry.CurrentUser, Explorer, "DisallowRun"))
            Assert.Null(Registry.CurrentUser.OpenSubKey(Explorer & "\DisallowRun"))
            f.Close()
        Finally
            security.RestoreRestrictExe()
        End Try
    End Sub

    <Fact>
    Public Sub AllowedProgramsAddSaveAndAnEmptyListRestores()
        Dim f = Open()
        ' The form's own security object is used, so RestoreAll in the Finally block undoes what
        ' this form saved.
        Dim security = CType(f.GetType().GetField("o_MyClsSysSecurity", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Module_Function.MyClsSysSecurity)
        Try
            security.AddCanRunLivItem(f.atProgramRun, "/opt/tools/editor.exe")
            security.AddCanRunLivItem(f.atProgramRun, "/opt/tools/viewer.exe")
            ' Rows are numbered from 1 in the order they are added.
            Assert.Equal({"1", "2"}, f.atProgramRun.Nodes.Cast(Of Node).Select(Function(n) n.Text))
            Answer(DialogResult.No)
            Click(f, "btnXSaveRunExe_Click")
            Assert.Equal(1, Value(Registry.CurrentUser, Explorer, "RestrictRun"))
            ' Only the file name is stored, without its folder, under the row's number.
            Assert.Equal("viewer.exe", Value(Registry.CurrentUser, Explorer & "\RestrictRun", "2"))
            f.Close()

            f = Open()
            ' Reopening reads the names back into cell 1, in the stored order.
            Assert.Equal({"editor.exe", "viewer.exe"}, f.atProgramRun.Nodes.Cast(Of Node).Select(Function(n) n.Cells(1).Text))
            f.atProgramRun.Nodes.Clear()
            Answer(DialogResult.No)
            Click(f, "btnXSaveRunExe_Click")
            ' As with the blocked list, saving an empty allowed list removes the flag and its key.
            Assert.Null(Value(Registry.CurrentUser, Explorer, "RestrictRun"))
            Assert.Null(Registry.CurrentUser.OpenSubKey(Explorer & "\RestrictRun"))
            f.Close()
        Finally
            security.RestoreAll()
        End Try
    End Sub

    <Fact>
    Public Sub DiskImmunityListsReadyDrivesAndImmunizesTheCheckedOnes()
        Dim f = Open()
        Dim drives = DriveInfo.GetDrives().Where(Function(d) d.IsReady AndAlso (d.DriveType = DriveType.Fixed OrElse d.DriveType = DriveType.Removable))
        ' One row for each ready fixed or removable drive, in the order GetDrives returns them.
        ' Each row shows the drive's name, with its file system in cell 3.
        Assert.Equal(drives.Select(Function(d) d.Name & d.DriveFormat), f.atDiskImmunity.Nodes.Cast(Of Node).Select(Function(n) n.Text & n.Cells(3).Text))
        f.cbImmunitySelectAll.Checked = True
        ' Checking the box does not tick the rows. The click handler does, and that enables both
        ' buttons.
        Click(f, "cbImmunitySelectAll_Click")
        Assert.True(f.atDiskImmunity.Nodes.Cast(Of Node).All(Function(n) n.Checked))
        Assert.True(f.btnXImmunize.Enabled AndAlso f.btnXUnimmunize.Enabled)

        ' Drive Q: is a folder "Q:" in a scratch current directory. Under MONO_IOMAP Mono's Exists
        ' and CreateDirectory take Q:\AutoRun as one name with a backslash, but Delete takes it as
        ' the folder AutoRun inside Q:, so before the cancel the folder is made in that form too.
        Dim home As String = Environment.CurrentDirectory
        Dim scratch As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        ' Builds a lone checked Q:\ row with the same cell layout, with "NTFS" in cell 3. All
        ' other rows are unchecked first, so only Q: is acted on.
        Dim checkQ = Sub()
                         Dim q As New Node("Q:\") With {.CheckBoxVisible = True}
                         For Each text As String In {"Data", "", "NTFS", ""}
                             q.Cells.Add(New Cell(text))
                         Next
                         W11MPCL.SetAdvTree.SetAllNodesChecked(f.atDiskImmunity.Nodes, False)
                         f.atDiskImmunity.Nodes.Add(q)
                         q.Checked = True
                     End Sub
        Try
            Environment.CurrentDirectory = Directory.CreateDirectory(scratch).FullName
            checkQ()
            ' Immunizing creates the AutoRun folder on the checked drive, and afterwards every row
            ' is unchecked.
            Invoke(f, "btnXImmunize_Click", f.btnXImmunize, EventArgs.Empty)
            Assert.True(Directory.Exists("Q:\AutoRun"))
            Assert.DoesNotContain(f.atDiskImmunity.Nodes.Cast(Of Node), Function(n) n.Checked)

            ' The AutoRun folder is created as a real folder inside "Q:", so the Delete call in
            ' Unimmunize has a folder to remove.
            Dim autoRun As String = Directory.CreateDirectory(Path.Combine(scratch, "Q:", "AutoRun")).FullName
            checkQ()
            Assert.True(Directory.Exists(autoRun))
            Invoke(f, "btnXUnimmunize_Click", f.btnXUnimmunize, EventArgs.Empty)
            Assert.False(Directory.Exists(autoRun))
        Finally
            Environment.CurrentDirectory = home
            ' Removed with rm rather than Directory.Delete. The current directory was restored
            ' first, so the relative Q: paths no longer resolve into the scratch folder.
            Process.Start("rm", "-r " & scratch).WaitForExit()
        End Try
        f.Close()
    End Sub

    <Fact>
    Public Sub HelpBalloonsShowEachSectionsCaption()
        Dim f = Open()
        Dim sections As New Dictionary(Of Control, String) From {
            {f.sbHidePartitionHelp, "Hide Drives"}, {f.sbUnmountPartitionHelp, "Mount and Unmount Partitions"},
            {f.sbDiskWriteProtection, "Disk Write Protection"}, {f.sbRestrictAppHelp, "Programs Not Allowed to Run"},
            {f.sbAppCanRunHelp, "Only Allowed Programs Can Run"}, {f.sbImmunityHelp, "Disk Immunity"}}
        For Each section In sections
            ' Hovering over each help button opens a balloon owned by the form. The newest owned
            ' form is that section's balloon, and its first control carries the caption.
            Invoke(section.Key, "OnMouseHover", EventArgs.Empty)
            Assert.Equal(section.Value, f.OwnedForms.Last().Controls(0).Text)
        Next
        f.Close()
    End Sub
End Class
