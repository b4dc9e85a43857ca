Imports System.IO
Imports System.Reflection
Imports DevComponents.AdvTree
Imports HardwareMonitor
Imports OpenHardwareMonitor.Hardware
Imports Xunit

''' <summary>
''' 005: frmMain is created under Xvfb and its steps after the registration gate are run on this
''' machine's hardware; settings go to a key of the tests' own.
''' </summary>
Public Class HardwareMonitorTests
    ''' <summary>
    ''' Module_Config is shared static state, so every test in the class reads and writes the same
    ''' settings. Pointing the key at a test-only path and deleting that tree means no saved
    ''' settings from an earlier run or from the real program reach the forms. Turning the alarm off
    ''' keeps ticks in tests other than the temperature test from raising a toast.
    ''' </summary>
    Shared Sub New()
        Module_Config.configKeyName = "Software\W11MP\HardwareMonitorTests"
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Module_Config.configKeyName, False)
        Module_Config.AlarmWhenTemperatureHigh = False
    End Sub

    ''' <summary>
    ''' Looks the handler up by name among non-public instance methods. A misspelt name makes
    ''' GetMethod return Nothing, which fails at the Invoke call. An overloaded name makes GetMethod
    ''' throw.
    ''' </summary>
    Private Shared Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Private Shared Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>
    ''' The tree control is not public, so it is read through its non-public instance property.
    ''' </summary>
    Private Shared Function Tree(f As frmMain) As AdvTree
        Return f.GetType().GetProperty("atHardwareMonitor", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>
    ''' frmMain with the tree built as its Load does after the gate.
    ''' </summary>
    Private Shared Function OpenBehindGate() As frmMain
        ' The form is constructed but never shown, so its Load handler does not run and the tests
        ' call the later steps themselves.
        Dim f As New frmMain
        Invoke(f, "SetControlProperty")
        Invoke(f, "GetAllHardwareSensor")
        ' Disabled so the timer never ticks on its own while a test pumps messages. Only the
        ' tests' explicit Timer1_Tick calls refresh the tree.
        f.Timer1.Enabled = False
        Return f
    End Function

    ''' <summary>
    ''' The sensor rows: those whose hidden cell 4 holds a value format.
    ''' </summary>
    Private Shared Function SensorRows(nodes As NodeCollection) As IEnumerable(Of Node)
        ' Recursion descends through every row whose format cell is empty (the computer, hardware
        ' and type-group rows) and yields the rows that have one. For example root → /cpu/0 → Load
        ' → CPU Total yields only CPU Total.
        Return nodes.Cast(Of Node).SelectMany(Function(n) If(n.Cells(4).Text = "", SensorRows(n.Nodes), {n}))
    End Function

    Private Shared Function Sensors(f As frmMain) As Dictionary(Of String, ISensor)
        ' Gathers the sensors of each top-level hardware item and of its direct sub-hardware.
        ' ToDictionary throws if two sensors share an Identifier, so the lookup by a row's DataKey
        ' below relies on identifiers being unique.
        Dim c As Computer = f.GetType().GetField("thisComputer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        Return c.Hardware.SelectMany(Function(hw) hw.Sensors.Concat(hw.SubHardware.SelectMany(Function(s) s.Sensors))).ToDictionary(Function(s) s.Identifier)
    End Function

    <Fact>
    Public Sub TreeShowsThisPCHardwareGroupsAndSensorValues()
        Dim f = OpenBehindGate()
        ' The first top-level node is the computer, and its text is the machine name. The CPU and
        ' memory nodes are found by their hardware identifiers.
        Dim root As Node = Tree(f).Nodes(0)
        Assert.Equal(Environment.MachineName, root.Text)
        Dim cpu As Node = root.Nodes.Cast(Of Node).First(Function(n) n.DataKey = "/cpu/0")
        ' Only the first two groups are checked, so CPUs that have further groups, such as power
        ' or temperature, still pass.
        Assert.Equal({"Load", "Clock"}, cpu.Nodes.Cast(Of Node).Take(2).Select(Function(g) g.Text))
        Assert.Equal("CPU Total", cpu.Nodes(0).Nodes(0).Text)
        Assert.EndsWith(" %", cpu.Nodes(0).Nodes(0).Cells(1).Text)
        Assert.EndsWith(" MHz", cpu.Nodes(1).Nodes(0).Cells(2).Text)
        Assert.Equal("Generic Memory", root.Nodes.Cast(Of Node).First(Function(n) n.DataKey = "/ram").Text)
        Dim all = Sensors(f)
        ' The counts agree, and the loop below indexes the dictionary by each row's DataKey, which
        ' throws for an unknown key. Together they show that each row names a real sensor.
        Assert.Equal(all.Count, SensorRows(root.Nodes).Count)
        For Each row In SensorRows(root.Nodes)
            ' Cell 4 holds the composite format and cells 1 and 2 show the current and maximum
            ' values through it. With format "{0:F1} %" and a value of 12.34, for example, cell 1
            ' must read "12.3 %".
            Assert.Equal({String.Format(row.Cells(4).Text, all(row.DataKey).Value), String.Format(row.Cells(4).Text, all(row.DataKey).Max)}, {row.Cells(1).Text, row.Cells(2).Text})
        Next
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TimerTickRefreshesValuesWithTheLoad()
        Dim f = OpenBehindGate()
        Dim total As Node = Tree(f).FindNodeByDataKey("/cpu/0/load/0")
        Dim sensor As ISensor = Sensors(f)("/cpu/0/load/0")
        Dim before As Single? = sensor.Value
        ' A spin loop rather than a sleep, so the CPU is actually loaded for 300 ms and the total
        ' load reads differently on the next update.
        Dim busy As Date = Now.AddMilliseconds(300)
        Do While Now < busy
        Loop
        ' The handler is called directly with the sender Nothing. NotEqual then shows that the
        ' tick updated the hardware reading itself, not only the text.
        Invoke(f, "Timer1_Tick", Nothing, EventArgs.Empty)
        Assert.NotEqual(before, sensor.Value)
        Assert.Equal(String.Format("{0:F1} %", sensor.Value), total.Cells(1).Text)
        ' OpenBehindGate left the timer off, so this shows the tick ends by switching the timer
        ' back on.
        Assert.True(f.Timer1.Enabled)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' This machine has no temperature sensor, so a sensor chip is written into a sysfs of the
    ''' test's own, where the stand-in finds it as the processor's.
    ''' </summary>
    <Fact>
    Public Sub HotTemperatureRaisesToastNamingHardwareAndValue()
        ' Each run gets a unique folder, so runs never see each other's files. The Finally block
        ' deletes it.
        Dim sys As String = Path.Combine(Path.GetTempPath(), "hm_" & Guid.NewGuid().ToString("N"))
        Dim chip As String = Directory.CreateDirectory(Path.Combine(sys, "class", "hwmon", "hwmon0")).FullName
        File.WriteAllText(Path.Combine(chip, "name"), "k10temp")
        File.WriteAllText(Path.Combine(chip, "temp1_label"), "Tctl")
        ' hwmon reports millidegrees Celsius, so 91000 is 91 °C. It belongs to the first sensor,
        ' labelled Tctl. The second sensor has no label and starts at 40 °C.
        File.WriteAllText(Path.Combine(chip, "temp1_input"), "91000")
        File.WriteAllText(Path.Combine(chip, "temp2_input"), "40000")
        ' The redirect is global to the library. The Finally block puts "/sys" back so later tests
        ' read the real tree again.
        OpenHardwareMonitor.Hardware.Computer.SysPath = sys
        Try
            Dim f = OpenBehindGate()
            Assert.Equal("91.0 °C", Tree(f).FindNodeByDataKey("/cpu/0/temperature/0").Cells(1).Text)
            Module_Config.AlarmWhenTemperatureHigh = True
            ' The threshold equals the reading of 91 °C, so the alarm must fire when the value is
            ' equal to the limit, not only above it.
            Module_Config.AlarmTemperatureCEL = 91
            Module_Config.PlayWarningSound = False
            ' As on the program's UI thread, the awaited toast resumes on this thread's messages.
            Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
            ' Changed before the tick so that the final assertion can tell whether the second
            ' sensor was refreshed in the same tick as the alarm.
            File.WriteAllText(Path.Combine(chip, "temp2_input"), "45000")
            Invoke(f, "Timer1_Tick", Nothing, EventArgs.Empty)
            ' Invoke returns once the tick reaches its await on the toast. The toast is then the
            ' only open form whose title is the application title, and Single fails if there are
            ' none or two.
            Dim toast As Form = Application.OpenForms.Cast(Of Form).Single(Function(t) t.Text = Module_Main.appTitle)
            ' The message is built from the sensor's label and its whole-degree value, here
            ' "<Tctl> Temperature: 91°C !".
            Assert.Contains("<Tctl> Temperature: 91°C !", toast.Controls(0).Controls.Cast(Of Control).Select(Function(c) c.Text))
            ' The timer stays off while the toast is open, so no later tick can raise a second
            ' toast for the same heat.
            Assert.False(f.Timer1.Enabled)
            ' Options opened and closed while the tick waits on its toast leaves the timer to the tick.
            Dim closer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler closer.Tick, Sub()
                                        Dim opts = Application.OpenForms.OfType(Of frmOptions).FirstOrDefault
                                        If opts Is Nothing Then Return
                                        closer.Dispose()
                                        opts.Close()
                                    End Sub
            Invoke(f, "btnXOptions_Click", Nothing, EventArgs.Empty)
            Assert.False(f.Timer1.Enabled)
            ' The tick resumes only when its continuation is posted back through the
            ' synchronization context set above, so messages must be pumped. The 15-second bound
            ' stops a toast that never closes from hanging the run.
            Dim until As Date = Now.AddSeconds(15)
            Do While Not toast.IsDisposed AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Assert.True(toast.IsDisposed)
            ' The resumed tick, not the closed Options dialog, is what turns the timer back on.
            Assert.True(f.Timer1.Enabled)
            ' The sensor after the hot one is refreshed in the same tick.
            Assert.Equal("45.0 °C", Tree(f).FindNodeByDataKey("/cpu/0/temperature/1").Cells(1).Text)
            f.Dispose()
        Finally
            ' Reset even on failure, so no later test sees the alarm on or a redirected sysfs.
            Module_Config.AlarmWhenTemperatureHigh = False
            OpenHardwareMonitor.Hardware.Computer.SysPath = "/sys"
            Directory.Delete(sys, True)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsDialogPausesTimerAndSavesSettings()
        ' Load never runs here, because the Options handler does not need the tree.
        Dim f As New frmMain
        f.Timer1.Enabled = True
        Module_Config.MinToTray = True
        Dim timerWhileOpen As Boolean = True
        Dim shownMinToTray As Boolean = False
        ' The Options dialog is modal, so its state is checked and changed from a timer that ticks
        ' inside the dialog's loop. The values are captured into locals and asserted after the
        ' dialog returns.
        Dim closer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    Dim opts = Application.OpenForms.OfType(Of frmOptions).FirstOrDefault
                                    If opts Is Nothing Then Return
                                    closer.Dispose()
                                    timerWhileOpen = f.Timer1.Enabled
                                    shownMinToTray = opts.chkMinToTray.Checked
                                    opts.chkMinToTray.Checked = False
                                    opts.chkAlarm.Checked = True
                                    opts.nudAlarmTemperature.Value = 66
                                    opts.chkPlaySound.Checked = False
                                    ' OK is pressed through its handler, which saves the settings
                                    ' and closes the dialog, letting btnXOptions_Click return.
                                    Invoke(opts, "btnXOK_Click", Nothing, EventArgs.Empty)
                                End Sub
        Invoke(f, "btnXOptions_Click", Nothing, EventArgs.Empty)
        Assert.True(shownMinToTray)
        ' The timer was on before the dialog opened, so False here shows the dialog paused it.
        Assert.False(timerWhileOpen)
        Assert.True(f.Timer1.Enabled)
        ' The dialog's choices land in Module_Config: MinToTray off, alarm on, sound off, and a
        ' limit of 66.
        Assert.Equal({False, True, False}, {Module_Config.MinToTray, Module_Config.AlarmWhenTemperatureHigh, Module_Config.PlayWarningSound})
        Assert.Equal(66, Module_Config.AlarmTemperatureCEL)
        ' Turned off again because Module_Config is shared and the other tests' ticks must not
        ' raise a toast.
        Module_Config.AlarmWhenTemperatureHigh = False
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ExpandCollapseSavesExpandedNodesAndToggleSwitchesAll()
        Dim f = OpenBehindGate()
        Dim t As AdvTree = Tree(f)
        ' Set so the expand and collapse handlers record node state as they would once loading has
        ' finished.
        SetField(f, "initFinished", True)
        f.sbToggle.Tag = "collapse"
        ' The tag "collapse" makes this click collapse the whole tree. Afterwards only the two
        ' nodes expanded below are recorded, in expansion order.
        Invoke(f, "sbToggle_Click", Nothing, EventArgs.Empty)
        t.FindNodeByDataKey("thisPC").Expand()
        t.FindNodeByDataKey("/ram").Expand()
        Assert.Equal({"thisPC", "/ram"}, Module_Config.GetAllExpandedNodeIDs())
        ' The second click expands every level, so each sensor's type group and hardware row are
        ' open. The tag ends up back at "collapse", so it alternates between clicks.
        Invoke(f, "sbToggle_Click", Nothing, EventArgs.Empty)
        Assert.All(SensorRows(t.Nodes), Sub(s) Assert.True(s.Parent.Expanded AndAlso s.Parent.Parent.Expanded))
        Assert.Equal("collapse", f.sbToggle.Tag)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Without a window manager Mono cannot minimize a shown window, so the test sets the state that
    ''' Mono caches for the window (what a window manager's iconify leaves there) and runs the Resize
    ''' handler as minimizing does. Load (which ends at the registration gate) is detached so that
    ''' Show does not run it.
    ''' </summary>
    <Fact>
    Public Sub MinimizeHidesToTrayAndDoubleClickShows()
        Module_Config.MinToTray = True
        Dim f As New frmMain
        ' The delegate is built over the same target and method as the one wired to Load. Delegate
        ' equality then lets RemoveHandler find and detach it.
        RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, f.GetType().GetMethod("frmMain_Load", BindingFlags.NonPublic Or BindingFlags.Instance)), EventHandler)
        f.Show()
        ' The position is set after Show, so the final check shows that hiding to the tray and
        ' showing again keep the window where it was.
        f.Location = New Drawing.Point(100, 120)
        Application.DoEvents()
        SetField(f, "initFinished", True)
        Dim hwndType As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
        ' Maps the form's handle to Mono's internal window object, where the cached state that
        ' WindowState reads is kept.
        Dim hwnd As Object = hwndType.GetMethod("ObjectFromHandle").Invoke(Nothing, {f.Handle})
        hwndType.GetField("cached_window_state", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(hwnd, FormWindowState.Minimized)
        Invoke(f, "frmMain_Resize", f, EventArgs.Empty)
        Application.DoEvents()
        ' Minimizing with MinToTray on hides the form, drops its taskbar button and shows the tray
        ' icon instead.
        Assert.Equal({False, False, True}, {f.Visible, f.ShowInTaskbar, f.NotifyIcon1.Visible})
        ' Show raises Resize while the window still reads as minimized; with the option on, the
        ' handler would hide it again before Normal is set.
        Module_Config.MinToTray = False
        Invoke(f, "NotifyIcon1_DoubleClick", Nothing, EventArgs.Empty)
        Application.DoEvents()
        Assert.Equal({True, True, False}, {f.Visible, f.ShowInTaskbar, f.NotifyIcon1.Visible})
        ' Double-clicking the icon reverses all three, restores the Normal state and keeps the
        ' saved location of (100, 120).
        Assert.Equal(FormWindowState.Normal, f.WindowState)
        Assert.Equal(New Drawing.Point(100, 120), f.Location)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TranslateTextMapsWholeNamesAndReplacesParts()
        Dim f As New frmMain
        ' Each of the 36 translation strings is given a distinct marker, so an output of "<3>"
        ' shows exactly which string was used.
        For i As Integer = 1 To 36
            SetField(f, "str" & i, "<" & i & ">")
        Next
        ' "CPU Cores #2" must use string 3, not string 2 for "CPU Core", and "Fan Control #1" must
        ' use 23, not 19 for "Control". So the longer name wins. Only the matched part is
        ' replaced, and a name with no match, such as "Tctl", is returned unchanged.
        Dim cases As New Dictionary(Of String, String) From {
            {"Load", "<1>"}, {"CPU Cores #2", "<3> #2"}, {"CPU Core #2", "<2> #2"}, {"Temperature #3", "<5> #3"},
            {"Control #1", "<19> #1"}, {"Fan Control #1", "<23> #1"}, {"Fan #2", "<25> #2"}, {"Voltages", "<22>"},
            {"Standby List", "<33> List"}, {"Tctl", "Tctl"}}
        For Each c In cases
            Assert.Equal(c.Value, Invoke(f, "TranslateText", c.Key))
        Next
        f.Dispose()
    End Sub

    <Fact>
    Public Sub AddSensorPutsEachSensorIntoTheOneGroupOfItsType()
        Dim f = OpenBehindGate()
        For Each hw As Node In Tree(f).Nodes(0).Nodes
            Dim groups = hw.Nodes.Cast(Of Node)
            ' Within each hardware node, the group names must be distinct even when case is
            ' ignored, so each sensor type gets exactly one group.
            Assert.Equal(groups.Count, groups.Select(Function(g) g.Text.ToLower).Distinct.Count)
            ' Each sensor's key must be its group's key plus the sensor's last segment. For
            ' example, group /cpu/0/load holds /cpu/0/load/0, so no sensor is filed under another
            ' type's group.
            Assert.All(groups, Sub(g) Assert.All(g.Nodes.Cast(Of Node), Sub(s) Assert.Equal(g.DataKey & "/" & s.DataKey.ToString.Split("/").Last, s.DataKey)))
        Next
        ' Every load sensor of the first CPU appears under the one load group, so none is dropped
        ' or duplicated.
        Assert.Equal(Sensors(f).Values.Where(Function(s) s.Identifier.StartsWith("/cpu/0/load/")).Count, Tree(f).FindNodeByDataKey("/cpu/0/load").Nodes.Count)
        f.Dispose()
    End Sub
End Class
