' Keeps a list of global hotkeys, each bound to a file, folder, link, shortcut or app launch, and
' starts the bound target when its key combination is pressed. Each row of the atHotkey tree
' holds, in order, the title, key text, status, path, argument, icon path, icon index, hotkey ID
' and key code. The last six of these sit in hidden columns. The ID is a global atom and is the
' value given to RegisterHotKey for this window. Entries come from dialogs or helper programs,
' frmHotkey captures key combinations into the public newHotKeys and newKeyCode fields, and each
' change rewrites the whole stored list. Load reads that list back and registers it, closing
' unregisters every ID and deletes its atom, and backup and restore move the same registry key in
' and out of a zip file.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports System.Data
Imports System.Diagnostics
Imports W11MPCL

Public Class frmMain
    ''' <summary>
    ''' str1 is the status text shown for a registered row and str2 for a disabled one. Every status
    ''' test in this form compares cell 2 against one of these two strings, so a row's status cell
    ''' must hold one of them exactly.
    ''' </summary>
    Private str1 As String = W11MPCL.MultiLanguage.LanguageItemValue(942)
    Private str2 As String = W11MPCL.MultiLanguage.LanguageItemValue(483)
    Private str3 As String = W11MPCL.MultiLanguage.LanguageItemValue(944)
    Private str4 As String = W11MPCL.MultiLanguage.LanguageItemValue(1510)
    Private str5 As String = W11MPCL.MultiLanguage.LanguageItemValue(153)
    Private str6 As String = W11MPCL.MultiLanguage.LanguageItemValue(339)
    Private str7 As String = W11MPCL.MultiLanguage.LanguageItemValue(1560)
    Private str8 As String = W11MPCL.MultiLanguage.LanguageItemValue(1746)
    ''' <summary>
    ''' initFinished stays False until Load has finished, so window moves and text changes made
    ''' during startup neither save the window position nor enable Save.
    ''' </summary>
    Private initFinished As Boolean
    ''' <summary>
    ''' selectChanging is True only while a selection change refills the edit boxes, so that refill
    ''' does not count as an edit.
    ''' </summary>
    Private selectChanging As Boolean
    ''' <summary>
    ''' The capture dialog fills newHotKeys and newKeyCode. Callers clear newHotKeys before opening
    ''' the dialog and treat it as a cancel if it is still empty afterwards.
    ''' </summary>
    Public newHotKeys As String
    Public newKeyCode As Integer

#Region "Multi Language"
    ''' <summary>
    ''' Runs only when the current language is not English. It then updates the title, the captions,
    ''' the watermarks and the str fields through the helpers, keyed by the numbers given. Under
    ''' English the field initializers stand.
    ''' </summary>
    Private Sub MultiLanguage()
        If W11MPCL.MultiLanguage.CurrentLanguage.Equals(W11MPCL.MultiLanguage.LanguageType.English.ToString) = False Then
            ' --- Index of MultiLanguage.vb ---
            appTitle = AssemblyTitleUpdateLangText(2631)                 'All
            ComponentUpdateLangText(chTitle, 31)                         'Form
            ComponentUpdateLangText(chHotkey, 2630)                      'Form
            ComponentUpdateLangText(chStatus, 411)                       'Form
            ComponentUpdateLangText(biAddFile, 33)                       'Form
            ComponentUpdateLangText(biAddFolder, 116)                    'Form
            ComponentUpdateLangText(biAddURL, 117)                       'Form
            ComponentUpdateLangText(biAddStartMenu, 34)                  'Form
            ComponentUpdateLangText(biAddUtility, 35)                    'Form
            ComponentUpdateLangText(biAddWindowsApp, 2660)               'Form
            ComponentUpdateLangText(biEnable, 1408)                      'Form
            ComponentUpdateLangText(biDisable, 1409)                     'Form
            ComponentUpdateLangText(biRemove, 43)                        'Form
            ComponentUpdateLangText(biRemoveAll, 44)                     'Form
            ComponentUpdateLangText(biOptions, 134)                      'Form
            ComponentUpdateLangText(biBackup, 113)                       'Form
            ComponentUpdateLangText(biRestore, 114)                      'Form
            ComponentUpdateLangText(gbEdit, 120)                         'Form
            TextBoxXWatermarkUpdateLangText(tbxTitle, 31)                'Form
            TextBoxXWatermarkUpdateLangText(tbxHotkey, 2630)             'Form
            ComponentUpdateLangText(btnXSave, 45)                        'Form
            ComponentUpdateLangText(mniShow, 1611)                       'NotifyIcon
            ComponentUpdateLangText(mniClose, 5)                         'NotifyIcon
            StringUpdateLangText(str1, 941)                              'Normal
            StringUpdateLangText(str2, 482)                              'Disabled
            StringUpdateLangText(str3, 943)                              'Remove
            StringUpdateLangText(str4, 1508)                             'Remove All
            StringUpdateLangText(str5, 151)                              'All Files (*.*)|*.*
            StringUpdateLangText(str6, 337)                              'ZIP Files (*.zip)|*.zip
            StringUpdateLangText(str7, 1559)                             'Backup Done!
            StringUpdateLangText(str8, 1745)                             'Restore Done!
        End If
    End Sub
