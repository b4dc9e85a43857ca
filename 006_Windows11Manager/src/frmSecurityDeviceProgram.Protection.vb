' Gives the form three protection tools: read-only disk attributes, per-program run lists, and
' drive "immunity" through a hidden AutoRun folder. For write protection, WMI partitions become
' tree nodes tagged with their disk index; the buttons pass that index to SetDiskReadOnly, which
' writes a small diskpart script to a file and runs diskpart on it. The program lists are loaded,
' filled and saved by o_MyClsSysSecurity; the form only removes nodes and manages buttons. For
' immunity, checked drive nodes go through SetDriveAutorun, which may offer NTFS conversion before
' creating the folder and changing its permission, and the drive list is then rebuilt. Every list
' has a SetControlStatus method that its selection or check events call to keep the buttons in
' step.
Imports System.IO

Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports PresentationControls
Imports W11MPCL

Partial Public Class frmSecurityDeviceProgram
    Inherits System.Windows.Forms.Form

#Region "Protection"

    ''' <summary>
    ''' Adds one node per Win32_DiskPartition, so a disk with two partitions yields two nodes with
    ''' the same disk index Tag. Each partition is wrapped in its own Try, so one that fails is
    ''' skipped silently. SetControlStatusDWP runs at the end because nothing is selected yet, which
    ''' leaves both buttons disabled.
    ''' </summary>
    Private Sub InitDiskWriteProtection()
        For Each _item In objWMI.ExecQuery("Select * From Win32_DiskPartition")
            Try
                Dim str As String = _item.Name.ToString()
                ' Holds the logical drive names on the same physical disk. ArrayList.Contains uses
                ' Equals, so these strings must match systemPartition exactly in case and colon
                ' form, or the system disk would not be skipped.
                Dim deviceIDList As ArrayList = DetectHardwares.GetLogicalDiskFromWin32_DiskDrive_ToUpper(_item.DiskIndex.ToString)
                Dim systemPartition As String = KnownFolder.Folder_SystemPartitionWithColon
                If deviceIDList.Contains(systemPartition) Then Continue For
                Dim sDevID As String = ""
                ' Joins the drive names with ", ", so a disk holding E: and F: shows "E:, F:".
                For Each aItem As String In deviceIDList
                    If sDevID = "" Then
                        sDevID = aItem
                    Else
                        sDevID = sDevID & ", " & aItem
                    End If
                Next
                Dim sBootableMS As String = _item.Bootable.ToString()
                ' Joins the first two elements of FormatBytes's result, with no separator between
                ' them.
                Dim sLengthMS As String = FormatUnit.FormatBytes(_item.Size)(0) & FormatUnit.FormatBytes(_item.Size)(1)
                Dim oNode As New Node(str)
                oNode.Cells.Add(New Cell(sDevID))
                ' The node text is cell 0, so the drive list is cell 1, Bootable is cell 2 and
                ' size is cell 3. The click handlers test cell 2 for "True".
                oNode.Cells.Add(New Cell(sBootableMS))
                oNode.Cells.Add(New Cell(sLengthMS))
                ' The click handlers pass this disk index to the diskpart script as the disk number.
                oNode.Tag = _item.DiskIndex.ToString
                W11MPCL.DPI.SetAdvTreeNodeHeight(oNode)
                atDiskWP.Nodes.Add(oNode)
            Catch ex As Exception
            End Try
        Next
        SetControlStatusDWP()
    End Sub

    ''' <summary>
    ''' The wait cursor is reset after the Try block, so it is cleared even when script creation
    ''' fails (Exit Try) or an exception is shown in a message box.
    ''' </summary>
    Private Sub SetDiskReadOnly(ByVal DiskReadOnly As Boolean, ByVal DiskID As String)
        Try
            W11MPCL.FormSetting.WaitCursor(True, Me, Nothing)
            Dim objProcess As New Process
            objProcess.StartInfo.UseShellExecute = False
            objProcess.StartInfo.CreateNoWindow = True
            objProcess.StartInfo.RedirectStandardOutput = True
            objProcess.StartInfo.FileName = Environment.SystemDirectory + "\diskpart.exe"
            If DiskReadOnly = True Then
                If CreateReadonlyScript(DiskID) = False Then Exit Try
                objProcess.StartInfo.Arguments = " /s " & Chr(34) & diskReadOnlyFileName & Chr(34)
            Else
                ' The restore path converts the Tag to Integer. A non-numeric value throws here
                ' and is reported by the Catch.
                If CreateRestoreScript(CType(DiskID, Integer)) = False Then Exit Try
                objProcess.StartInfo.Arguments = " /s " & Chr(34) & diskRestoreFileName & Chr(34)
            End If
            objProcess.Start()
            ' Output is read only after diskpart exits, and every line is discarded. The exit code
            ' is never examined, so a diskpart failure goes unreported.
            objProcess.WaitForExit()
            Dim outPut As StreamReader = objProcess.StandardOutput
            Do While outPut.EndOfStream = False
                outPut.ReadLine()
            Loop
            outPut.Close()
            objProcess.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        W11MPCL.FormSetting.WaitCursor(False, Me, Nothing)
    End Sub

    ''' <summary>
    ''' For DiskID "1" the script is "select disk 1" then "attributes disk set readonly".
    ''' StreamWriter(path) overwrites any earlier script. Any write error returns False, which makes
    ''' SetDiskReadOnly skip diskpart.
    ''' </summary>
    Private Function CreateReadonlyScript(ByVal DiskID As String) As Boolean
        Try
            Dim sw As New StreamWriter(diskReadOnlyFileName)
            sw.WriteLine("select disk " & DiskID)
            sw.WriteLine("attributes disk set readonly")
            sw.Close()
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same as CreateReadonlyScript, except it writes "attributes disk clear readonly" to the
    ''' restore script file.
    ''' </summary>
    Private Function CreateRestoreScript(ByVal DiskID As Integer) As Boolean
        Try
            Dim sw As New StreamWriter(diskRestoreFileName)
            sw.WriteLine("select disk " & DiskID)
            sw.WriteLine("attributes disk clear readonly")
            sw.Close()
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    Private Sub btnXEnableDiskWriteProtection_Click(sender As Object, e As EventArgs) Handles btnXEnableDiskWriteProtection.Click
        ' SelectedNode is never Nothing here, because SetControlStatusDWP enables this button only
        ' when a node is selected.
        SetDiskReadOnly(True, atDiskWP.SelectedNode.Tag.ToString)
        ' When the Bootable cell contains "True", shows the str7 toast after diskpart has run.
        If atDiskWP.SelectedNode.Cells(2).Text.Contains("True") Then
            ShowHelpTip.ToastNotification(Me, str7, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        End If
    End Sub

    Private Sub btnXRestoreDiskWriteProtection_Click(sender As Object, e As EventArgs) Handles btnXRestoreDiskWriteProtection.Click
        ' Runs the clear-readonly script on the selected disk, then shows the same Bootable-based
        ' toast as the enable button.
        SetDiskReadOnly(False, atDiskWP.SelectedNode.Tag.ToString)
        If atDiskWP.SelectedNode.Cells(2).Text.Contains("True") Then
            ShowHelpTip.ToastNotification(Me, str7, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        End If
    End Sub

    Private Sub atDiskWP_SelectionChanged(sender As Object, e As EventArgs) Handles atDiskWP.SelectedIndexChanged
        SetControlStatusDWP()
    End Sub

    Private Sub SetControlStatusDWP()
        If atDiskWP.SelectedNode IsNot Nothing Then
            btnXEnableDiskWriteProtection.Enabled = True
            btnXRestoreDiskWriteProtection.Enabled = True
        Else
            btnXEnableDiskWriteProtection.Enabled = False
            btnXRestoreDiskWriteProtection.Enabled = False
        End If
    End Sub
#End Region

#Region "Security"

    Private Sub initRestrictExe()
        o_MyClsSysSecurity.GetRestrictExe(atRestrictedProgram)
    End Sub

    Private Sub btnXAddRestrictEXE_Click(sender As System.Object, e As EventArgs) Handles btnXAddRestrictEXE.Click
        o_MyClsSysSecurity.AddRestrictExeLivItems(atRestrictedProgram, OFDExe)
    End Sub

    Private Sub btnXRemoveRestrictExe_Click(sender As System.Object, e As EventArgs) Handles btnXRemoveRestrictExe.Click
        ' Removes the entry only from the tree. The stored list changes only when Save is clicked.
        atRestrictedProgram.SelectedNode.Remove()
        SetControlStatusRP()
    End Sub

    ''' <summary>
    ''' A non-empty list sets DisallowRun before saving. An empty list calls RestoreRestrictExe
    ''' instead. Both paths end by offering to restart Explorer.
    ''' </summary>
    Private Sub btnXSaveRestrictExe_Click(sender As System.Object, e As EventArgs) Handles btnXSaveRestrictExe.Click
        If atRestrictedProgram.Nodes.Count > 0 Then
            o_MyClsSysSecurity.DisallowRun = True
            o_MyClsSysSecurity.SaveRestrictExe(atRestrictedProgram)
        Else
            o_MyClsSysSecurity.RestoreRestrictExe()
        End If
        RefreshSettings.AskToRestartExplorer()
    End Sub

    Private Sub atRestrictedProgram_SelectionChanged(sender As Object, e As EventArgs) Handles atRestrictedProgram.SelectedIndexChanged
        SetControlStatusRP()
    End Sub

    Private Sub SetControlStatusRP()
        If atRestrictedProgram.SelectedNode IsNot Nothing Then
            btnXRemoveRestrictExe.Enabled = True
        Else
            btnXRemoveRestrictExe.Enabled = False
        End If
    End Sub


    Private Sub initCanRun()
        o_MyClsSysSecurity.GetRunExe(atProgramRun)
    End Sub

    Private Sub btnXAddRunExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXAddRunExe.Click
        ' Limits the shared dialog to a single .exe, starting in Program Files.
        OFDExe.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        OFDExe.Filter = str14 + "|*.exe"
        OFDExe.Multiselect = False
        If OFDExe.ShowDialog = Windows.Forms.DialogResult.OK Then
            o_MyClsSysSecurity.AddCanRunLivItem(atProgramRun, OFDExe.FileName)
        End If
    End Sub

    Private Sub btnXRemoveRunExe_Click(sender As System.Object, e As EventArgs) Handles btnXRemoveRunExe.Click
        ' Affects only the tree until btnXSaveRunExe is clicked.
        atProgramRun.SelectedNode.Remove()
        SetControlStatusPCR()
    End Sub

    ''' <summary>
    ''' An empty list calls RestoreAll instead of saving an empty list.
    ''' </summary>
    Private Sub btnXSaveRunExe_Click(sender As System.Object, e As EventArgs) Handles btnXSaveRunExe.Click
        If atProgramRun.Nodes.Count > 0 Then
            o_MyClsSysSecurity.SaveRunExe(atProgramRun)
        Else
            o_MyClsSysSecurity.RestoreAll()
        End If
        RefreshSettings.AskToRestartExplorer()
    End Sub

    Private Sub atProgramRun_SelectionChanged(sender As Object, e As EventArgs) Handles atProgramRun.SelectedIndexChanged
        SetControlStatusPCR()
    End Sub

    Private Sub SetControlStatusPCR()
        If atProgramRun.SelectedNode IsNot Nothing Then
            btnXRemoveRunExe.Enabled = True
        Else
            btnXRemoveRunExe.Enabled = False
        End If
    End Sub
