' Builds the drive-related pages of the security form. It translates the UI text when the language
' is not English and scales the five trees for DPI. It fills a per-letter hide and restrict tree
' that `o_MyClsSysSecurity` reads and saves, lists volumes through WMI, and mounts or unmounts
' them by running mountvol.exe. It also loads and saves the removable-storage policy flags.
' `GetVolumes` fills `listUsedLetters` and the `atVolume` nodes, and the mount panel and the
' button-enabling logic read both of them, so volumes must be listed before the panel is shown.
Imports System.IO
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports Microsoft.Win32
Imports System.Threading
Imports System.Security.AccessControl
Imports Windows11Manager.Module_Function
Imports W11MPCL
Imports W11MPCL.MultiLanguage
Imports W11MPCL.ExternalLng
Partial Public Class frmSecurityDeviceProgram
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only for non-English languages, so English keeps the designer texts; each number is a
    ''' text ID resolved by the shared language helpers, with an optional English fallback.
    ''' </summary>
    Private Sub MultiLanguage()
        If CurrentLanguage <> LanguageType.English.ToString() Then
            ComponentUpdateLangText(Me, 1980)

            ComponentUpdateLangText(btnXCancel, 54, "Cancel")
            ComponentUpdateLangText(stiHideDrives, 2274)
            ComponentUpdateLangText(stiStorageDevice, 3011)
            ComponentUpdateLangText(stiRestrictProgram, 2276)
            ComponentUpdateLangText(stiDiskImmunity, 2277)

            ComponentUpdateLangText(gbHideDrive, 2278)
            ComponentUpdateLangText(chHiddenLetter, 2279)
            ComponentUpdateLangText(chHiddenVolume, 185)
            ComponentUpdateLangText(chHiddenCU, 109)
            ' The CU and AU columns share text IDs 109 and 2280, so a scope suffix is appended to
            ' tell them apart; the Contains check keeps the suffix from doubling when the
            ' translation already has it or the method runs again.
            If chHiddenCU.Text.Contains("(CU)") = False Then chHiddenCU.Text &= "(CU)"
            ComponentUpdateLangText(chRestrictedCU, 2280)
            If chRestrictedCU.Text.Contains("(CU)") = False Then chRestrictedCU.Text &= "(CU)"
            ComponentUpdateLangText(chHiddenAU, 109)
            If chHiddenAU.Text.Contains("(AU)") = False Then chHiddenAU.Text &= "(AU)"
            ComponentUpdateLangText(chRestrictedAU, 2280)
            If chRestrictedAU.Text.Contains("(AU)") = False Then chRestrictedAU.Text &= "(AU)"
            ComponentUpdateLangText(btnXApplyHideDrive, 471)

            ' The panel title is looked up directly in DefaultLanguage rather than through
            ' ComponentUpdateLangText, and an empty result leaves the existing title untouched.
            Dim langText As String = GetLanguageTextByID(DefaultLanguage, 3015)
            If langText <> "" Then epUnmountPartition.TitleText = langText
            ComponentUpdateLangText(btnxOKAssignLetter, 53)
            ComponentUpdateLangText(btnxCancelAssignLetter, 54)
            ComponentUpdateLangText(btnxMount, 3013)
            ComponentUpdateLangText(btnxUnmount, 3014)
            ComponentUpdateLangText(gbUnmount, 3016)
            ComponentUpdateLangText(gbDiskWriteProtection, 2283)
            ComponentUpdateLangText(chDiskName, 6)
            ComponentUpdateLangText(chDiskPartition, 21)
            ComponentUpdateLangText(chDiskType, 84)
            ComponentUpdateLangText(chDiskSize, 132)
            ComponentUpdateLangText(btnXEnableDiskWriteProtection, 1410)
            ComponentUpdateLangText(btnXRestoreDiskWriteProtection, 116)

            ComponentUpdateLangText(cbbDeny_All, 2284)
            ComponentUpdateLangText(gbUSBAccessMode, 2285)
            ComponentUpdateLangText(rbUSBFullAccess, 2286)
            ComponentUpdateLangText(rbUSBReadOnly, 2288)
            ComponentUpdateLangText(rbUSBDisabled, 484)
            ComponentUpdateLangTextBalloonTipText(cbDenyRemovableDevices, BalloonTip1, 2639, 2640)
            ComponentUpdateLangTextBalloonTipText(cbDisableOnSoftRemove, BalloonTip1, 2293, 2294)
            ComponentUpdateLangTextBalloonTipText(cbDisableRemovableDriveIndexing, BalloonTip1, 2484, 2485)
            ComponentUpdateLangText(btnXRestoreRemovableStorage, 116)
            ComponentUpdateLangText(btnXSaveRemovableStorage, 47)

            ComponentUpdateLangText(gbRestrictEXE, 2295)
            ComponentUpdateLangText(chRestrictedProgramName, 6)
            ComponentUpdateLangText(chRestrictedProgramPath, 7)
            ComponentUpdateLangText(btnXAddRestrictEXE, 87)
            ComponentUpdateLangText(btnXRemoveRestrictExe, 45)
            ComponentUpdateLangText(btnXSaveRestrictExe, 47)

            ComponentUpdateLangText(gbRunEXE, 2296)
            ComponentUpdateLangText(chProgramRunSN, 1079)
            ComponentUpdateLangText(chProgramRunName, 798)
            ComponentUpdateLangText(btnXAddRunExe, 87)
            ComponentUpdateLangText(btnXRemoveRunExe, 45)
            ComponentUpdateLangText(btnXSaveRunExe, 47)


            ComponentUpdateLangText(chDIName, 6)
            ComponentUpdateLangText(chDIVolume, 185)
            ComponentUpdateLangText(chDIType, 84)
            ComponentUpdateLangText(chDIFileSystem, 186)
            ComponentUpdateLangText(chDIImmunized, 2297)
            ComponentUpdateLangText(cbImmunitySelectAll, 2)
            ComponentUpdateLangText(btnxSystemAutoPlay, 2298)
            ComponentUpdateLangText(btnXImmunize, 2299)
            ComponentUpdateLangText(btnXUnimmunize, 2300)

            ' These strings feed later messages: str1 for unmount confirmation, str11 and str13
            ' for toasts, str12 for the restore prompt, and str20 and str21 as the switch captions
            ' in the hide-drive tree.
            StringUpdateLangText(Me.str1, 3012, "Confirm to unmount the partition?")
            StringUpdateLangText(Me.str2, 2301, "Immunity Drives: ")
            StringUpdateLangText(Me.str3, 2302, "Turn on Immunity or Not")
            StringUpdateLangText(Me.str4, 2303, "Turn on Immunity")
            StringUpdateLangText(Me.str5, 2304, "Turn off Immunity")
            StringUpdateLangText(Me.str6, 2305, "Immunity")
            StringUpdateLangText(Me.str7, 2306, " should be letter in the specified range C: to Z:.")
            StringUpdateLangText(Me.str8, 2307, "Immunization")
            StringUpdateLangText(Me.str9, 2308, "Cancel Immunization")
            StringUpdateLangText(Me.str10, 2309, "Targets Modified as of Sysvol")
            StringUpdateLangText(Me.str11, 991, "The settings have been saved")
            StringUpdateLangText(Me.str12, 2310, "Are you sure you would like to restore default settings of Removable Storage Devices？" & vbCrLf & "(Note: it will modify system registry.)")
            StringUpdateLangText(Me.str13, 2244, "Done")
            StringUpdateLangText(Me.str14, 1508, "Verification failed.")
            StringUpdateLangText(Me.str16, 2311, "File Name")
            StringUpdateLangText(Me.str17, 2287, "Access Mode")
            StringUpdateLangText(Me.str18, 439, "Class")
            StringUpdateLangText(Me.str19, 2312, "Partition System")
            StringUpdateLangText(Me.str20, 1488, "On")
            StringUpdateLangText(Me.str21, 1489, "Off")
        End If
    End Sub

    ''' <summary>
    ''' Each of the five AdvTree controls gets the same pair of width and spacing adjustments after
    ''' the form-wide font resize.
    ''' </summary>
    Private Sub SetDPIScale()
        ' 系统字体缩放
        Call SetFormAllControlsFontSize(Me)

        Call SetAdvTreeColumnWidth(atHideDrive)
        Call SetAdvTreeNodeSpacing(atHideDrive)

        Call SetAdvTreeColumnWidth(atDiskWP)
        Call SetAdvTreeNodeSpacing(atDiskWP)

        Call SetAdvTreeColumnWidth(atRestrictedProgram)
        Call SetAdvTreeNodeSpacing(atRestrictedProgram)

        Call SetAdvTreeColumnWidth(atProgramRun)
        Call SetAdvTreeNodeSpacing(atProgramRun)

        Call SetAdvTreeColumnWidth(atDiskImmunity)
        Call SetAdvTreeNodeSpacing(atDiskImmunity)

        SetSymbolIconColor(Me)
    End Sub