#End Region

#Region "Form Setting"
    ''' <summary>
    ''' Applies the font size, the window position saved under configKeyName, column widths, node
    ''' spacing and icon colours; Load calls it only after the start checks pass.
    ''' </summary>
    Private Sub SetControlProperty()
        FormSetting.SetFormAllControlsFontSize(Me)
        FormSetting.SetWindowStatus(Me, configKeyName)
        FormSetting.SetAdvTreeColumnWidth(atHotkey)
        FormSetting.SetAdvTreeNodeSpacing(atHotkey)
        SetDotNetBar.SetSymbolIconColor(Me)
    End Sub
#End Region

#Region "Form Event"
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        MultiLanguage()
        ' The title gets the major.minor version appended, so version 3.2 gives "title (3.2)"; the
        ' tray text is later cut back at the "(".
        Me.Text = appTitle & " (" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & ")"

        ' Each of these three checks ends the process at once, before any hotkey is registered or
        ' the tray icon is set.
        If DetectWindowsVersion.WindowsVersionOK = False Then
            End
        End If

        If InstanceRunning.InstanceRunning = True Then
            End
        End If

        If RegisterPWDOK.RegisteredAndPasswordOK(Me) = False Then
            End
        End If

        SetControlProperty()

        Dim SelectedItems As ButtonItem() = {biEnable, biDisable, biRemove}
        Call New CreateDevContextMenu(atHotkey, ipHotkey, Nothing, SelectedItems).ContextMenuFromItemPanelForAdvTreeNode()

        ' frmHotkey is handed this form so a captured combination can reach newHotKeys and
        ' newKeyCode, which this form reads after each capture dialog.
        frmHotkey.o_frmMain = Me
        ' Only the title, hotkey and status columns are shown. The hidden cells hold what each row
        ' needs to launch, draw, re-register and unregister.
        chPath.Visible = False
        chArg.Visible = False
        chIconPath.Visible = False
        chIconIndex.Visible = False
        chHotkeyID.Visible = False
        chKeyCode.Visible = False

        ' Drops on the tree arrive in ElevatedDragDrop, which checks the target window handle
        ' itself.
        ElevatedDragDropManager.Instance.EnableDragDrop(atHotkey)
        AddHandler ElevatedDragDropManager.Instance.ElevatedDragDrop, AddressOf ElevatedDragDrop

        If blnStartByTask = True Then
            Me.WindowState = FormWindowState.Minimized
            Me.ShowInTaskbar = False
        End If

        Try
            ' Keeps only the text before "(", so "title (3.2)" becomes "title"; any error from
            ' setting the tray text is ignored.
            NotifyIcon1.Text = Me.Text.Split("(")(0).Trim
        Catch ex As Exception
        End Try

        ' Rows are loaded and registered before SetControlStatus sets the buttons. initFinished is
        ' set last so that the edit boxes filled by SetControlStatus do not enable Save.
        GetHotkeyItem()
        SetControlStatus()
        Me.Opacity = 100.0
        initFinished = True
    End Sub

    ''' <summary>
    ''' Only the first dropped path is used. A folder is titled by its display name and a file by
    ''' its file description, and then the capture dialog opens.
    ''' </summary>
    Private Sub ElevatedDragDrop(sender As Object, e As ElevatedDragDropArgs)
        If e.HWnd = atHotkey.Handle Then
            Dim Path As String = e.Files(0)
            If FileDirectoryInfo.IsFolderNoFile(Path) Then
                Dim DisplayName As String = FileDirectoryInfo.GetFileFolderDisplayName(Path)
                AddDataToAdvTree(DisplayName, Path)
            Else
                Dim DisplayName As String = FileDirectoryInfo.GetFileDescription(Path)
                AddDataToAdvTree(DisplayName, Path)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the default handling first. For message 786 it compares the message's WParam with the
    ''' ID in cell 7 of each row and starts a matching row's path (cell 3) with its argument (cell
    ''' 4).
    ''' </summary>
    Protected Overrides Sub DefWndProc(ByRef m As Message)
        MyBase.DefWndProc(m)
        If m.Msg = 786 Then
            For Each Item As Node In atHotkey.Nodes
                If Item.Cells(7).Text = m.WParam.ToString Then
                    Dim myProcess As New System.Diagnostics.Process()
                    myProcess.StartInfo.FileName = Item.Cells(3).Text
                    myProcess.StartInfo.Arguments = Item.Cells(4).Text
                    myProcess.Start()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A row with more than nine columns throws, and the empty Catch skips that row. Every row gets
    ''' a new atom, so no two rows share an ID; only enabled rows are registered.
    ''' </summary>
    Private Sub GetHotkeyItem()
        Dim dt As DataTable = GetHotkeyItems()
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            For Each rw As DataRow In dt.Rows
                Try
                    ' arrItem uses the same nine-slot layout as a tree row. The stored status is
                    ' turned into display text here, and only the value of language item 494
                    ' counts as enabled.
                    Dim arrItem(8) As String
                    For inti As Integer = 0 To rw.ItemArray.Length - 1
                        arrItem(inti) = rw.ItemArray(inti)
                    Next
                    If arrItem(2) = W11MPCL.MultiLanguage.LanguageItemValue(494) Then
                        arrItem(2) = str1
                    Else
                        arrItem(2) = str2
                    End If
                    If arrItem(2) = str1 Then
                        ' Enabled rows are registered from their stored key text and the key code
                        ' in item 8.
                        arrItem(7) = AddAtomRegisterHotkey(arrItem(1), arrItem(8))
                    Else
                        ' Disabled rows still get an atom, so biEnable_Click has an ID to register
                        ' later.
                        arrItem(7) = GlobalAddAtom(Guid.NewGuid.ToString)
                    End If
                    WriteNodeToAdvTree(arrItem)
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Once Load has finished, each move of the window saves its position.
    ''' </summary>
    Private Sub frmMain_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If initFinished = True Then
            FormSetting.WriteWindowStatus(Me, configKeyName)
        End If
    End Sub

    ''' <summary>
    ''' Unregisters every row's hotkey and deletes its atom while the window handle still exists;
    ''' the ID cell text is converted to Integer implicitly.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        For Each item As Node In atHotkey.Nodes
            Dim ID As Integer = item.Cells(7).Text
            FullRemoveHotkey(ID)
        Next
    End Sub

    ''' <summary>
    ''' Application.Exit followed by End makes closing the main window end the whole process.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
        Application.DoEvents()
        End
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' With MinToTray set or after a task start, minimizing hides the window and leaves only
        ' the tray icon; mniShow_Click brings the window back.
        If MinToTray = True OrElse blnStartByTask = True Then
            If Me.WindowState = FormWindowState.Minimized Then
                NotifyIcon1.Visible = True
                Me.Hide()
            End If
        End If

        ' Maximizing with rows present fits each visible column to its content.
        If Me.WindowState = FormWindowState.Maximized AndAlso atHotkey.Nodes.Count > 0 Then
            For Each item As DevComponents.AdvTree.ColumnHeader In atHotkey.Columns
                If item.Visible = True Then
                    item.AutoSize()
                End If
            Next
        End If
    End Sub
#End Region

#Region "Add Items by MenuBar"
    Private Sub biAddFile_Click(sender As Object, e As EventArgs) Handles biAddFile.Click
        Try
            ' OpenFileDialog1 is shared with the URL and restore handlers, and its Filter is not
            ' set here, so the last filter set there stays in effect. DereferenceLinks False
            ' returns a chosen .lnk file itself rather than its target.
            OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.DereferenceLinks = False
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                Dim FilePath As String = OpenFileDialog1.FileName
                Dim DisplayName As String = FileDirectoryInfo.GetFileDescription(FilePath)
                AddDataToAdvTree(DisplayName, FilePath)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub biAddFolder_Click(sender As Object, e As EventArgs) Handles biAddFolder.Click
        Try
            ' Starts in the Personal (Documents) folder, and the chosen folder's display name
            ' becomes the title.
            FolderBrowserDialog1.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
                Dim FilePath As String = FolderBrowserDialog1.SelectedPath
                Dim DisplayName As String = FileDirectoryInfo.GetFileFolderDisplayName(FilePath)
                AddDataToAdvTree(DisplayName, FilePath)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub biAddURL_Click(sender As Object, e As EventArgs) Handles biAddURL.Click
        Try
            Dim FilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
            ' The filter is language item 497, then str5, then item 506 joined together, so
            ' together they must keep the text|pattern pairs that OpenFileDialog requires.
            OpenFileDialog1.Filter = W11MPCL.MultiLanguage.LanguageItemValue(497) & str5 & W11MPCL.MultiLanguage.LanguageItemValue(506)
            OpenFileDialog1.InitialDirectory = FilePath
            OpenFileDialog1.DereferenceLinks = False
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                FilePath = OpenFileDialog1.FileName
                Dim DisplayName As String = FileDirectoryInfo.GetFileDescription(FilePath)
                AddDataToAdvTree(DisplayName, FilePath)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs ExeHotkeyShortcut with a random key from PassParamsByREG, waits for it to exit, then
    ''' reads its reply back. Field 0 of the "$"-separated reply is the title and field 1 is the
    ''' path. DeleteParam runs after AddDataToAdvTree returns, whether or not a combination was
    ''' captured.
    ''' </summary>
    Private Sub biAddStartMenu_Click(sender As Object, e As EventArgs) Handles biAddStartMenu.Click
        Try
            Dim myProcess As New Process
            With myProcess.StartInfo
                .FileName = Application.StartupPath & "\" & ExeHotkeyShortcut
                .Arguments = PassParamsByREG.GetRandomKey(Me)
            End With
            myProcess.Start()
            myProcess.WaitForExit()
            Dim ParamList As List(Of String) = PassParamsByREG.ReadWriteParam
            If ParamList IsNot Nothing Then
                Dim MyParams As String() = ParamList(0).Split("$")
                Dim DisplayName As String = MyParams(0)
                Dim FilePath As String = MyParams(1)
                AddDataToAdvTree(DisplayName, FilePath, "", "", "")
                PassParamsByREG.DeleteParam()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works like the Start Menu handler, but runs ExeHotkeyShortcutUWP and expects five
    ''' "$"-separated fields: title, path, argument, icon path and icon index. A reply with fewer
    ''' fields throws, and the Catch drops it.
    ''' </summary>
    Private Sub biAddUtility_Click(sender As Object, e As EventArgs) Handles biAddUtility.Click
        Try
            Dim myProcess As New System.Diagnostics.Process()
            With myProcess.StartInfo
                .FileName = Application.StartupPath & "\" & ExeHotkeyShortcutUWP
                .Arguments = PassParamsByREG.GetRandomKey(Me)
            End With
            myProcess.Start()
            myProcess.WaitForExit()
            Dim ParamList As List(Of String) = PassParamsByREG.ReadWriteParam
            If ParamList IsNot Nothing Then
                Dim MyParams As String() = ParamList(0).Split("$")
                Dim DisplayName As String = MyParams(0)
                Dim FilePath As String = MyParams(1)
                Dim Arg As String = MyParams(2)
                Dim IconPath As String = MyParams(3)
                Dim IconIndex As String = MyParams(4)
                AddDataToAdvTree(DisplayName, FilePath, IconPath, IconIndex, Arg)
                PassParamsByREG.DeleteParam()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The helper is started with the AddWindowsApp boot argument. Field 1 of its reply is appended
    ''' to "shell:AppsFolder\", so a reply "Name$X" gives a row that runs explorer.exe with
    ''' "shell:AppsFolder\X" and shows icon 0 of SHELL32.dll.
    ''' </summary>
    Private Sub biAddWindowsApp_Click(sender As Object, e As EventArgs) Handles biAddWindowsApp.Click
        Try
            Dim myProcess As New System.Diagnostics.Process()
            myProcess.StartInfo.FileName = Application.StartupPath & ExeAddWinApp
            myProcess.StartInfo.Arguments = PublicEnum.EnumBootArg.AddWindowsApp.ToString
            myProcess.Start()
            myProcess.WaitForExit()
            Dim ParamList As List(Of String) = PassParamsByREG.ReadWriteParam
            If ParamList IsNot Nothing Then
                Dim MyParams As String() = ParamList(0).Split("$")
                Dim DisplayName As String = MyParams(0)
                Dim IconPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows) & "\System32\SHELL32.dll"
                Dim FilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows) & "\explorer.exe"
                Dim Arg As String = "shell:AppsFolder\" & MyParams(1)
                Dim IconIndex As String = "0"
                AddDataToAdvTree(DisplayName, FilePath, IconPath, IconIndex, Arg)
                PassParamsByREG.DeleteParam()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the capture dialog and adds the row only if a combination was chosen and registration
    ''' returned a nonzero ID. It then rewrites the whole stored list and refreshes the buttons. A
    ''' cancelled or refused combination adds nothing and leaves the stored list unchanged.
    ''' </summary>
    Private Sub AddDataToAdvTree(DisplayName As String, FileFolderPath As String,
                                 Optional IconPath As String = "", Optional IconIndex As String = "0",
                                 Optional Arg As String = "")
        newHotKeys = ""
        newKeyCode = 0
        Dim NewFrmHotkey As New frmHotkey()
        NewFrmHotkey.ShowDialog()
        If newHotKeys = "" Then
            Exit Sub
        End If
        Dim arrItem(8) As String
        arrItem(0) = DisplayName
        arrItem(1) = newHotKeys
        arrItem(2) = str1
        arrItem(3) = FileFolderPath
        arrItem(4) = Arg
        arrItem(5) = IconPath
        arrItem(6) = IconIndex
        arrItem(7) = AddAtomRegisterHotkey(newHotKeys, newKeyCode)
        ' When the result is 0, AddAtomRegisterHotkey has already deleted the atom, so nothing is
        ' left to release here.
        If arrItem(7) = 0 Then
            Exit Sub
        End If
        ' The key code is kept in the row so Enable and Save can register the combination again
        ' without a new capture.
        arrItem(8) = newKeyCode
        WriteNodeToAdvTree(arrItem)
        WriteHotkeyItemsToRegistry()
        Call SetControlStatus()
    End Sub

    ''' <summary>
    ''' Item 0 is the node's own text, and items 1 to 8 become Cells(1) to Cells(8). That is why the
    ''' rest of the form reads the ID from Cells(7) and the key code from Cells(8). An icon path in
    ''' item 5 gives a 16-pixel image extracted at index item 6; otherwise the default icon of the
    ''' target path in item 3 is used.
    ''' </summary>
    Private Sub WriteNodeToAdvTree(arrItem() As String)
        Dim nodNew As New Node(arrItem(0))
        Dim bmp As Image
        If arrItem(5) <> "" Then
            bmp = MyClsIcon.ExtractSpecifiedSizeImageByDPI(arrItem(5), arrItem(6), 16)
        Else
            bmp = MyClsIcon.GetFileFolderDefaultImage(arrItem(3), MyClsIcon.IconSize.Small)
        End If
        nodNew.Image = bmp
        For intC As Byte = 1 To 8
            nodNew.Cells.Add(New Cell(arrItem(intC)))
        Next
        If arrItem(2) = str2 Then
            SetAdvTree.SetNodeAsDisabledElementStyle(nodNew)
        End If
        FormSetting.SetAdvTreeNodeHeight(nodNew)
        atHotkey.Nodes.Add(nodNew)
    End Sub

    ''' <summary>
    ''' Deletes every stored item and writes the rows back in tree order, skipping rows with an
    ''' empty title. Status is stored as language item 494 for str1 and 491 otherwise, the reverse
    ''' of the mapping in GetHotkeyItem.
    ''' </summary>
    Private Sub WriteHotkeyItemsToRegistry()
        DeleteAllHotkeyItems()
        Application.DoEvents()
        For Each item As Node In atHotkey.Nodes
            Dim DisplayName As String = item.Text
            If DisplayName <> "" Then
                Dim Hotkeys As String = item.Cells(1).Text
                Dim ItemStatus As String = item.Cells(2).Text
                If ItemStatus = str1 Then
                    ItemStatus = W11MPCL.MultiLanguage.LanguageItemValue(494)
                Else
                    ItemStatus = W11MPCL.MultiLanguage.LanguageItemValue(491)
                End If
                Dim FilePath As String = item.Cells(3).Text
                Dim Arg As String = item.Cells(4).Text
                Dim IconPath As String = item.Cells(5).Text
                Dim IconIndex As String = item.Cells(6).Text
                Dim HotkeyID As String = item.Cells(7).Text
                Dim KeyCode As String = item.Cells(8).Text

                WriteHotkeyItemToRegistry(DisplayName, Hotkeys, ItemStatus, FilePath, Arg, IconPath, IconIndex, HotkeyID, KeyCode)
            End If
        Next
    End Sub

#End Region

#Region "Enable & Disable Click"
    ''' <summary>
    ''' The row is marked disabled and saved only after UnregisterHotKey succeeds. The atom is kept,
    ''' so biEnable_Click registers the same ID again. With no selection, selNode is Nothing and the
    ''' Catch ends the handler.
    ''' </summary>
    Private Sub biDisable_Click(sender As Object, e As EventArgs) Handles biDisable.Click
        Try
            Dim selNode As Node = atHotkey.SelectedNode
            Dim HotkeyID As Integer = Convert.ToInt32(selNode.Cells(7).Text)
            If UnregisterHotKey(Me.Handle, HotkeyID) <> False Then
                selNode.Cells(2).Text = str2
                SetAdvTree.SetNodeAsDisabledElementStyle(atHotkey.SelectedNode)
                SetControlStatus()
                WriteHotkeyItemsToRegistry()
            End If
            selNode = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Registers the stored ID again, with modifiers taken from the key text and the stored key
    ''' code. If RegisterHotKey fails, the row keeps its disabled status and nothing is saved.
    ''' </summary>
    Private Sub biEnable_Click(sender As Object, e As EventArgs) Handles biEnable.Click
        Try
            Dim selNode As Node = atHotkey.SelectedNode
            Dim HotkeyID As Integer = Convert.ToInt32(selNode.Cells(7).Text)
            Dim Hotkeys As String = selNode.Cells(1).Text
            Dim KeyCode As String = selNode.Cells(8).Text
            Dim ModifierKey As Integer = GetModifiers(Hotkeys)
            If RegisterHotKey(Me.Handle, HotkeyID, ModifierKey, CInt(KeyCode)) <> False Then
                selNode.Cells(2).Text = str1
                SetAdvTree.SetNodeAsNormalElementStyle(atHotkey.SelectedNode)
                SetControlStatus()
                WriteHotkeyItemsToRegistry()
            End If
            selNode = Nothing
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Remove Click"
    ''' <summary>
    ''' After confirmation, unregisters the hotkey and deletes its atom before removing the row, so
    ''' no ID stays registered for a row that no longer exists.
    ''' </summary>
    Private Sub biRemove_Click(sender As Object, e As EventArgs) Handles biRemove.Click
        If MessageBox.Show(str3, appTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                Dim HotkeyID As Integer = Convert.ToInt32(atHotkey.SelectedNode.Cells(7).Text)
                FullRemoveHotkey(HotkeyID)
                atHotkey.SelectedNode.Remove()
                SetControlStatus()
                WriteHotkeyItemsToRegistry()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' RemoveAllItems releases every ID and clears the tree, so the write that follows leaves the
    ''' stored list empty.
    ''' </summary>
    Private Sub biRemoveAll_Click(sender As Object, e As EventArgs) Handles biRemoveAll.Click
        If MessageBox.Show(str4, appTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            RemoveAllItems()
            WriteHotkeyItemsToRegistry()
        End If
    End Sub

    ''' <summary>
    ''' Does not write the stored list itself, which lets biRestore_Click clear the tree without
    ''' erasing the data it has just imported.
    ''' </summary>
    Private Sub RemoveAllItems()
        Try
            For Each item As Node In atHotkey.Nodes
                Dim HotkeyID As Integer = Convert.ToInt32(item.Cells(7).Text)
                FullRemoveHotkey(HotkeyID)
            Next
            atHotkey.Nodes.Clear()
            SetControlStatus()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Options Click"
    Private Sub biOptions_Click(sender As Object, e As EventArgs) Handles biOptions.Click
        Dim NewFrmOptions As New frmOptions()
        NewFrmOptions.ShowDialog()
    End Sub
#End Region

#Region "Edit Hotkey"
    ''' <summary>
    ''' Clears the box while the capture dialog is open. A cancel puts the old text back; a capture
    ''' puts newHotKeys in the box, which enables Save through tbxHotkey_TextChanged, and
    ''' btnXSave_Click applies it later.
    ''' </summary>
    Private Sub tbxHotkey_MouseClick(sender As Object, e As MouseEventArgs) Handles tbxHotkey.MouseClick
        Dim OldValue As String = DirectCast(sender, TextBoxBase).Text
        DirectCast(sender, TextBoxBase).Text = ""
        newHotKeys = ""
        Dim NewFrmHotkey As New frmHotkey()
        NewFrmHotkey.ShowDialog()
        If newHotKeys = "" Then
            DirectCast(sender, TextBoxBase).Text = OldValue
        Else
            DirectCast(sender, TextBoxBase).Text = newHotKeys
            atHotkey.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Compares the edit boxes with the selected row. A title-only change just renames the row and
    ''' saves. A key change also stores newKeyCode and, for enabled rows, swaps the registration.
    ''' Save is disabled afterwards even when nothing changed.
    ''' </summary>
    Private Sub btnXSave_Click(sender As Object, e As EventArgs) Handles btnXSave.Click
        Try
            Dim selNode As Node = atHotkey.SelectedNode
            Dim ChangedTitle As Boolean
            Dim ChangedHotkey As Boolean
            If selNode.Text <> tbxTitle.Text Then
                ChangedTitle = True
            End If
            If selNode.Cells(1).Text <> tbxHotkey.Text Then
                ChangedHotkey = True
            End If
            If ChangedTitle OrElse ChangedHotkey Then
                selNode.Text = tbxTitle.Text
                selNode.Cells(1).Text = tbxHotkey.Text
                ' The new key code is kept for every item; only enabled items are re-registered, and
                ' the ID stays the same. newKeyCode is whatever the last capture in
                ' tbxHotkey_MouseClick left there.
                If ChangedHotkey = True Then selNode.Cells(8).Text = newKeyCode
                If ChangedHotkey = True AndAlso selNode.Cells(2).Text = str1 Then
                    Dim HotkeyID As Integer = Convert.ToInt32(selNode.Cells(7).Text)
                    UnregisterHotKey(Me.Handle, HotkeyID)
                    Application.DoEvents()
                    Dim ModifierKey As Integer = GetModifiers(selNode.Cells(1).Text)
                    ' The old combination is already released, so an item whose new one is
                    ' refused is shown and saved as disabled.
                    If RegisterHotKey(Me.Handle, HotkeyID, ModifierKey, newKeyCode) = False Then
                        selNode.Cells(2).Text = str2
                        SetAdvTree.SetNodeAsDisabledElementStyle(selNode)
                        SetControlStatus()
                    End If
                End If
                WriteHotkeyItemsToRegistry()
            End If
            selNode = Nothing
            btnXSave.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' After load, any change in either edit box enables Save, except while selectChanging marks a
    ''' refill from the selected row.
    ''' </summary>
    Private Sub tbxHotkey_TextChanged(sender As Object, e As EventArgs) Handles tbxHotkey.TextChanged
        If initFinished = True Then
            btnXSave.Enabled = Not selectChanging
        End If
    End Sub

    Private Sub tbxTitle_TextChanged(sender As Object, e As EventArgs) Handles tbxTitle.TextChanged
        If initFinished = True Then
            btnXSave.Enabled = Not selectChanging
        End If
    End Sub
#End Region

#Region "Registering Hotkey"
    ''' <summary>
    ''' Each hotkey gets a new global atom named by a fresh GUID, so its ID is unique in the
    ''' session. The atom is the hotkey ID and is released in FullRemoveHotkey, or at once when the
    ''' registration fails. Returns 0 when either the atom or the registration fails.
    ''' </summary>
    Private Function AddAtomRegisterHotkey(Hotkeys As String, KeyCode As Integer) As Integer
        Try
            Dim ItemID As Integer = GlobalAddAtom(Guid.NewGuid.ToString)
            If ItemID <> 0 Then
                Dim ModifierKey As Integer = GetModifiers(Hotkeys)
                If RegisterHotKey(Me.Handle, ItemID, ModifierKey, KeyCode) <> False Then
                    Return ItemID
                End If
                GlobalDeleteAtom(ItemID)
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Builds the modifier flags for RegisterHotKey by adding Alt 1, Ctrl 2 and Shift 4, so text
    ''' containing " Ctrl" and " Shift" gives 2 + 4 = 6. Each name needs a space before it, so text
    ''' that begins with "Ctrl" adds nothing for it. The main key comes from the separate key code,
    ''' not from this text.
    ''' </summary>
    Private Function GetModifiers(Hotkey As String) As Integer
        Dim result As Integer = 0
        If Hotkey.Contains(" Shift") Then
            result += &H4
        End If
        If Hotkey.Contains(" Alt") Then
            result += &H1
        End If
        If Hotkey.Contains(" Ctrl") Then
            result += &H2
        End If
        Return result
    End Function

    ''' <summary>
    ''' Unregisters first, then deletes the atom that served as the ID. It is also called for
    ''' disabled rows, whose registration has already been released.
    ''' </summary>
    Private Sub FullRemoveHotkey(HotkeyID As Integer)
        UnregisterHotKey(Me.Handle, HotkeyID)
        GlobalDeleteAtom(HotkeyID)
    End Sub

    ''' <summary>
    ''' Sets selectChanging around SetControlStatus so that refilling tbxTitle and tbxHotkey does
    ''' not enable Save.
    ''' </summary>
    Private Sub atHotkey_SelectedIndexChanged(sender As Object, e As EventArgs) Handles atHotkey.SelectedIndexChanged
        selectChanging = True
        Call SetControlStatus()
        selectChanging = False
    End Sub
#End Region

#Region "Notify Icon"
    ''' <summary>
    ''' Restores the window from the tray and hides the tray icon again.
    ''' </summary>
    Private Sub mniShow_Click(sender As Object, e As EventArgs) Handles mniShow.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        NotifyIcon1.Visible = False
    End Sub

    ''' <summary>
    ''' Hides the tray icon and then closes the window, which ends the process through
    ''' frmMain_FormClosed.
    ''' </summary>
    Private Sub mniClose_Click(sender As Object, e As EventArgs) Handles mniClose.Click
        NotifyIcon1.Visible = False
        Me.Close()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(sender As Object, e As EventArgs) Handles NotifyIcon1.DoubleClick
        Call mniShow_Click(Nothing, Nothing)
    End Sub
#End Region

#Region "Control Status"
    ''' <summary>
    ''' Counts the visible rows and the visible selected rows. With no rows, every action and the
    ''' edit group are off. With rows but no selection, only Remove All is on. With a selection,
    ''' Enable or Disable is offered according to the selected node's status, and the edit boxes are
    ''' filled from that node.
    ''' </summary>
    Private Sub SetControlStatus()
        Dim intCountNodes As Integer = SetAdvTree.GetVisibleNodeCount(atHotkey.Nodes)
        Dim intCountSel As Integer = SetAdvTree.GetVisibleSelectedNodeCount(atHotkey.SelectedNodes)
        If intCountNodes = 0 Then
            biEnable.Enabled = False
            biDisable.Enabled = False
            biRemove.Enabled = False
            biRemoveAll.Enabled = False
            gbEdit.Enabled = False
        Else
            biRemoveAll.Enabled = True
            If intCountSel = 0 Then
                biEnable.Enabled = False
                biDisable.Enabled = False
                biRemove.Enabled = False
                gbEdit.Enabled = False
            Else
                biRemove.Enabled = True
                gbEdit.Enabled = True
                btnXSave.Enabled = False
                With atHotkey.SelectedNode
                    Dim itemEnabled As Boolean
                    If .Cells(2).Text = str1 Then
                        itemEnabled = True
                    Else
                        itemEnabled = False
                    End If
                    biEnable.Enabled = Not (itemEnabled)
                    biDisable.Enabled = itemEnabled
                    tbxTitle.Text = .Text
                    tbxHotkey.Text = .Cells(1).Text
                End With
            End If
        End If
        ' Whenever the edit group is off, both boxes are emptied so no stale row data remains.
        If gbEdit.Enabled = False Then
            tbxTitle.Text = ""
            tbxHotkey.Text = ""
        End If

    End Sub
#End Region

#Region "Backup & Restore"
    Private Sub biBackup_Click(sender As Object, e As EventArgs) Handles biBackup.Click
        With sfcBackup
            ' The file name is BackupHotkeyFileName, then the current time in
            ' FormatDateTimeForFileName, then ".zip". Only a successful export remembers the
            ' folder for next time and shows the five-second toast.
            .FileName = BackupHotkeyFileName & Format(Now(), FormatDateTimeForFileName) & ".zip"
            .OverwritePrompt = True
            .AddExtension = True
            .DefaultExt = "zip"
            .Filter = str6 & W11MPCL.MultiLanguage.LanguageItemValue(202)
            .InitialDirectory = BackupHotkeyDirectory
            If .ShowDialog = DialogResult.OK Then
                If BackupRestoreRegistryKey.ExportRegKey(.FileName, BackupHotkeyRegKey, False) Then
                    BackupHotkeyDirectory = System.IO.Path.GetDirectoryName(.FileName)
                    ShowHelpTip.ToastNotification(Me, str7, 5000, eToastPosition.MiddleCenter)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The import runs only after the dialog returns OK. On success, the current rows are released
    ''' and cleared without writing the stored list, and GetHotkeyItem then reads and registers the
    ''' imported list. A WriteHotkeyItemsToRegistry call in between would erase the imported list.
    ''' </summary>
    Private Sub biRestore_Click(sender As Object, e As EventArgs) Handles biRestore.Click
        With OpenFileDialog1
            .Filter = str6 & W11MPCL.MultiLanguage.LanguageItemValue(202)
            .InitialDirectory = BackupHotkeyDirectory
            .FileName = ""
            If OpenFileDialog1.ShowDialog = DialogResult.OK AndAlso
                BackupRestoreRegistryKey.ImportRegKey(.FileName) Then
                RemoveAllItems()
                Application.DoEvents()
                GetHotkeyItem()
                SetControlStatus()
                ShowHelpTip.ToastNotification(Me, str8, 5000, eToastPosition.MiddleCenter)
            End If
        End With
    End Sub
#End Region

End Class
