Imports System.IO
Imports DevComponents.AdvTree
Imports EventViewer
Imports W11MPCL
Imports Xunit

''' <summary>
''' 002: frmMain is created under Xvfb and driven behind the registration gate, on entries written
''' into Mono's EventLog store in a temporary folder.
''' </summary>
Public Class EventViewerTests
    ''' <summary>
    ''' Binding flags for the form's non-public instance members, shared by Invoke, Field and the
    ''' direct reflection calls further down.
    ''' </summary>
    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    ''' <summary>
    ''' A fresh folder name per run, so entries from earlier runs never reach the counts asserted
    ''' below; the web test also builds its own folder from this path.
    ''' </summary>
    Private Shared ReadOnly store As String = Path.Combine(Path.GetTempPath(), "ev_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' System: ID 100 twice as Error and once as Warning, 200 Information, 300 Error; Application: one
    ''' entry. All are written now.
    ''' </summary>
    Shared Sub New()
        ' Mono's EventLog is pointed at a local store in that folder before any EventLog call
        ' runs, so every source and entry below lands there.
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & store)
        ' Options are read and written under this key, which WindowBoundsAreRestored deletes at
        ' its end.
        Module_Options.configKeyName = "Software\W11MP\EventViewerTests"
        ' Each source is bound to one log, so writes through EvtSys go to System and writes
        ' through EvtApp go to Application.
        EventLog.CreateEventSource("EvtSys", "System")
        EventLog.CreateEventSource("EvtApp", "Application")
        ' OkGroups expects ID 100 to keep its two Errors and 300 its single one, while the Warning
        ' and the Information entry of 200 drop out, so 3 of these 5 are shown.
        EventLog.WriteEntry("EvtSys", "disk failure one", EventLogEntryType.Error, 100)
        EventLog.WriteEntry("EvtSys", "disk failure two", EventLogEntryType.Error, 100)
        EventLog.WriteEntry("EvtSys", "disk slow", EventLogEntryType.Warning, 100)
        EventLog.WriteEntry("EvtSys", "service started", EventLogEntryType.Information, 200)
        EventLog.WriteEntry("EvtSys", "driver failed", EventLogEntryType.Error, 300)
        EventLog.WriteEntry("EvtApp", "app started", EventLogEntryType.Information, 1)
    End Sub

    ''' <summary>
    ''' The method is looked up by name alone, so it must not be overloaded, and args must match its
    ''' parameters in count and order.
    ''' </summary>
    Private Shared Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Hidden).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Used for the form's str texts, so assertions compare against whatever text the form holds
    ''' rather than against fixed words.
    ''' </summary>
    Private Shared Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, Hidden).GetValue(target)
    End Function

    ''' <summary>
    ''' frmMain shown without its Load handler (which ends at the registration gate), then the steps
    ''' of Load that follow the gate.
    ''' </summary>
    Private Shared Function OpenBehindGate() As frmMain
        Dim f As New frmMain
        ' RemoveHandler needs a delegate equal to the attached one, so it is built on the same
        ' form instance and method; Show then raises Load with no handler attached.
        RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, f.GetType().GetMethod("frmMain_Load", Hidden)), EventHandler)
        f.Show()
        Invoke(f, "SetControlProperty")
        ' Column 1 holds the dates, which OkGroups parses, and is sorted newest first.
        AdvTreeDateColumnSorter.SortDateColumn(f.atEventLog, 1, True, eSortDirection.Descending)
        f.atEventLog.DeepSort = True
        f.epQueryConditions.Expanded = False
        f.epQueryConditions.TitleText = Field(f, "str1")
        Dim alist As New ArrayList()
        ' One "display=log" pair per log in the store; with the static constructor's sources this
        ' gives Application and System.
        For Each log As EventLog In EventLog.GetEventLogs(Environment.MachineName)
            alist.Add(log.LogDisplayName & "=" & log.Log)
            ComboBoxSetting.AddDataToComboBox(f.cbLogName, alist)
        Next
        ' SelectedValue matches the part after "=", so this selects the System log.
        f.cbLogName.SelectedValue = "System"
        Dim str3 As String = Field(f, "str3")
        ' Items read "text=days": 0 with str2; the str3 template with "&" replaced by 3, 7, 30,
        ' 110 or 365; and -1 with str4, which the tests use as the custom range read from
        ' dtpStartTime and dtpEndTime.
        alist = New ArrayList From {Field(f, "str2") & "=0", str3.Replace("&", "3") & "=3", str3.Replace("&", "7") & "=7", str3.Replace("&", "30") & "=30",
                                    str3.Replace("&", "110") & "=110", str3.Replace("&", "365") & "=365", Field(f, "str4") & "=-1"}
        ComboBoxSetting.AddDataToComboBox(f.cbDateRange, alist)
        ' 110 days covers the entries written today.
        f.cbDateRange.SelectedValue = "110"
        f.cbcbLevel.CheckBoxProperties.AutoEllipsis = True
        ' Tags 1 to 4 get texts str5 to str8, and only tags 1 and 2 start checked; the OK click
        ' below filters on those two levels.
        For tag As Integer = 1 To 4
            Invoke(f, "AddCheckBoxComboBoxItem", f.cbcbLevel, Field(f, "str" & (tag + 4)), tag.ToString, tag <= 2)
        Next
        ' Runs the query once, so each test starts with a filled tree and status line.
        f.btnxOK.PerformClick()
        f.Opacity = 100
        ' Marked finished only after every setup step above has run.
        f.GetType().GetField("initFinished", Hidden).SetValue(f, True)
        Return f
    End Function

    ''' <summary>
    ''' Top-level nodes are the groups, each titled with an event ID; returns Nothing when no group
    ''' has that ID.
    ''' </summary>
    Private Shared Function Group(f As frmMain, id As String) As Node
        Return f.atEventLog.Nodes.Cast(Of Node).FirstOrDefault(Function(n) n.Text = id)
    End Function

    <Fact>
    Public Sub LogBoxListsStoreLogsWithSystemSelected()
        Dim f = OpenBehindGate()
        ' Compared in sorted order, since the listing order of the logs is not what is tested.
        Assert.Equal({"Application", "System"}, f.cbLogName.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(i) i.Value).OrderBy(Function(v) v))
        Assert.Equal("System", f.cbLogName.SelectedValue)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub OkGroupsCheckedLevelsByEventId()
        Dim f = OpenBehindGate()
        Assert.Equal(2, f.atEventLog.Nodes.Count)
        Dim rows As NodeCollection = Group(f, "100").Nodes
        Assert.Equal(2, rows.Count)
        ' Cell 1 is the date, 2 the level, 3 the source and 4 the message; the row is picked by
        ' message, not by position.
        Dim row As Node = rows.Cast(Of Node).First(Function(n) n.Cells(4).Text = "disk failure one")
        Assert.Equal({"Error", "EvtSys"}, {row.Cells(2).Text, row.Cells(3).Text})
        ' Only the date part is compared, so the displayed time format does not matter.
        Assert.Equal(Now.Date, Date.Parse(row.Cells(1).Text).Date)
        Assert.Single(Group(f, "300").Nodes)
        Assert.Null(Group(f, "200"))
        ' Five System entries are in the store, and three of them have a checked level.
        Assert.Equal("Events in System: 5   |   Shown: 3", f.liStatus.Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub CustomRangeWithStartAfterEndShowsToastAndKeepsTree()
        Dim f = OpenBehindGate()
        ' The first group node is kept so the test can show that the rejected click does not
        ' rebuild the tree.
        Dim before As Node = f.atEventLog.Nodes(0)
        f.cbDateRange.SelectedValue = "-1"
        ' The start is one day after the end, which makes the custom range invalid.
        f.dtpStartTime.Value = Now.Date.AddDays(1)
        f.dtpEndTime.Value = Now.Date
        Invoke(f, "btnxOK_Click", Nothing, EventArgs.Empty)
        Assert.Same(before, f.atEventLog.Nodes(0))
        ' The toast is found as an open form with a single control whose text is str10.
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(t) t.Controls.Count = 1 AndAlso t.Controls(0).Text = Field(f, "str10"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FindSearchesTheTreeAfterTypingPauses()
        Dim f = OpenBehindGate()
        Dim find = CType(f.GetType().GetProperty("tbxFind", Hidden).GetValue(f), DevComponents.DotNetBar.Controls.TextBoxX)
        find.Text = "disk"
        ' The search waits for a pause in typing, so right after the text changes the counter is
        ' still empty.
        Assert.Equal("", find.ButtonCustom.Text)
        ' Pumps messages so the form's timer can fire, and gives up after five seconds.
        Dim until As Date = Now.AddSeconds(5)
        Do While find.ButtonCustom.Text = "" AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' "disk" matches both shown failure rows under ID 100, so the counter reads 1/2 and the
        ' first match is selected.
        Assert.Equal("1/2", find.ButtonCustom.Text)
        Assert.StartsWith("disk failure", f.atEventLog.SelectedNode.Cells(4).Text)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' No browser here: a program placed on PATH under the search URL's own name stands for it, so
    ''' it runs only if that exact URL is opened.
    ''' </summary>
    <Fact>
    Public Sub RowLinkSearchesTheWebForTheDescription()
        Dim f = OpenBehindGate()
        ' ID 300 has one row, "driver failed", and its text becomes the q parameter with the space
        ' encoded as %20.
        Dim row As Node = Group(f, "300").Nodes(0)
        Dim bin As String = store & "_web"
        ' Path.Combine turns the URL's parts into nested folders, so the script's full path ends
        ' with the exact URL text.
        Dim browser As String = Path.Combine(bin, "https:", "www.google.com", "search?q=driver%20failed")
        Directory.CreateDirectory(Path.GetDirectoryName(browser))
        ' The script only creates an "opened" file in bin, which the loop below waits for.
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "touch '" & bin & "/opened'" & vbLf)
        Process.Start("chmod", "+x """ & browser & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' The handler receives the row's cell 5 as sender and the row's Name as the link argument.
        Invoke(f, "atEventLog_MarkupLinkClick", row.Cells(5), New MarkupLinkClickEventArgs(row.Name))
        Dim until As Date = Now.AddSeconds(10)
        ' Polls for up to ten seconds, since the script runs as a separate process.
        Do Until File.Exists(Path.Combine(bin, "opened")) OrElse Now > until
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(File.Exists(Path.Combine(bin, "opened")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ToggleExpandsThenCollapses()
        Dim f = OpenBehindGate()
        ' Each call flips the state: the first expands every group, the second collapses them
        ' again.
        Invoke(f, "biToggle_Click", Nothing, EventArgs.Empty)
        Assert.All(f.atEventLog.Nodes.Cast(Of Node), Sub(n) Assert.True(n.Expanded))
        Invoke(f, "biToggle_Click", Nothing, EventArgs.Empty)
        Assert.All(f.atEventLog.Nodes.Cast(Of Node), Sub(n) Assert.False(n.Expanded))
        f.Dispose()
    End Sub

    ''' <summary>
    ''' eventvwr.msc can't start here, so the error message box appears; a timer reads and closes it.
    ''' </summary>
    <Fact>
    Public Sub EventViewerButtonShowsTheErrorWhereItCannotStart()
        Dim f = OpenBehindGate()
        Dim message As String = Nothing
        ' The click below blocks while its message box is up; the box's message loop still
        ' dispatches this timer's ticks, which is how the box gets read and closed.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.GetType().Name = "MessageBoxForm")
                                    If box Is Nothing Then Return
                                    ' The timer stops before the box closes, so later ticks cannot
                                    ' touch another form.
                                    closer.Stop()
                                    message = CStr(box.GetType().GetField("msgbox_text", Hidden).GetValue(box))
                                    box.Close()
                                End Sub
        closer.Start()
        Invoke(f, "btnxWindowsEventViewer_Click", Nothing, EventArgs.Empty)
        closer.Dispose()
        ' Only checks that some error text was shown, not its wording.
        Assert.False(String.IsNullOrEmpty(message))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub WindowBoundsAreRestored()
        Dim f = OpenBehindGate()
        ' Disposing this form stores the bounds, and SetControlProperty on a new form reads them
        ' back.
        f.Bounds = New Rectangle(40, 50, 700, 500)
        f.Dispose()
        Dim g As New frmMain
        Invoke(g, "SetControlProperty")
        Assert.Equal(New Rectangle(40, 50, 700, 500), g.Bounds)
        g.Dispose()
        ' Removes the test's options key, so later runs start with default bounds.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Module_Options.configKeyName)
    End Sub

    <Fact>
    Public Sub GroupEventKeepsOnlyIncludedLevels()
        Dim f = OpenBehindGate()
        ' One event per level 1 to 4, each with the level number as its ID and "L" plus the number
        ' as its level name.
        Dim events As New List(Of EventInfo)
        For level As Integer = 1 To 4
            events.Add(New EventInfo(level.ToString, level, "L" & level, "EvtSys", Now, "level " & level))
        Next
        ' Levels arrive as the string "1||4" with showDays 0, so only groups 1 and 4 may remain.
        Invoke(f, "GroupEvent", events, "1||4", 0)
        Assert.Equal({"1", "4"}, f.atEventLog.Nodes.Cast(Of Node).Select(Function(n) n.Text).OrderBy(Function(t) t))
        ' Rows at level 1 carry the form's imgCritical image.
        Assert.Same(Field(f, "imgCritical"), Group(f, "1").Nodes(0).Image)
        Assert.Equal("L4", Group(f, "4").Nodes(0).Cells(2).Text)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' A today, B five days ago, C twenty days ago; the custom range runs from 25 to 10 days ago.
    ''' </summary>
    <Theory>
    <InlineData(0, "A B C")>
    <InlineData(7, "A B")>
    <InlineData(-1, "C")>
    Public Sub GroupEventKeepsTheChosenDays(showDays As Integer, expected As String)
        Dim f = OpenBehindGate()
        ' All three events are at level 2, which matches the "2" filter below, so only their dates
        ' decide.
        Dim events As New List(Of EventInfo) From {
            New EventInfo("A", 2, "Error", "EvtSys", Now, "a"),
            New EventInfo("B", 2, "Error", "EvtSys", Now.AddDays(-5), "b"),
            New EventInfo("C", 2, "Error", "EvtSys", Now.AddDays(-20), "c")}
        f.dtpStartTime.Value = Now.Date.AddDays(-25)
        f.dtpEndTime.Value = Now.Date.AddDays(-10)
        ' With 0 every date is kept; with 7, C at twenty days drops out; with -1, only C falls
        ' inside the window from 25 to 10 days ago.
        Invoke(f, "GroupEvent", events, "2", showDays)
        Assert.Equal(expected, String.Join(" ", f.atEventLog.Nodes.Cast(Of Node).Select(Function(n) n.Text).OrderBy(Function(t) t)))
        f.Dispose()
    End Sub
End Class