#Region "Hide Drives"
    ''' <summary>
    ''' Builds the hide-drive tree first, then lays out the mount panel and lists volumes.
    ''' </summary>
    Private Sub InitPartition()
        InitNoDrivesAndNoViewOnDrive()
        InitUnmountPartition()
    End Sub

    ''' <summary>
    ''' Adds a node for every letter from C to Z whether or not a drive exists, so the tree always
    ''' has 24 rows; each row holds the letter, its volume label and four on/off switches. The
    ''' filled tree is then handed to GetNoDrivesOrNoViewOnDrive, which needs all rows and switch
    ''' cells to exist first.
    ''' </summary>
    Private Sub InitNoDrivesAndNoViewOnDrive()
        Dim DriveLetter As Byte
        ' Asc gives 67 for C and 90 for Z, so A: and B: are never listed; Chr(68) plus ":\" yields
        ' "D:\", the form DriveInfo.Name uses.
        For DriveLetter = Asc("C"c) To Asc("Z"c)
            Dim DLetter As String = Chr(DriveLetter) & ":\"
            Dim DVolume As String = GetVolumeLabel(DLetter)
            Dim anode As New Node(DLetter)
            ' Add Image
            Dim m_Image As Image = MyClsIcon.GetFileFolderDefaultImage(DLetter, MyClsIcon.IconSize.Small)
            ' Letters with no drive or no icon get a blank 16-pixel image so every row keeps the
            ' same height.
            If m_Image Is Nothing Then m_Image = MyClsIcon.GetSystemNullImageByDPI(16)
            anode.Image = m_Image

            anode.Cells.Add(New Cell(DVolume))

            ' Four hosted switch cells follow the volume cell, one for each CU/AU hide or restrict
            ' column localized in MultiLanguage, giving six columns in all.
            Const mcount As Integer = 4
            Dim acell(mcount - 1) As Cell
            For j As Byte = 0 To mcount - 1
                Dim switchButtonItem1 As New SwitchButtonItem()
                switchButtonItem1.OnText = str20 '"On"
                switchButtonItem1.OffText = str21 '"Off"
                switchButtonItem1.ButtonHeight = 18
                switchButtonItem1.ItemAlignment = eItemAlignment.Far
                acell(j) = New Cell()
                acell(j).HostedItem = switchButtonItem1
                anode.Cells.Add(acell(j))
            Next

            SetAdvTreeNodeHeight(anode)

            atHideDrive.Nodes.Add(anode)
        Next
        o_MyClsSysSecurity.GetNoDrivesOrNoViewOnDrive(atHideDrive)
    End Sub

    ''' <summary>
    ''' Matches on DriveInfo.Name, so the caller must pass the "X:\" form. VolumeLabel throws for a
    ''' drive that is not ready (an empty card reader, for example), and the catch turns that into
    ''' an empty label; an exception ends the whole search and returns "".
    ''' </summary>
    Private Function GetVolumeLabel(ByVal DriveLetter As String) As String
        Try
            For Each drive As DriveInfo In DriveInfo.GetDrives()
                If drive.Name = DriveLetter Then
                    Return drive.VolumeLabel
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Writes the switch states from the tree, then offers to restart Explorer so that hidden or
    ''' restricted drives take effect.
    ''' </summary>
    Private Sub btnXApplyHideDrive_Click(sender As Object, e As EventArgs) Handles btnXApplyHideDrive.Click
        Call o_MyClsSysSecurity.SaveHideOrNoViewDrives(atHideDrive)
        AskToRestartExplorer()
    End Sub