#End Region

#Region "Immunity"

    ''' <summary>
    ''' Lists only ready fixed and removable drives. Cells 1 to 3 hold the label, type name and file
    ''' system, and cell 4 shows an icon when an AutoRun directory already exists. DoEvents after
    ''' each drive keeps the form responsive.
    ''' </summary>
    Private Sub InitImmunization()
        For Each DriveInfo As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
            Try
                If DriveInfo.IsReady Then
                    Select Case DriveInfo.DriveType
                        Case IO.DriveType.Fixed, IO.DriveType.Removable
                            Dim driveName As String = DriveInfo.Name
                            Dim driveLabel As String = DriveInfo.VolumeLabel
                            ' The DriveType enum values are Removable = 2 and Fixed = 3. For a
                            ' fixed drive the string is "3", which TransferTypeName maps to str17.
                            Dim driveTypeName As String = TransferTypeName(Convert.ToString(CInt(DriveInfo.DriveType)))
                            Dim driveFormat As String = DriveInfo.DriveFormat
                            Dim oNode As New Node(driveName)
                            oNode.Cells.Add(New Cell(driveLabel))
                            oNode.Cells.Add(New Cell(driveTypeName))
                            oNode.Cells.Add(New Cell(driveFormat))
                            Dim oCell As New Cell
                            ' Builds the path from the drive's first character, so "E:\" is
                            ' checked as "E:\AutoRun".
                            If Directory.Exists(driveName.Chars(0) & ":\AutoRun") Then
                                oCell.Images.Image = MyClsIcon.GetSystemImageresDLLImageByDPI(101, 16)
                            End If
                            oNode.Cells.Add(oCell)
                            oNode.CheckBoxVisible = True
                            Dim nodeImage As Image = MyClsIcon.GetFileFolderDefaultImage(driveName, MyClsIcon.IconSize.Small)
                            ' Falls back to a blank image when no icon is found for the drive.
                            If nodeImage Is Nothing Then nodeImage = MyClsIcon.GetSystemNullImageByDPI(16)
                            oNode.Image = nodeImage
                            W11MPCL.DPI.SetAdvTreeNodeHeight(oNode)
                            atDiskImmunity.Nodes.Add(oNode)
                    End Select
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
        Next
        SetControlStatusDI()
    End Sub

    ''' <summary>
    ''' Maps "2" to str16 and "3" to str17, and anything else, including "", to str18. ToLower has
    ''' no effect on these digit strings.
    ''' </summary>
    Private Function TransferTypeName(ByVal OriginalType As String) As String
        If OriginalType <> "" Then
            If OriginalType.ToLower = "2" Then
                Return str16
            ElseIf OriginalType.ToLower = "3" Then
                Return str17
            End If
        End If
        Return str18
    End Function

    Private Sub btnXImmunize_Click(sender As Object, e As EventArgs) Handles btnXImmunize.Click
        ' Handles every checked node in turn. The tree is then cleared and rebuilt, so AutoRun
        ' icons and file systems reflect any changes, such as a conversion.
        FormSetting.WaitCursor(True, Me, sender)
        Dim isNTFS As Boolean
        For Each oNode As Node In atDiskImmunity.Nodes
            If oNode.Checked Then
                ' Cell 3 holds the DriveFormat text added in InitImmunization.
                If oNode.Cells(3).Text.Trim.ToLower = "ntfs" Then
                    ' isNTFS is set in both branches, so a value from an earlier node never
                    ' carries over.
                    isNTFS = True
                Else
                    isNTFS = False
                End If
                SetDriveAutorun(oNode.Text.Chars(0), isNTFS)
            End If
        Next
        atDiskImmunity.Nodes.Clear()
        InitImmunization()
        FormSetting.WaitCursor(False, Me, sender)
        ShowHelpTip.ToastNotification(Me, str13, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
    End Sub

    ''' <summary>
    ''' Works on one drive. A file named AutoRun is deleted first, because it would block creating a
    ''' directory of that name; if deletion fails, the drive is abandoned after a message.
    ''' </summary>
    Private Sub SetDriveAutorun(ByVal DriveLetter As String, ByVal IsNTFS As Boolean)
        Dim aFolder As String = DriveLetter & ":\AutoRun"
        If File.Exists(aFolder) Then
            Try
                File.Delete(aFolder)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
        End If
        ' Conversion is offered only for non-NTFS drives. IsNTFS is passed on unchanged, and
        ' CreateAutorunFolderAndDenyPermission re-checks the live format.
        If Not IsNTFS Then
            If MessageBox.Show(str19, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ConvertToNTFS(DriveLetter)
            End If
        End If
        CreateAutorunFolderAndDenyPermission(DriveLetter, IsNTFS)
    End Sub

    ''' <summary>
    ''' Runs "convert X: /FS:NTFS /Y" and polls HasExited with DoEvents, so the UI keeps painting
    ''' while it runs. The exit code is not checked, and a failure to start is swallowed.
    ''' </summary>
    Private Sub ConvertToNTFS(ByVal DriveLetter As String)
        Try
            Dim objProcess As New Process
            objProcess.StartInfo.FileName = "convert"
            objProcess.StartInfo.Arguments = DriveLetter & ": /FS:NTFS /Y"
            objProcess.Start()
            While objProcess.HasExited = False
                Application.DoEvents()
            End While
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CreateAutorunFolderAndDenyPermission(ByVal DriveLetter As String, ByVal IsNTFS As Boolean)
        Try
            Dim di As New DirectoryInfo(DriveLetter & ":\AutoRun")
            ' Create does nothing if the directory already exists. Assigning Attributes replaces
            ' all other attribute flags with Hidden alone.
            di.Create()
            Application.DoEvents()
            di.Attributes = FileAttributes.Hidden
            Application.DoEvents()
            If Not IsNTFS Then
                ' For a drive that started non-NTFS, the permission change goes ahead only if
                ' DetectNTFS now reports NTFS, for example after a successful conversion.
                ' Otherwise the folder stays hidden with its permissions unchanged.
                If Not DetectNTFS(DriveLetter) Then Exit Sub
            End If
            ' The first argument is True here and False in btnXUnimmunize_Click, where this call
            ' is reversed.
            FilePermission.ChangeFileDirPermission(DriveLetter & ":\AutoRun", True, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the ready fixed or removable drive whose first letter matches, ignoring case, and
    ''' reports whether its format is NTFS. An unready or unmatched drive returns False.
    ''' </summary>
    Private Function DetectNTFS(ByVal DriveLetter As String) As Boolean
        For Each DriveInfo As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
            If DriveInfo.IsReady Then
                If DriveInfo.DriveType = IO.DriveType.Fixed OrElse DriveInfo.DriveType = IO.DriveType.Removable Then
                    If DriveLetter.ToLower = DriveInfo.Name.Chars(0).ToString.ToLower Then
                        If DriveInfo.DriveFormat.ToLower = "ntfs" Then Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reverses immunization on checked drives. On NTFS the permission change is undone before
    ''' deletion. Directory.Delete is not recursive, so a non-empty folder stays and the error is
    ''' ignored.
    ''' </summary>
    Private Sub btnXUnimmunize_Click(sender As Object, e As EventArgs) Handles btnXUnimmunize.Click
        FormSetting.WaitCursor(True, Me, sender)
        For Each oNode As Node In atDiskImmunity.Nodes
            If oNode.Checked Then
                Dim autoRunPath As String = oNode.Text.Chars(0) & ":\AutoRun"
                If Directory.Exists(autoRunPath) Then
                    If oNode.Cells(3).Text.Trim.ToLower = "ntfs" Then
                        FilePermission.ChangeFileDirPermission(autoRunPath, False, False)
                    End If
                    Try
                        Directory.Delete(autoRunPath)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
        atDiskImmunity.Nodes.Clear()
        InitImmunization()
        FormSetting.WaitCursor(False, Me, sender)
        ShowHelpTip.ToastNotification(Me, str13, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
    End Sub

    Private Sub cbImmunitySelectAll_Click(sender As Object, e As EventArgs) Handles cbImmunitySelectAll.Click
        ' checkingAll makes atDiskImmunity_AfterCheck skip each per-node event while every node is
        ' toggled. Button status is then set once.
        checkingAll = True
        SetAdvTree.SetAllNodesChecked(atDiskImmunity.Nodes, cbImmunitySelectAll.Checked)
        SetControlStatusDI()
        checkingAll = False
    End Sub

    Private Sub atDiskImmunity_AfterCheck(sender As Object, e As AdvTreeCellEventArgs) Handles atDiskImmunity.AfterCheck
        If checkingAll Then Exit Sub
        SetControlStatusDI()
    End Sub

    Private Sub SetControlStatusDI()
        ' With nothing checked, both buttons are disabled and Select All is cleared. Checking
        ' nodes never sets Select All back on.
        If SetAdvTree.GetCheckedVisibleNodeCount(atDiskImmunity.Nodes) = 0 Then
            btnXImmunize.Enabled = False
            btnXUnimmunize.Enabled = False
            cbImmunitySelectAll.Checked = False
        Else
            btnXImmunize.Enabled = True
            btnXUnimmunize.Enabled = True
        End If
    End Sub

    Private Sub btnXSystemAutoPlay_Click(sender As Object, e As EventArgs) Handles btnxSystemAutoPlay.Click
        Try
            With New Process()
                ' Opens the AutoPlay page of Control Panel through its canonical name. A failure
                ' to start is ignored.
                .StartInfo.FileName = "control"
                .StartInfo.Arguments = "/name Microsoft.AutoPlay"
                .Start()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives focus to the sending CheckBoxComboBox. Any other sender type fails the cast, and the
    ''' error is ignored.
    ''' </summary>
    Private Sub cbcbComputerAdd_Click(sender As Object, e As EventArgs)
        Try
            CType(sender, CheckBoxComboBox).Focus()
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub btnXCancel_Click(sender As Object, e As EventArgs) Handles btnXCancel.Click
        Me.Close()
    End Sub
End Class
