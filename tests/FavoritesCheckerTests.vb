Imports System.IO
Imports System.Net
Imports System.Reflection
Imports DevComponents.AdvTree
Imports FavoritesChecker
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 001: frmMain is created under Xvfb and driven behind the registration gate, on an Edge
''' Bookmarks file made under a temporary LocalApplicationData.
''' </summary>
Public Class FavoritesCheckerTests
    ''' <summary>
    ''' Stands in for the user's data folder: OpenBehindGate sets XDG_DATA_HOME here, and Mono
    ''' derives LocalApplicationData from that variable, so the app finds the Bookmarks file below.
    ''' </summary>
    Private Shared ReadOnly dataHome As String = Path.Combine(Path.GetTempPath(), "fc_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The Edge profile file that the form reads at start and rewrites on Delete.
    ''' </summary>
    Private Shared ReadOnly edgeFile As String = Path.Combine(dataHome, "Microsoft", "Edge", "User Data", "Default", "Bookmarks")

    ''' <summary>
    ''' Builds one url entry as JSON text; LoadFills expects its date_added to appear in cell 2 as
    ''' DateTime.FromFileTimeUtc of ten times that value, in local time.
    ''' </summary>
    Private Shared Function Link(id As Integer, name As String, url As String) As String
        Return "{""id"":""" & id & """,""name"":""" & name & """,""date_added"":""13300000000000000"",""guid"":""g" & id & """,""type"":""url"",""url"":""" & url & """}"
    End Function

    ''' <summary>
    ''' bookmark_bar: folder Dev (a, b) and link c; other: link d.
    ''' </summary>
    Private Shared Sub WriteBookmarks(urlA As String, urlB As String)
        Directory.CreateDirectory(Path.GetDirectoryName(edgeFile))
        ' The bar root lists folder Dev before link c, so Dev becomes the first node under the
        ' first root of the tree.
        File.WriteAllText(edgeFile, "{""roots"":{""bookmark_bar"":{""name"":""Bar"",""children"":[" &
            "{""id"":""10"",""name"":""Dev"",""date_added"":""0"",""date_modified"":""0"",""guid"":""f"",""type"":""folder"",""children"":[" & Link(1, "a", urlA) & "," & Link(2, "b", urlB) & "]}," &
            Link(3, "c", "http://c.example/") & "]}," &
            """other"":{""name"":""Other"",""children"":[" & Link(4, "d", "http://d.example/x") & "]}},""sync_metadata"":""x""}")
    End Sub

    Private Shared Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        ' Public methods are included as well, so the same helper works on frmOptions and on the
        ' tree control.
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Private Shared Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' The steps of frmMain's Load that follow the registration gate.
    ''' </summary>
    Private Shared Function OpenBehindGate() As frmMain
        ' Set before the form is built or any bookmark file is read, so every profile path
        ' resolves under dataHome.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dataHome)
        Dim f As New frmMain
        ' The program's window has its handle before any check runs.
        f.Handle.ToString()
        Invoke(f, "SetDPIScale")
        ' This flag is Shared on Control, so it stays off for every later test in the process.
        Control.CheckForIllegalCrossThreadCalls = False
        ' The toggle button's Tag holds its state and starts at "Expand".
        f.sbToggle.Tag = "Expand"
        Edge(f).DeepSort = True
        ' Edge loads before Chrome; no Chrome file exists under dataHome, and LoadFills expects
        ' the Chrome tab to end up hidden.
        Invoke(f, "InitEdgeJsonBookmarks")
        Invoke(f, "InitChromeJsonBookmarks")
        f.GetType().GetField("initFinished", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
        Invoke(f, "SuperTabControl1_SelectedTabChanged", Nothing, Nothing)
        ' Leaves the check controls stopped, so btnxStartCheck.Tag reads "Start" before any run.
        Invoke(f, "StopCheck")
        Return f
    End Function

    Private Shared Function Prop(target As Object, name As String) As Object
        Return target.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Private Shared Function Edge(f As frmMain) As AdvTree
        Return CType(Prop(f, "atEdgeBookmarks"), AdvTree)
    End Function

    Private Shared Function Find(f As frmMain) As DevComponents.DotNetBar.Controls.TextBoxX
        Return CType(Prop(f, "tbxFind"), DevComponents.DotNetBar.Controls.TextBoxX)
    End Function

    ''' <summary>
    ''' Walks the tree depth first and collects every node whose cell 1, the URL, is non-empty, in
    ''' tree order; roots and folders are walked but not added.
    ''' </summary>
    Private Shared Function Links(tree As AdvTree) As List(Of Node)
        Dim result As New List(Of Node)
        Dim walk As Action(Of NodeCollection) = Sub(nodes)
                                                    For Each n As Node In nodes
                                                        If n.Cells(1).Text <> "" Then result.Add(n)
                                                        walk(n.Nodes)
                                                    Next
                                                End Sub
        walk(tree.Nodes)
        Return result
    End Function

    <Fact>
    Public Sub LoadFillsEdgeTabAndHidesMissingChrome()
        WriteBookmarks("http://a.example/", "http://b.example/")
        Dim f = OpenBehindGate()
        Assert.Equal(2, Edge(f).Nodes.Count)
        Dim dev As Node = Edge(f).Nodes(0).Nodes(0)
        Assert.Equal("Dev", dev.Text)
        Assert.Equal("http://a.example/", dev.Nodes(0).Cells(1).Text)
        Assert.Equal(DateTime.FromFileTimeUtc(133000000000000000L).ToLocalTime().ToString, dev.Nodes(0).Cells(2).Text)
        Assert.False(f.stiChrome.Visible)
        Assert.EndsWith(" 4", f.liStatus.Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub StartCheckMarksFailingLinksAndCountsThem()
        ' A random high port makes a clash with a port already in use less likely.
        Dim port As Integer = New Random().Next(20000, 40000)
        Using listener As New HttpListener
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            ' Answer arms itself again for each request, so this one call serves the whole test.
            listener.BeginGetContext(AddressOf Answer, listener)
            WriteBookmarks("http://127.0.0.1:" & port & "/ok", "http://127.0.0.1:" & port & "/missing")
            Dim f = OpenBehindGate()
            ' With a single thread the links are checked one after another, and a short timeout
            ' keeps the run brief.
            Module_Options.FCTimeout = 5
            Module_Options.FCThreadNumber = 1
            ' Taken before the run: nodes(0) is the /ok link and nodes(1) the /missing link, in
            ' Dev's order.
            Dim nodes As List(Of Node) = Links(Edge(f))
            ' Only the two local links are checked; the example.com ones stay out of the run.
            Dim edgeList As List(Of Node) = CType(Field(f, "listCheckedNodesEdge"), List(Of Node))
            edgeList.RemoveAll(Function(n) Not n.Cells(1).Text.Contains("127.0.0.1"))
            ' Every check mark the run sets, and so the status update it raises, is on this thread.
            Dim checkThreads As New List(Of Integer)
            AddHandler Edge(f).AfterCheck, Sub(s, e) checkThreads.Add(Threading.Thread.CurrentThread.ManagedThreadId)
            Invoke(f, "btnXStartCheck_Click", Nothing, EventArgs.Empty)
            Dim until As Date = Now.AddSeconds(30)
            ' The Tag returns to "Start" when the run ends; messages are pumped while waiting so
            ' updates from the run reach the controls, for at most 30 seconds.
            Do While f.btnxStartCheck.Tag.ToString <> "Start" AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            ' Cell 6 gets the link's address and cell 7 its status; a passing link ends unchecked
            ' and a failing one checked, and the status line ends with the failure count, 1.
            Assert.Equal("127.0.0.1", nodes(0).Cells(6).Text)
            Assert.False(nodes(0).Checked)
            Assert.True(nodes(1).Checked)
            Assert.StartsWith("404", nodes(1).Cells(7).Text)
            Assert.EndsWith(" 1.", f.liStatus.Text)
            Assert.Equal({Threading.Thread.CurrentThread.ManagedThreadId}, checkThreads.Distinct())

            ' Pause during a slow first request: the second link is never requested.
            nodes(0).Cells(1).Text = "http://127.0.0.1:" & port & "/slow"
            ' A marker that would be overwritten if the second link were checked.
            nodes(1).Cells(7).Text = "untouched"
            Invoke(f, "btnXStartCheck_Click", Nothing, EventArgs.Empty)
            ' The second click lands while /slow is still sleeping its 1.5 seconds.
            Threading.Thread.Sleep(300)
            Invoke(f, "btnXStartCheck_Click", Nothing, EventArgs.Empty)
            Assert.Equal("Start", f.btnxStartCheck.Tag)
            ' Long enough for the slow reply to finish and for any following request to have run.
            Threading.Thread.Sleep(2500)
            Assert.Equal("untouched", nodes(1).Cells(7).Text)
            f.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Arms the next accept before answering, so a slow reply does not hold up other requests;
    ''' /missing gets 404 and every other path 200, and any exception, such as the one raised once
    ''' the listener closes, ends the callback quietly.
    ''' </summary>
    Private Shared Sub Answer(result As IAsyncResult)
        Dim listener = CType(result.AsyncState, HttpListener)
        Try
            Dim context = listener.EndGetContext(result)
            listener.BeginGetContext(AddressOf Answer, listener)
            If context.Request.Url.AbsolutePath = "/slow" Then Threading.Thread.Sleep(1500)
            context.Response.StatusCode = If(context.Request.Url.AbsolutePath = "/missing", 404, 200)
            context.Response.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' bookmark_bar: links l0 to l9 and folder Dev (a, b) at index 10; other: links d, e, f. The
    ''' first Delete takes an entry before index 10 and one inside Dev, which then moves to [9];
    ''' the second one runs on the tree sorted by name, descending (two header clicks), and takes
    ''' two links of Other and the folder Dev with its unchecked link b.
    ''' </summary>
    <Fact>
    Public Sub DeleteRewritesFileWithoutCheckedSiblings()
        Directory.CreateDirectory(Path.GetDirectoryName(edgeFile))
        ' Links l0 to l9 use ids 20 to 29, so they never clash with Dev's id 10 or with its links.
        File.WriteAllText(edgeFile, "{""roots"":{""bookmark_bar"":{""name"":""Bar"",""children"":[" &
            String.Join(",", Enumerable.Range(0, 10).Select(Function(i) Link(20 + i, "l" & i, "http://l" & i & ".example/"))) &
            ",{""id"":""10"",""name"":""Dev"",""date_added"":""0"",""date_modified"":""0"",""guid"":""f"",""type"":""folder"",""children"":[" & Link(1, "a", "http://a.example/") & "," & Link(2, "b", "http://b.example/") & "]}]}," &
            """other"":{""name"":""Other"",""children"":[" & Link(4, "d", "http://d.example/") & "," & Link(5, "e", "http://e.example/") & "," & Link(6, "f", "http://f.example/") & "]}},""sync_metadata"":""x""}")
        Dim f = OpenBehindGate()
        ' The form's bookmarks object; its RemoveCheckedItems rewrites the file from the tree.
        Dim bookmarks = CType(Field(f, "o_EdgeJsonBookmarks"), JsonBookmarks)
        Dim tree As AdvTree = Edge(f)
        ' Checks nodes by name, covering links at any depth and the second-level nodes, so folder
        ' Dev can be checked as well.
        Dim check = Sub(names() As String)
                        For Each n As Node In Links(tree).Concat(tree.Nodes.Cast(Of Node).SelectMany(Function(r) r.Nodes.Cast(Of Node))).Where(Function(l) names.Contains(l.Text))
                            n.Checked = True
                        Next
                    End Sub
        ' Lists the host labels of the saved URLs in file order; roots and folders have no url, so
        ' they are not counted.
        Dim saved = Function() Text.RegularExpressions.Regex.Matches(File.ReadAllText(edgeFile), "http://(\w+)\.example").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value)
        check({"l0", "a"})
        bookmarks.RemoveCheckedItems()
        ' l0 and a are gone, b stays inside Dev, and Other's three links follow.
        Assert.Equal({"l1", "l2", "l3", "l4", "l5", "l6", "l7", "l8", "l9", "b", "d", "e", "f"}, saved())

        For Each click In {1, 2}
            ' The point at x 5, y 2 lies in the header of the first column.
            Invoke(tree, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 2, 0))
        Next
        Using image As New Bitmap(600, 400), g As Graphics = Graphics.FromImage(image)
            Invoke(tree, "OnPaint", New PaintEventArgs(g, New Rectangle(0, 0, 600, 400)))
        End Using
        Assert.Equal({"f", "e", "d"}, tree.Nodes.Cast(Of Node).Single(Function(r) r.Text = "Other").Nodes.Cast(Of Node).Select(Function(n) n.Text))
        check({"d", "e", "Dev"})
        bookmarks.RemoveCheckedItems()
        ' Dev's unchecked link b leaves together with its folder, so only l1 to l9 and f remain.
        Dim kept = {"l1", "l2", "l3", "l4", "l5", "l6", "l7", "l8", "l9", "f"}
        Assert.Equal(kept, saved())
        ' The rewritten file no longer carries sync_metadata.
        Assert.DoesNotContain("sync_metadata", File.ReadAllText(edgeFile))
        ' The form's list of checkable links now matches the remaining links in file order.
        Assert.Equal(kept, CType(Field(f, "listCheckedNodesEdge"), List(Of Node)).Select(Function(n) n.Text))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FindSelectAllToggleAndOpenState()
        WriteBookmarks("http://a.example/", "http://b.example/")
        Dim f = OpenBehindGate()
        ' Nothing is selected yet, so Open is disabled.
        Assert.False(f.btnxOpen.Enabled)
        Find(f).Text = "d.example"
        ' The button searches at once, selects the only match "d" and shows 1/1.
        Invoke(f, "tbxFind_ButtonCustomClick", Nothing, EventArgs.Empty)
        Assert.Equal("d", Edge(f).SelectedNode.Text)
        Assert.Equal("1/1", Find(f).ButtonCustom.Text)
        ' Open's enabled state follows the selection only after SetControlStatus runs.
        Invoke(f, "SetControlStatus")
        Assert.True(f.btnxOpen.Enabled)
        ' Open hands the selected link's URL to the shell; a script stands in for the URL here.
        Dim script As String = Path.Combine(dataHome, "open.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & script & ".done'" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        ' Only the URL cell is replaced; btnxOpen_Click hands that text to the shell.
        Edge(f).SelectedNode.Cells(1).Text = script
        Invoke(f, "btnxOpen_Click", Nothing, EventArgs.Empty)
        Dim until As Date = Now.AddSeconds(10)
        Do Until File.Exists(script & ".done") OrElse Now > until
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(File.Exists(script & ".done"))
        Find(f).Text = "d.exampl"
        ' Any change to the text clears the counter at once, even when the text still matches.
        Assert.Equal("", Find(f).ButtonCustom.Text)

        ' The handler is called directly, so Checked is set first for the handler to read.
        f.cbSelectAll.Checked = True
        Invoke(f, "cbSelectAll_Click", Nothing, EventArgs.Empty)
        Assert.All(Links(Edge(f)), Sub(n) Assert.True(n.Checked))
        Assert.True(f.btnxDelete.Enabled)

        ' The first click collapses the roots, and the second expands them down to folder Dev.
        Invoke(f, "sbToggle_Click", Nothing, EventArgs.Empty)
        Assert.False(Edge(f).Nodes(0).Expanded)
        Invoke(f, "sbToggle_Click", Nothing, EventArgs.Empty)
        Assert.True(Edge(f).Nodes(0).Nodes(0).Expanded)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub OptionsSaveDefaultAndCancel()
        ' The values the first dialog opens with.
        Module_Options.FCTimeout = 10
        Module_Options.FCThreadNumber = 3
        Dim o As New frmOptions
        o.Show()
        Assert.Equal({"Options", "&Default", "OK", "Cancel", "Timeout:", "seconds", "Threads:"}, {o.Text, o.btnXDefault.Text, o.btnXOK.Text, o.btnXCancel.Text, o.lblTimeout.Text, o.lblSeconds.Text, o.lblThreadNum.Text})
        Assert.Equal(10D, o.nudTimeOut.Value)
        o.nudThreadNumber.Value = 7
        ' Cancel leaves FCThreadNumber at 3, although the box showed 7.
        Invoke(o, "btnXCancel_Click", Nothing, EventArgs.Empty)
        Assert.Equal(3, Module_Options.FCThreadNumber)

        o = New frmOptions
        o.Show()
        ' Default sets the thread box to 5; OK then saves that value together with the typed
        ' timeout, which is stored as a Byte.
        Invoke(o, "btnXDefault_Click", Nothing, EventArgs.Empty)
        Assert.Equal(5D, o.nudThreadNumber.Value)
        o.nudTimeOut.Value = 20
        Invoke(o, "btnXOK_Click", Nothing, EventArgs.Empty)
        Assert.Equal(CByte(20), Module_Options.FCTimeout)
        Assert.Equal(5, Module_Options.FCThreadNumber)
    End Sub

    <Fact>
    Public Sub WindowBoundsComeBackAtNextStart()
        WriteBookmarks("http://a.example/", "http://b.example/")
        Dim f = OpenBehindGate()
        ' The next form built by OpenBehindGate must open with these bounds, saved when this form
        ' is disposed.
        f.Bounds = New Rectangle(40, 50, 700, 500)
        f.Dispose()
        f = OpenBehindGate()
        Assert.Equal(New Rectangle(40, 50, 700, 500), f.Bounds)
        f.Dispose()
    End Sub
End Class