#End Region

#Region "UnmountPartition"

    ''' <summary>
    ''' The panel is expanded and DoEvents is pumped so its size is final before centering. It is
    ''' centered horizontally on the form and vertically on atVolume, 15 pixels lower; for example,
    ''' a form 800 wide and a panel 300 wide give X = 250. The panel stays hidden until Mount is
    ''' clicked.
    ''' </summary>
    Private Sub InitUnmountPartition()
        epUnmountPartition.ExpandButtonVisible = False
        epUnmountPartition.Expanded = True
        System.Windows.Forms.Application.DoEvents()
        epUnmountPartition.Location = New System.Drawing.Point(CType((Me.Width - epUnmountPartition.Width) / 2, Integer), CType((atVolume.Height - epUnmountPartition.Height) / 2 + 15, Integer))
        epUnmountPartition.Visible = False
        atVolume.TileSize = New System.Drawing.Size(150, 100)
        atVolume.CellLayout = DevComponents.AdvTree.eCellLayout.Vertical
        GetVolumes()
    End Sub

    ''' <summary>
    ''' Rebuilds the used-letter list and the volume tiles from scratch on every call. The WMI query
    ''' skips volumes whose Name contains the upper-cased WIN11_DIRECTORY_NAME, and all calls on the
    ''' WMI objects are late-bound.
    ''' </summary>
    Private Sub GetVolumes()
        listUsedLetters.Clear()
        atVolume.Nodes.Clear()
        Dim objWMIService = GetObject("winmgmts:")
        Dim objItems As Object
        objItems = objWMIService.ExecQuery("SELECT * FROM Win32_Volume where not Name like '%" & UCase(WIN11_DIRECTORY_NAME) & "%'")
        For Each objItem In objItems
            Dim driveletter As String = ""
            Dim volumeLabel As String = ""
            ' DriveLetter is null for volumes without a letter, so ToString throws and driveletter
            ' stays "", which routes the volume to the letterless branch; Label is handled the
            ' same way.
            Try
                driveletter = objItem.DriveLetter.ToString
            Catch ex As Exception
            End Try
            Try
                volumeLabel = objItem.Label.ToString
            Catch ex As Exception
            End Try
            If driveletter <> "" Then
                driveletter &= "\"
                ' Stored as "D:" so it lines up with the entries of allLetters in the mount panel.
                listUsedLetters.Add(driveletter.Substring(0, 2))
                Dim str As String
                If volumeLabel <> "" Then
                    ' The text begins with "D:\", as in "D:\ (Data)", which the selection handler
                    ' tests with IndexOf(":\") = 1 and which Unmount reads with Substring(0, 3).
                    str = driveletter & " (" & volumeLabel & ")"
                Else
                    str = driveletter
                End If
                Dim anode As New Node(str)
                anode.Image = MyClsIcon.GetFileFolderDefaultImage(driveletter, MyClsIcon.IconSize.Large)
                ' The Tag keeps the WMI volume Name, which Mount passes to mountvol as the target
                ' volume.
                anode.Tag = objItem.Name
                atVolume.Nodes.Add(anode)
            Else
                ' Letterless volumes are shown by their label alone, in the critical style, and
                ' are the ones Mount can assign a letter to.
                Dim anode As New Node(volumeLabel)
                anode.Image = MyClsIcon.GetSystemImageresDLLImageByDPI(84, 32)
                anode.Tag = objItem.Name
                SetNodeAsCriticalElementStyle(anode)
                atVolume.Nodes.Add(anode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs "mountvol D:\ /d" using the first three characters of the tile text, waits for it to
    ''' exit and pauses 500 ms before re-querying WMI so the tiles reflect the change. The button is
    ''' enabled only for a lettered selection, so SelectedNode is set here.
    ''' </summary>
    Private Sub btnxUnmount_Click(sender As Object, e As EventArgs) Handles btnxUnmount.Click
        Dim devicePath As String = atVolume.SelectedNode.Tag.ToString
        Try
            Dim driveletter As String = (atVolume.SelectedNode.Text.Substring(0, 3))
            Dim myprocess As New Process()
            With myprocess.StartInfo
                .FileName = System.Environment.SystemDirectory & _
                "\mountvol.exe"
                .Arguments = driveletter & " /d"
                .CreateNoWindow = True
            End With
            myprocess.Start()
            myprocess.WaitForExit()
            myprocess.Close()
            Thread.Sleep(500)
            Call GetVolumes()
            ShowHelpTip.ToastNotification(Me, str13, 3000, eToastPosition.MiddleCenter)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Making the panel visible fires VisibleChanged, which fills the free-letter list.
    ''' </summary>
    Private Sub btnxMount_Click(sender As Object, e As EventArgs) Handles btnxMount.Click
        epUnmountPartition.Visible = True
    End Sub

    Private Sub epUnmountPartition_VisibleChanged(sender As Object, e As EventArgs) Handles epUnmountPartition.VisibleChanged
        If epUnmountPartition.Visible Then
            ' Letters in use are removed from A: to Z:; for example, with C: and D: in use the
            ' list starts A:, B:, E:.
            Dim allLetters() As String = {"A:", "B:", "C:", "D:", "E:", "F:", "G:", "H:", "I:", "J:", "K:", "L:", "M:", "N:",
                                  "O:", "P:", "Q:", "R:", "S:", "T:", "U:", "V:", "W:", "X:", "Y:", "Z:"}
            ' listUsedLetters is converted to a String array so Except can compare it with
            ' allLetters.
            Dim usedLetters() As String = CType(listUsedLetters.ToArray(GetType(String)), String())
            Dim unusedLetters = allLetters.Except(usedLetters)
            cbUnusedLetters.DataSource = unusedLetters.ToArray()
        End If
    End Sub

    ''' <summary>
    ''' Runs "mountvol E: &lt;volume name&gt;" with the letter chosen in the panel and the Name
    ''' stored on the selected tile, then refreshes the tiles and closes the panel.
    ''' </summary>
    Private Sub btnxOKAssignLetter_Click(sender As Object, e As EventArgs) Handles btnxOKAssignLetter.Click
        Dim devicePath As String = atVolume.SelectedNode.Tag.ToString
        Dim driveletter As String = cbUnusedLetters.SelectedItem.ToString()
        Try
            Dim myprocess As New Process()
            With myprocess.StartInfo
                .FileName = System.Environment.SystemDirectory &
                 "\mountvol.exe"
                .Arguments = driveletter & " " & devicePath
                .CreateNoWindow = True
            End With
            myprocess.Start()
            myprocess.WaitForExit()
            myprocess.Close()
            Thread.Sleep(500)
            Call GetVolumes()
            epUnmountPartition.Visible = False
            ShowHelpTip.ToastNotification(Me, str13, 3000, eToastPosition.MiddleCenter)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub btnxCancelAssignLetter_Click(sender As Object, e As EventArgs) Handles btnxCancelAssignLetter.Click
        epUnmountPartition.Visible = False
    End Sub

    ''' <summary>
    ''' With no selection, or text starting with "\\?", both buttons are disabled. Text with ":\" at
    ''' index 1 marks a lettered volume, which can only be unmounted; any other text is a letterless
    ''' tile, which can only be mounted.
    ''' </summary>
    Private Sub atVolume_SelectedIndexChanged(sender As Object, e As EventArgs) Handles atVolume.SelectedIndexChanged
        If atVolume.SelectedNode Is Nothing Then
            btnxMount.Enabled = False
            btnxUnmount.Enabled = False
            Exit Sub
        End If
        If atVolume.SelectedNode.Text.StartsWith("\\?") = True Then
            btnxMount.Enabled = False
            btnxUnmount.Enabled = False
            Exit Sub
        End If
        If atVolume.SelectedNode.Text.IndexOf(":\") = 1 Then
            btnxMount.Enabled = False
            btnxUnmount.Enabled = True
        Else
            btnxMount.Enabled = True
            btnxUnmount.Enabled = False
        End If
    End Sub

#End Region
#Region "Storage Devices"

    ''' <summary>
    ''' Loads the removable-storage options, then the disk write-protection list.
    ''' </summary>
    Private Sub InitStorageDevices()
        initRemovableStorage()
        InitDiskWriteProtection()
    End Sub

    ''' <summary>
    ''' Copies the current policy values from o_MyClsSysSecurity into the controls; the full-access
    ''' radio is not set here and relies on the other two being unchecked.
    ''' </summary>
    Private Sub initRemovableStorage()
        With o_MyClsSysSecurity
            cbbDeny_All.Checked = .Deny_All
            rbUSBReadOnly.Checked = .EnableWriteProtect
            rbUSBDisabled.Checked = .DisableUSBSTOR
            cbDenyRemovableDevices.Checked = .DenyRemovableDevices
            cbDisableOnSoftRemove.Checked = .DisableOnSoftRemove
            cbDisableRemovableDriveIndexing.Checked = .DisableRemovableDriveIndexing
        End With
    End Sub

    ''' <summary>
    ''' Deny_All is always written. The other settings are written only while grbDeny_All is
    ''' enabled, which happens only when Deny_All is unchecked. The radio buttons map to two flags:
    ''' full access clears both, read-only sets only EnableWriteProtect, and disabled sets only
    ''' DisableUSBSTOR. If gbUSBAccessMode is disabled, both flags keep their stored values.
    ''' </summary>
    Private Sub btnXSaveRemovableStorage_Click(sender As Object, e As EventArgs) Handles btnXSaveRemovableStorage.Click
        With o_MyClsSysSecurity
            .Deny_All = cbbDeny_All.Checked
            If grbDeny_All.Enabled Then
                ' if the access USB mode group is enabled
                If gbUSBAccessMode.Enabled Then
                    If rbUSBFullAccess.Checked Then
                        .EnableWriteProtect = False
                        .DisableUSBSTOR = False
                    ElseIf rbUSBReadOnly.Checked Then
                        .EnableWriteProtect = True
                        .DisableUSBSTOR = False
                    ElseIf rbUSBDisabled.Checked Then
                        .EnableWriteProtect = False
                        .DisableUSBSTOR = True
                    End If
                End If

                .DenyRemovableDevices = cbDenyRemovableDevices.Checked
                .DisableOnSoftRemove = cbDisableOnSoftRemove.Checked
                .DisableRemovableDriveIndexing = cbDisableRemovableDriveIndexing.Checked
            End If
        End With
        ShowHelpTip.ToastNotification(Me, str11, 5000, eToastPosition.MiddleCenter)
    End Sub

    ''' <summary>
    ''' After confirmation, clears every checkbox under stcpRSD and selects full access, then reuses
    ''' the save handler, which ignores its sender and e arguments. If cbbDeny_All is among the
    ''' cleared boxes, its CheckedChanged handler re-enables grbDeny_All, so the defaults are saved
    ''' too.
    ''' </summary>
    Private Sub btnXRestoreRemovableStorage_Click(sender As Object, e As EventArgs) Handles btnXRestoreRemovableStorage.Click
        Dim result As DialogResult = MessageBox.Show(str12, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            SetCheckBox.UncheckAllCheckbox(stcpRSD, False)
            rbUSBFullAccess.Checked = True
            btnXSaveRemovableStorage_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Disables the other options while deny-all is on; the save handler uses this enabled state to
    ''' decide what to write.
    ''' </summary>
    Private Sub cbbDeny_All_CheckedChanged(sender As Object, e As EventArgs) Handles cbbDeny_All.CheckedChanged
        grbDeny_All.Enabled = Not (cbbDeny_All.Checked)
    End Sub

#End Region

End Class
