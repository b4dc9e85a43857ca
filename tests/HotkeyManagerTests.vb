Imports System.IO
Imports System.Reflection
Imports DevComponents.AdvTree
Imports HotkeyManager
Imports Microsoft.Win32
Imports W11MPCL
Imports Xunit

''' <summary>
''' 004: frmMain is created under Xvfb and driven behind the registration gate; its items are kept
''' under a test config key, removed after each test.
''' </summary>
Public Class HotkeyManagerTests
    Implements IDisposable

    ''' <summary>
    ''' The forms' handlers and fields are private instance members, so every reflective lookup here
    ''' uses these flags.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own scratch folder. The
    ''' constructor creates it and Dispose removes it.
    ''' </summary>
    Private ReadOnly temp As String = Path.Combine(Path.GetTempPath(), "hk_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The GUID keeps this run's settings apart from any other run and from the real program's. The
    ''' backup key lives inside it, so deleting the one tree removes both.
    ''' </summary>
    Shared Sub New()
        Module_Options.configKeyName = "Software\W11MP\HotkeyManagerTests_" & Guid.NewGuid().ToString("N")
        Module_Options.BackupHotkeyRegKey = Module_Options.configKeyName & "\Hotkeys"
    End Sub

    Public Sub New()
        Directory.CreateDirectory(temp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' False means no error when a test stored nothing. Every test therefore starts with an
        ' empty item list under the shared key.
        Registry.CurrentUser.DeleteSubKeyTree(Module_Options.configKeyName, False)
        Directory.Delete(temp, True)
    End Sub

    Private Shared Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Hidden).Invoke(target, args)
    End Function

    Private Shared Sub Unhook(f As frmMain, eventName As String, handler As String)
        ' Load and FormClosed are declared on Form, so the event is taken from Form. The delegate
        ' is built over f and the private handler, which makes it equal to the one wired up, so
        ' removal succeeds.
        Dim ev As EventInfo = GetType(Form).GetEvent(eventName)
        ev.RemoveEventHandler(f, [Delegate].CreateDelegate(ev.EventHandlerType, f, GetType(frmMain).GetMethod(handler, Hidden)))
    End Sub

    ''' <summary>
    ''' frmMain shown without its Load handler (which ends at the registration gate) and without its
    ''' FormClosed handler (which ends the process), then the steps of Load after the gate (the
    ''' drop test hooks up dropping itself).
    ''' </summary>
    Private Shared Function OpenBehindGate() As frmMain
        Dim f As New frmMain
        Unhook(f, "Load", "frmMain_Load")
        Unhook(f, "FormClosed", "frmMain_FormClosed")
        ' Shown before the setup steps, because the list and hotkey registration work on a form
        ' with a live handle.
        f.Show()
        Invoke(f, "SetControlProperty")
        ' Set before the items load because the hotkey capture form reports the keys it reads to
        ' this shared form. The capture test below sees newHotKeys and newKeyCode on f only
        ' through it.
        frmHotkey.o_frmMain = f
        Invoke(f, "GetHotkeyItem")
        Invoke(f, "SetControlStatus")
        ' Set last, so handlers that run during the loading steps above see the form as still
        ' starting up.
        GetType(frmMain).GetField("initFinished", Hidden).SetValue(f, True)
        Return f
    End Function

    ''' <summary>
    ''' Runs answer on the next modal dialog, from a timer that ticks inside its loop.
    ''' </summary>
    Private Shared Sub OnDialog(answer As Action(Of Form))
        ' The caller must set this up before the call that opens the dialog, because that call
        ' blocks. The timer then ticks within the dialog's own modal loop.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Takes the newest modal form and waits on later ticks until one
                               ' exists. Disposing the timer before answering ensures the answer
                               ' runs only once.
                               Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Modal)
                               If dialog Is Nothing Then Return
                               t.Dispose()
                               answer(dialog)
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub PressKeys(keyData As Keys)
        OnDialog(Sub(d) Invoke(d, "OnKeyDown", New KeyEventArgs(keyData)))
    End Sub

    Private Shared Sub ClickButton(result As DialogResult)
        ' The button is found by its text equalling the enum name, such as "Yes" or "No".
        OnDialog(Sub(d) d.Controls.OfType(Of Button).First(Function(b) b.Text = result.ToString).PerformClick())
    End Sub

    ''' <summary>
    ''' Types the file name into the file dialog and accepts it.
    ''' </summary>
    Private Shared Sub ChooseFile(name As String)
        OnDialog(Sub(d)
                     ' Breadth-first walk: children are appended while the list is read by index,
                     ' so nested controls of any depth are reached.
                     Dim controls As New List(Of Control) From {d}
                     Dim i As Integer = 0
                     Do While i < controls.Count
                         controls.AddRange(controls(i).Controls.Cast(Of Control))
                         i += 1
                     Loop
                     ' The file dialog's editable combo is the name box. Passing Nothing keeps the
                     ' dialog's own suggested name.
                     If name IsNot Nothing Then controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                     d.AcceptButton.PerformClick()
                 End Sub)
    End Sub

    ''' <summary>
    ''' A combination is taken when registering it once more is refused.
    ''' </summary>
    Private Shared Function Registered(modifiers As Integer, vk As Keys) As Boolean
        ' Modifier values are the Win32 ones: 1 for Alt, 2 for Control and 4 for Shift, so 6 means
        ' Ctrl+Shift. When registering with no window fails, some other holder has the
        ' combination. When it succeeds, the probe frees it at once, so the check leaves nothing
        ' behind.
        If Not NativeMethods.RegisterHotKey(IntPtr.Zero, 1, modifiers, vk) Then Return True
        NativeMethods.UnregisterHotKey(IntPtr.Zero, 1)
        Return False
    End Function

    Private Shared Sub Store(title As String, hotkeys As String, enabled As Boolean, path As String, arg As String, id As String, vk As Keys)
        ' Writes one item row directly, with an empty icon path and icon index "0". The status
        ' text comes from the language table, and the key code is stored as its number, so Keys.F1
        ' is stored as "112".
        WriteHotkeyItemToRegistry(title, hotkeys, MultiLanguage.LanguageItemValue(If(enabled, 494, 491)), path, arg, "", "0", id, CInt(vk).ToString)
    End Sub

    <Fact>
    Public Sub StoreRoundTripKeepsOrderAndFields()
        Store("a", " Ctrl + F1", True, "/bin/a", "x y", "7", Keys.F1)
        Store("b", " F2", False, "/bin/b", "", "8", Keys.F2)
        Dim dt As DataTable = GetHotkeyItems()
        Assert.Equal(9, dt.Columns.Count)
        ' Rows come back in the order they were written, with all nine fields as strings. The
        ' first row shows "Enabled" as its status.
        Assert.Equal({"a", " Ctrl + F1", "Enabled", "/bin/a", "x y", "", "0", "7", "112"}, dt.Rows(0).ItemArray.Cast(Of String))
        Assert.Equal("b", dt.Rows(1)(0))
        DeleteAllHotkeyItems()
        Assert.Equal(0, GetHotkeyItems().Rows.Count)
    End Sub

    <Fact>
    Public Sub CapturedCombinationsReadBackInGetModifiers()
        Dim f As New frmMain
        For mask As Integer = 0 To 7
            ' Bit 1 adds Alt, bit 2 Control and bit 4 Shift, matching the Win32 modifier values.
            ' For example, mask 5 is Alt+Shift+F9, and GetModifiers must return 5.
            Dim keyData As Keys = Keys.F9 Or If((mask And 1) <> 0, Keys.Alt, Keys.None) Or If((mask And 2) <> 0, Keys.Control, Keys.None) Or If((mask And 4) <> 0, Keys.Shift, Keys.None)
            frmHotkey.o_frmMain = f
            Dim capture As New frmHotkey
            capture.Show()
            Invoke(capture, "OnKeyDown", New KeyEventArgs(keyData))
            ' The capture form closes itself once it has read a combination.
            Assert.True(capture.IsDisposed)
            Assert.Equal(mask, Invoke(f, "GetModifiers", f.newHotKeys))
            ' The key code is stored without modifiers, so for every mask it is F9's code, 120.
            Assert.Equal(CInt(Keys.F9), f.newKeyCode)
        Next
        f.Dispose()
    End Sub

    ''' <summary>
    ''' The disabled row's stored ID is the atom the table hands out next, as after a restart.
    ''' </summary>
    <Fact>
    Public Sub LoadRegistersEnabledItemsAndKeepsDisabledOnes()
        ' Adding and at once deleting an atom gives the number the table hands out next. The
        ' disabled row stores it so the check below can show that the enabled row's new atom does
        ' not collide with it.
        Dim nextAtom As Integer = NativeMethods.GlobalAddAtom("probe")
        NativeMethods.GlobalDeleteAtom(nextAtom)
        Store("off", " Alt + F2", False, "/bin/true", "", nextAtom.ToString, Keys.F2)
        Store("on", " Ctrl + F1", True, "/bin/true", "", "5", Keys.F1)
        Dim f = OpenBehindGate()
        ' The labels are non-public properties, so each one's Text is read by reflection.
        Dim label = Function(name As String) GetType(frmMain).GetProperty(name, Hidden).GetValue(f).Text
        Assert.Equal({"Add File", "Add Folder", "Add URL", "Add Start Menu", "Add Utility", "Add Windows App", "Enable", "Disable", "Remove", "Remove All", "Options", "Backup", "Restore", "Edit", "Save"},
                     {"biAddFile", "biAddFolder", "biAddURL", "biAddStartMenu", "biAddUtility", "biAddWindowsApp", "biEnable", "biDisable", "biRemove", "biRemoveAll", "biOptions", "biBackup", "biRestore", "gbEdit", "btnXSave"}.Select(label))
        Assert.Equal({"Title", "Hotkeys", "Status", "Path", "Arguments", "Icon Path", "Icon Index"}, f.atHotkey.Columns.Cast(Of ColumnHeader).Take(7).Select(Function(c) c.Text))
        Assert.Equal(2, f.atHotkey.Nodes.Count)
        ' Rows keep the stored order, so row 0 is "off" and row 1 is "on".
        Assert.Equal("Normal", f.atHotkey.Nodes(1).Cells(2).Text)
        ' The enabled item gets a newly added atom as its ID in place of the stored "5". Global
        ' string atoms lie at or above &HC000.
        Assert.True(CInt(f.atHotkey.Nodes(1).Cells(7).Text) >= &HC000)
        Assert.True(Registered(2, Keys.F1))
        Assert.Equal("Disabled", f.atHotkey.Nodes(0).Cells(2).Text)
        Assert.NotEqual(f.atHotkey.Nodes(0).Cells(7).Text, f.atHotkey.Nodes(1).Cells(7).Text)
        Assert.Equal(SystemColors.GrayText, f.atHotkey.Nodes(0).Style.TextColor)
        ' A disabled item keeps its Alt+F2 combination free until it is enabled.
        Assert.False(Registered(1, Keys.F2))
        f.atHotkey.SelectedNode = f.atHotkey.Nodes(0)
        Invoke(f, "biEnable_Click", Nothing, EventArgs.Empty)
        Assert.True(Registered(1, Keys.F2))
        f.Close()
        ' Closing the form frees the combinations of every item that was enabled.
        Assert.False(Registered(2, Keys.F1) OrElse Registered(1, Keys.F2))
    End Sub

    <Fact>
    Public Sub DroppedFolderIsAddedAndATakenCombinationAddsNothing()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(temp, "Tools")).FullName
        Dim file As String = Path.Combine(temp, "tool.sh")
        IO.File.WriteAllText(file, "")
        Dim f = OpenBehindGate()
        ' The manager is a shared instance, so the form's private handler is attached for this
        ' test only and removed at the end. Otherwise later tests would still reach a closed form.
        Dim handler = CType([Delegate].CreateDelegate(GetType(ElevatedDragDropManager.ElevatedDragDropEventHandler), f, GetType(frmMain).GetMethod("ElevatedDragDrop", Hidden)), ElevatedDragDropManager.ElevatedDragDropEventHandler)
        ElevatedDragDropManager.Instance.EnableDragDrop(f.atHotkey)
        AddHandler ElevatedDragDropManager.Instance.ElevatedDragDrop, handler
        ' Raises the tree's drop as if a file list holding a single path had been dropped on it.
        Dim drop = Sub(p As String) Invoke(f.atHotkey, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {p}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        ' The first drop's capture dialog is closed with no key pressed, and the assertion below
        ' shows that then nothing is added.
        OnDialog(Sub(d) d.Close())
        drop(folder)
        Assert.Equal(0, f.atHotkey.Nodes.Count)
        PressKeys(Keys.F7 Or Keys.Control Or Keys.Shift)
        drop(folder)
        Assert.Equal("Tools", f.atHotkey.Nodes(0).Text)
        ' The folder's name becomes the title. Ctrl+Shift is registered with the Win32 modifier
        ' value 6.
        Assert.Equal(" Ctrl + Shift + F7", f.atHotkey.Nodes(0).Cells(1).Text)
        Assert.True(Registered(6, Keys.F7))
        Assert.Equal(folder, GetHotkeyItems().Rows(0)("FilePath"))
        ' The same combination is now held by the folder's item. Dropping the file must add
        ' neither a tree row nor a stored row.
        PressKeys(Keys.F7 Or Keys.Control Or Keys.Shift)
        drop(file)
        Assert.Equal(1, f.atHotkey.Nodes.Count)
        Assert.Equal(1, GetHotkeyItems().Rows.Count)
        RemoveHandler ElevatedDragDropManager.Instance.ElevatedDragDrop, handler
        f.Close()
    End Sub

    <Fact>
    Public Sub PressingTheCombinationStartsThePathWithItsArguments()
        Dim script As String = Path.Combine(temp, "run.sh")
        Dim output As String = Path.Combine(temp, "out.txt")
        ' The script writes all its arguments into the file named by its first argument. When the
        ' item passes only the output path, the file must contain exactly that path.
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$@"" > ""$1""" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Store("run", " F8", True, script, output, "0", Keys.F8)
        Dim f = OpenBehindGate()
        ' &H100 is the Win32 key-down message. F8 travels in wParam, and the handle is the tree's.
        Dim press As Message = Message.Create(f.atHotkey.Handle, &H100, New IntPtr(Keys.F8), IntPtr.Zero)
        ' True means the listener took the key as a matching hotkey and handled it.
        Assert.True(NativeMethods.Listener.PreFilterMessage(press))
        ' The process starts asynchronously, so the test polls for up to 50 × 100 ms for the
        ' output file.
        For i As Integer = 1 To 50
            If IO.File.Exists(output) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(output, IO.File.ReadAllText(output).Trim)
        f.Close()
    End Sub

    <Fact>
    Public Sub DisableAndEnableUnregisterAndRegisterAgain()
        Store("item", " Ctrl + Alt + F3", True, "/bin/true", "", "0", Keys.F3)
        Dim f = OpenBehindGate()
        f.atHotkey.SelectedNode = f.atHotkey.Nodes(0)
        ' Disable frees the combination and records the Disabled status both in the tree and in
        ' the stored row.
        Invoke(f, "biDisable_Click", Nothing, EventArgs.Empty)
        Assert.False(Registered(3, Keys.F3))
        Assert.Equal("Disabled", f.atHotkey.Nodes(0).Cells(2).Text)
        Assert.Equal("Disabled", GetHotkeyItems().Rows(0)("ItemStatus"))
        Invoke(f, "biEnable_Click", Nothing, EventArgs.Empty)
        Assert.True(Registered(3, Keys.F3))
        Assert.Equal("Normal", f.atHotkey.Nodes(0).Cells(2).Text)
        ' After Enable the row's style is Nothing, so the gray style that marked the row as
        ' disabled is gone.
        Assert.Null(f.atHotkey.Nodes(0).Style)
        Assert.Equal("Enabled", GetHotkeyItems().Rows(0)("ItemStatus"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RemoveAfterYesNoKeepsAndRemoveAllFreesEverything()
        Store("a", " Ctrl + F10", True, "/bin/true", "", "0", Keys.F10)
        Store("b", " Ctrl + F11", True, "/bin/true", "", "0", Keys.F11)
        Dim f = OpenBehindGate()
        f.atHotkey.SelectedNode = f.atHotkey.Nodes(0)
        Dim id As Integer = CInt(f.atHotkey.Nodes(0).Cells(7).Text)
        ' The button is answered through a timer before the call, because the confirmation box is
        ' modal. No must keep both rows.
        ClickButton(DialogResult.No)
        Invoke(f, "biRemove_Click", Nothing, EventArgs.Empty)
        Assert.Equal(2, f.atHotkey.Nodes.Count)
        ClickButton(DialogResult.Yes)
        Invoke(f, "biRemove_Click", Nothing, EventArgs.Empty)
        Assert.Equal("b", f.atHotkey.Nodes.Cast(Of Node).Single.Text)
        Assert.False(Registered(2, Keys.F10))
        ' Following the Win32 convention, GlobalDeleteAtom returns the atom itself when there is
        ' nothing to delete. So this shows the removal already deleted the item's atom.
        Assert.Equal(id, NativeMethods.GlobalDeleteAtom(id))
        Assert.Equal(1, GetHotkeyItems().Rows.Count)
        ClickButton(DialogResult.Yes)
        Invoke(f, "biRemoveAll_Click", Nothing, EventArgs.Empty)
        Assert.Equal(0, f.atHotkey.Nodes.Count)
        Assert.False(Registered(2, Keys.F11))
        Assert.Equal(0, GetHotkeyItems().Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub EditEnablesSaveAndSaveReregistersUnderTheSameId()
        Store("old", " Ctrl + F4", True, "/bin/true", "", "0", Keys.F4)
        Dim f = OpenBehindGate()
        f.atHotkey.SelectedNode = f.atHotkey.Nodes(0)
        Dim id As String = f.atHotkey.Nodes(0).Cells(7).Text
        ' Save stays disabled until a field is edited.
        Assert.False(f.btnXSave.Enabled)
        f.tbxTitle.Text = "new"
        Assert.True(f.btnXSave.Enabled)
        PressKeys(Keys.F5 Or Keys.Control Or Keys.Shift)
        ' The click opens the capture dialog. PressKeys above has already queued Ctrl+Shift+F5 for
        ' it.
        Invoke(f, "tbxHotkey_MouseClick", f.tbxHotkey, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(" Ctrl + Shift + F5", f.tbxHotkey.Text)
        Invoke(f, "btnXSave_Click", Nothing, EventArgs.Empty)
        ' Saving keeps the item's ID and stores F5's key code, 116. The old Ctrl+F4 is freed and
        ' Ctrl+Shift+F5, modifier value 6, is registered.
        Assert.Equal({"new", " Ctrl + Shift + F5", "Enabled", "/bin/true", "", "", "0", id, "116"}, GetHotkeyItems().Rows(0).ItemArray.Cast(Of String))
        Assert.False(Registered(2, Keys.F4))
        Assert.True(Registered(6, Keys.F5))

        ' A disabled item keeps the new combination for Enable.
        Invoke(f, "biDisable_Click", Nothing, EventArgs.Empty)
        PressKeys(Keys.F12 Or Keys.Control)
        Invoke(f, "tbxHotkey_MouseClick", f.tbxHotkey, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        ' Saved while disabled, the new Ctrl+F12 is stored but registered only when Enable runs.
        Invoke(f, "btnXSave_Click", Nothing, EventArgs.Empty)
        Invoke(f, "biEnable_Click", Nothing, EventArgs.Empty)
        Assert.True(Registered(2, Keys.F12))
        ' Enable registers the saved combination and nothing of the earlier F5 is still held.
        Assert.False(Registered(6, Keys.F5) OrElse Registered(2, Keys.F5))

        ' A combination another program holds: the item is shown and kept as disabled.
        NativeMethods.RegisterHotKey(New IntPtr(1), 1, 2, Keys.F11)
        PressKeys(Keys.F11 Or Keys.Control)
        Invoke(f, "tbxHotkey_MouseClick", f.tbxHotkey, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Invoke(f, "btnXSave_Click", Nothing, EventArgs.Empty)
        NativeMethods.UnregisterHotKey(New IntPtr(1), 1)
        ' The item's previous Ctrl+F12 has been freed anyway, and the item is stored as Disabled.
        Assert.False(Registered(2, Keys.F12))
        Assert.Equal("Disabled", f.atHotkey.Nodes(0).Cells(2).Text)
        Assert.Equal("Disabled", GetHotkeyItems().Rows(0)("ItemStatus"))
        ' Once the other holder has let go, Enable can register Ctrl+F11.
        Invoke(f, "biEnable_Click", Nothing, EventArgs.Empty)
        Assert.True(Registered(2, Keys.F11))
        f.Close()
    End Sub

    ''' <summary>
    ''' Without a window manager a window on screen can't be minimised, so each form is minimised
    ''' as it comes up; the menu's Show brings the first back, a double-click the second.
    ''' </summary>
    <Fact>
    Public Sub OptionsMinimizeToTrayAndTheTrayMenu()
        Dim options As New frmOptions
        options.Show()
        ' Saving the options writes MinToTray into the shared module setting that the forms below
        ' read.
        options.chkMinToTray.Checked = True
        options.btnXOK.PerformClick()
        Assert.True(MinToTray)
        For Each show As Action(Of frmMain) In {Sub(f As frmMain) f.mniShow.PerformClick(), Sub(f As frmMain) Invoke(f, "NotifyIcon1_DoubleClick", Nothing, EventArgs.Empty)}
            Dim f As New frmMain
            Unhook(f, "Load", "frmMain_Load")
            Unhook(f, "FormClosed", "frmMain_FormClosed")
            ' Setting Minimized from Load, before the window is on screen, hides the form to the
            ' tray as soon as Show runs.
            AddHandler f.Load, Sub() f.WindowState = FormWindowState.Minimized
            f.Show()
            Assert.False(f.Visible)
            Assert.True(f.NotifyIcon1.Visible)
            show(f)
            Assert.Equal({True, False}, {f.Visible, f.NotifyIcon1.Visible})
            Assert.Equal(FormWindowState.Normal, f.WindowState)
            ' The tray menu's Close item disposes the form. Its FormClosed handler has been
            ' removed, so the test process keeps running.
            f.mniClose.PerformClick()
            Assert.True(f.IsDisposed)
        Next
    End Sub

    <Fact>
    Public Sub BackupAndRestoreReloadTheList()
        Store("a", " Ctrl + F12", True, "/bin/true", "", "0", Keys.F12)
        Store("b", " Alt + F12", False, "/bin/true", "", "9", Keys.F12)
        ' Points the backup dialog at this test's scratch folder, so accepting the suggested name
        ' writes the zip there.
        BackupHotkeyDirectory = temp
        Dim f = OpenBehindGate()
        ChooseFile(Nothing)
        Invoke(f, "biBackup_Click", Nothing, EventArgs.Empty)
        ' The zip is found by its file name prefix. Single fails if the backup wrote nothing or
        ' more than one file.
        Dim zip As String = Directory.GetFiles(temp, BackupHotkeyFileName & "*.zip").Single
        ClickButton(DialogResult.Yes)
        Invoke(f, "biRemoveAll_Click", Nothing, EventArgs.Empty)
        Assert.Equal(0, GetHotkeyItems().Rows.Count)
        ChooseFile(zip)
        ' Restoring from the chosen zip refills the list in the stored order and registers the
        ' enabled item's Ctrl+F12 again.
        Invoke(f, "biRestore_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"a", "b"}, f.atHotkey.Nodes.Cast(Of Node).Select(Function(n) n.Text))
        Assert.True(Registered(2, Keys.F12))
        Assert.Equal(2, GetHotkeyItems().Rows.Count)
        f.Close()
    End Sub
End Class
