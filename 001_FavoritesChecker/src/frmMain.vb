' Lets the user check each bookmark of two browser profiles by requesting its URL, and remove the
' ones that fail. On load the form reads each profile's Bookmarks file into its own AdvTree
' through a JsonBookmarks object, and keeps that object's node list as the set to check. The Start
' button runs CheckFavoritesAsync over that list on pool threads. Each worker writes its node's
' response, IP and checked state back through Invoke and advances a shared progress count. Pausing
' cancels the run's token, and CheckStopped then resets the bar and reports how many visible nodes
' are checked, which the Delete button acts on through RemoveCheckedItems. SetControlStatus is
' called after every state change to set each control's Enabled state from checkRunning and the
' current tree's counts.
Imports W11MPCL
Imports W11MPCL.SetDotNetBar
Imports W11MPCL.SetAdvTree
Imports System.IO
Imports System.Threading
Imports System.Threading.Tasks

Public Class frmMain

    ''' <summary>
    ''' Nodes to check for each browser tab; the Edge and Chrome lists are replaced in the Init
    ''' methods by the list the JsonBookmarks object fills, so the status counts and the runs use
    ''' that list.
    ''' </summary>
    Private listCheckedNodesIE As New List(Of DevComponents.AdvTree.Node)
    Private listCheckedNodesEdge As New List(Of DevComponents.AdvTree.Node)
    Private listCheckedNodesChrome As New List(Of DevComponents.AdvTree.Node)

    ''' <summary>
    ''' Made fresh in ReadyCheck for each run; its token goes to the workers and CheckStopped
    ''' cancels it.
    ''' </summary>
    Private cancellationTokenSource As CancellationTokenSource
    ''' <summary>
    ''' Count of finished nodes for the current run, written only inside Invoke on the UI thread and
    ''' reset to 0 by StopCheck.
    ''' </summary>
    Private progressValue As Integer
    ''' <summary>
    ''' Both values are copied from FCTimeout and FCThreadNumber in ReadyCheck at each start, so
    ''' option changes take effect on the next run; the Options button is disabled while a run is
    ''' going.
    ''' </summary>
    Private timeout As Byte
    Private threadNumber As Byte

    ''' <summary>
    ''' Tree of the selected tab, set in SuperTabControl1_SelectedTabChanged; every handler that
    ''' reads it relies on that handler having run once at the end of loading.
    ''' </summary>
    Private currentAdvTree As DevComponents.AdvTree.AdvTree

    Private curSelectedTabText As String

    ''' <summary>
    ''' initFinished holds off resize, window-state and tab-change handling until loading is done;
    ''' checkRunning drives SetControlStatus; checkingAll mutes AfterCheck during a bulk select.
    ''' </summary>
    Private initFinished As Boolean
    Private checkRunning As Boolean
    Private checkingAll As Boolean

    ''' <summary>
    ''' Display texts read by index from ResourceData in New and, for non-English languages,
    ''' replaced in MultiLanguage; str5 starts as a literal.
    ''' </summary>
    Private str1, str2, str3, str4, str5, str6, str7, str8, str9, str10, str11, str12, str13, str14, str15, str16 As String

    ''' <summary>
    ''' Stay Nothing when the matching Bookmarks file is missing, in which case that tab is hidden.
    ''' </summary>
    Dim o_EdgeJsonBookmarks As JsonBookmarks
    Dim o_ChromeJsonBookmarks As JsonBookmarks

    Public Sub New()
        str1 = ResourceData.StringDecoder.ReadEncodedString(2647)
        str2 = ResourceData.StringDecoder.ReadEncodedString(2730)
        str3 = ResourceData.StringDecoder.ReadEncodedString(2741)
        str4 = ResourceData.StringDecoder.ReadEncodedString(2778)
        str5 = "Start Check"
        str6 = ResourceData.StringDecoder.ReadEncodedString(2799)
        str7 = ResourceData.StringDecoder.ReadEncodedString(2850)
        str8 = ResourceData.StringDecoder.ReadEncodedString(2859)
        str9 = ResourceData.StringDecoder.ReadEncodedString(2950)
        str10 = ResourceData.StringDecoder.ReadEncodedString(3069)
        str11 = ResourceData.StringDecoder.ReadEncodedString(3128)
        str12 = ResourceData.StringDecoder.ReadEncodedString(3145)
        str13 = ResourceData.StringDecoder.ReadEncodedString(3224)
        str14 = ResourceData.StringDecoder.ReadEncodedString(3251)
        str15 = ResourceData.StringDecoder.ReadEncodedString(3457)
        str16 = ResourceData.StringDecoder.ReadEncodedString(3520)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Passes the scale factor to the DotNetBar Dpi helper, with its image auto-scaling turned off,
    ''' before the base scaling runs.
    ''' </summary>
    Protected Overrides Sub ScaleControl(factor As System.Drawing.SizeF, specified As System.Windows.Forms.BoundsSpecified)
        DevComponents.DotNetBar.Dpi.SetScaling(factor)
        DevComponents.DotNetBar.Dpi.AutoScaleImages = False
        MyBase.ScaleControl(factor, specified)
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A splash form is shown and DoEvents lets it paint before the slower steps below; it is
        ' closed once both bookmark files are read.
        Dim fi As New frmInitializing
        fi.Show(Me)
        Application.DoEvents()

        ' Language texts are applied first so that AppTitle, used in the title just below, is
        ' already translated.
        MultiLanguage()

        Me.Text = AppTitle & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        ' Each of the three gates ends the process at once with End when it fails, before any
        ' bookmark file is read.
        If DetectWindowsVersion.WindowsVersionOK = False Then
            End
        End If

        If W11MPCL.InstanceRunning.InstanceRunning Then
            End
        End If

        If W11MPCL.RegisterPWDOK.RegisteredAndPasswordOK(Me) = False Then
            End
        End If

        ' Restores font size and the saved window status; initFinished is still False here, so the
        ' size and location events this raises are not written back by frmMain_SizeChanged.
        SetDPIScale()

        ' Cross-thread checks stay off; the workers in CheckFavoritesAsync hand their node cell and
        ' progress bar writes to the UI thread through Invoke.
        Control.CheckForIllegalCrossThreadCalls = False

        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.SystemDefault

        ' The Tag holds the tree's current state: Expand means the tree is expanded, so the next
        ' click collapses it.
        sbToggle.Tag = "Expand"
        atEdgeBookmarks.DeepSort = True
        atChromeBookmarks.DeepSort = True

        InitEdgeJsonBookmarks()
        InitChromeJsonBookmarks()

        fi.Close()

        ' initFinished must be True before the tab handler is called by hand, or it returns at
        ' once; that call sets currentAdvTree, which the SetControlStatus call inside StopCheck
        ' then reads.
        initFinished = True
        SuperTabControl1_SelectedTabChanged(Nothing, Nothing)

        StopCheck()

        Me.Opacity = 100
    End Sub

    ''' <summary>
    ''' ExitThread ends the message loop and End then stops the whole process, including any worker
    ''' still running a check.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        System.Windows.Forms.Application.ExitThread()
        Application.DoEvents()
        End
    End Sub

    Private Sub MultiLanguage()
        'Only process this function when the current language is different from the default language.

        If W11MPCL.MultiLanguage.CurrentLanguage = W11MPCL.MultiLanguage.LanguageType.English.ToString Then
            Exit Sub
        End If

        'Update some string directly here.
        AppTitle = W11MPCL.MultiLanguage.AssemblyTitleUpdateLangText(2496)

        '===============================================================================================================================================================================================================================================================================

        'Update all components and form texts with the same language code here.

        W11MPCL.MultiLanguage.ComponentUpdateLangText(chEdgeCreatedDate, 1498)
        ' Each call replaces a control's text with the entry of the given number for the current
        ' language.
        W11MPCL.MultiLanguage.ComponentUpdateLangText(chEdgeResponse, 2494)

        W11MPCL.MultiLanguage.ComponentUpdateLangText(chChromeName, 6)
        W11MPCL.MultiLanguage.ComponentUpdateLangText(chChromeCreatedDate, 1498)
        W11MPCL.MultiLanguage.ComponentUpdateLangText(chChromeType, 84)
        W11MPCL.MultiLanguage.ComponentUpdateLangText(chChromeResponse, 2494)

        W11MPCL.MultiLanguage.ComponentUpdateLangText(btnxOptions, 136)
        W11MPCL.MultiLanguage.ComponentUpdateLangText(btnxOpen, 102)

        W11MPCL.MultiLanguage.ComponentUpdateLangText(btnxDelete, 89)

        W11MPCL.MultiLanguage.ComponentUpdateLangText(btnxStartCheck, 2495)

        W11MPCL.MultiLanguage.ComponentUpdateLangText(cbSelectAll, 2)

        W11MPCL.MultiLanguage.TextBoxXWatermarkUpdateLangText(tbxFind, 870)

        'Update string variables here.
        W11MPCL.MultiLanguage.StringUpdateLangText(str1, 1702)
        W11MPCL.MultiLanguage.StringUpdateLangText(str2, 24)
        W11MPCL.MultiLanguage.StringUpdateLangText(str3, 2502)
        W11MPCL.MultiLanguage.StringUpdateLangText(str4, 2499)
        W11MPCL.MultiLanguage.StringUpdateLangText(str5, 2495)
        W11MPCL.MultiLanguage.StringUpdateLangText(str6, 2497)
        W11MPCL.MultiLanguage.StringUpdateLangText(str7, 28)
        W11MPCL.MultiLanguage.StringUpdateLangText(str8, 2498)
        W11MPCL.MultiLanguage.StringUpdateLangText(str9, 805)
        W11MPCL.MultiLanguage.StringUpdateLangText(str10, 202)
        W11MPCL.MultiLanguage.StringUpdateLangText(str11, 197)
        W11MPCL.MultiLanguage.StringUpdateLangText(str12, 206)
        W11MPCL.MultiLanguage.StringUpdateLangText(str13, 203)
        W11MPCL.MultiLanguage.StringUpdateLangText(str14, 2500)
        W11MPCL.MultiLanguage.StringUpdateLangText(str15, 934)
        W11MPCL.MultiLanguage.StringUpdateLangText(str16, 1907)
    End Sub


    Private Sub SetDPIScale()
        Call FormSetting.SetFormAllControlsFontSize(Me)
        Call FormSetting.SetWindowStatus(Me, configKeyName)
        Call FormSetting.ControlLocationFollowFront(sbToggle, tbxFind, 30)
        Call FormSetting.ControlLocationFollowFront(cbSelectAll, tbxFind, 30)
        Call DPI.SetAdvTreeColumnWidth(atChromeBookmarks)
        Call DPI.SetAdvTreeNodeSpacing(atChromeBookmarks)

        SetSymbolIconColor(Me)
    End Sub

    ''' <summary>
    ''' Handles both size and location changes, so the saved window status follows each move or
    ''' resize after loading.
    ''' </summary>
    Private Sub frmMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged, Me.LocationChanged
        If initFinished = False Then
            Exit Sub
        End If
        Call FormSetting.WriteWindowStatus(Me, configKeyName)
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If initFinished = False Then
            Exit Sub
        End If

        ' Only when the form is maximized and the tree has nodes are the visible columns
        ' auto-sized to their content; hidden columns keep their width.
        If Me.WindowState = FormWindowState.Maximized Then
            If currentAdvTree.Nodes.Count > 0 Then
                Dim columnh As DevComponents.AdvTree.ColumnHeader
                For Each columnh In currentAdvTree.Columns
                    If columnh.Visible = True Then
                        columnh.AutoSize()
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub InitEdgeJsonBookmarks()
        ' Reads the default profile's Bookmarks file under LocalApplicationData; without it the
        ' tab is hidden and nothing else is set up.
        Dim JsonPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Microsoft\Edge\User Data\Default\Bookmarks"
        If File.Exists(JsonPath) = False Then
            stiEdgeChromium.Visible = False
            Exit Sub
        End If

        chEdgeType.Visible = False
        chEdgeGuid.Visible = False
        chEdgeID.Visible = False

        ' Column index 2 is handed to the date sorter before the tree is filled.
        Call AdvTreeDateColumnSorter.SortDateColumn(atEdgeBookmarks, 2, False, DevComponents.AdvTree.eSortDirection.None)

        o_EdgeJsonBookmarks = New JsonBookmarks(JsonPath, atEdgeBookmarks)

        o_EdgeJsonBookmarks.GetBookmarks()

        ' The list GetBookmarks built is assigned here, and it sets the count shown for the tab
        ' and the nodes a run checks.
        listCheckedNodesEdge = o_EdgeJsonBookmarks.listCheckedNodesEdgeChrome
    End Sub

    ''' <summary>
    ''' Same steps as InitEdgeJsonBookmarks, for the other profile path and tree.
    ''' </summary>
    Private Sub InitChromeJsonBookmarks()
        Dim JsonPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Google\Chrome\User Data\Default\Bookmarks"
        If File.Exists(JsonPath) = False Then
            stiChrome.Visible = False
            Exit Sub
        End If

        chChromeType.Visible = False
        chChromeGuid.Visible = False
        chChromeID.Visible = False

        Call AdvTreeDateColumnSorter.SortDateColumn(atChromeBookmarks, 2, False, DevComponents.AdvTree.eSortDirection.None)

        o_ChromeJsonBookmarks = New JsonBookmarks(JsonPath, atChromeBookmarks)

        o_ChromeJsonBookmarks.GetBookmarks()

        listCheckedNodesChrome = o_ChromeJsonBookmarks.listCheckedNodesEdgeChrome
    End Sub

    Private Sub btnXOptions_Click(sender As Object, e As EventArgs) Handles btnxOptions.Click
        Dim fo As New frmOptions
        fo.ShowDialog()
    End Sub

    Private Sub btnxOpen_Click(sender As Object, e As EventArgs) Handles btnxOpen.Click
        ' Column 1 holds the URL, the same cell the check workers read; SetControlStatus enables
        ' this button only when a visible node is selected.
        Dim uriPath As String = currentAdvTree.SelectedNode.Cells.Item(1).Text
        System.Diagnostics.Process.Start(uriPath)
    End Sub


    Private Sub btnXStartCheck_Click(sender As Object, e As EventArgs) Handles btnxStartCheck.Click
        ' The Tag chooses the action: Start begins a run on the selected tab's list, and any other
        ' value pauses.
        If btnxStartCheck.Tag.ToString = "Start" Then
            btnxStartCheck.Tag = "Pause"

            If SuperTabControl1.SelectedTab Is stiEdgeChromium Then
                ' ReadyCheck must run first, because it creates the CancellationTokenSource whose
                ' token is passed here and sets the bar maximum to the list count.
                ReadyCheck(listCheckedNodesEdge.Count)

                ' The call starts the work and returns at once, leaving the UI thread free for the
                ' Pause click.
                CheckFavoritesAsync(listCheckedNodesEdge.ToArray, 6, 7, cancellationTokenSource.Token)
            ElseIf SuperTabControl1.SelectedTab Is stiChrome Then
                ReadyCheck(listCheckedNodesChrome.Count)
                CheckFavoritesAsync(listCheckedNodesChrome.ToArray, 6, 7, cancellationTokenSource.Token)
            End If
        Else
            ' Pause cancels the token and resets the controls; workers that finish afterwards skip
            ' the progress update.
            Call CheckStopped()
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole check on a pool thread so the form stays responsive, with at most
    ''' threadNumber URLs in flight at once. IPColumnIndex 6 and ResponseColumnIndex 7 match the
    ''' column order set in the designer.
    ''' </summary>
    Sub CheckFavoritesAsync(Nodes() As DevComponents.AdvTree.Node, IPColumnIndex As Byte, ResponseColumnIndex As Byte, CancellationToken As CancellationToken)
        Dim newTask = Task.Run(Sub()
                                   Dim minWorkerThreads, minCompletionPortThreads As Integer
                                   ThreadPool.GetMinThreads(minWorkerThreads, minCompletionPortThreads)
                                   ' The pool adds threads slowly once it is past its minimum, so
                                   ' the minimum is raised by threadNumber to let all workers
                                   ' start at once, and set back when the run ends or is paused.
                                   ThreadPool.SetMinThreads(minWorkerThreads + threadNumber, minCompletionPortThreads + threadNumber)

                                   ' MaxDegreeOfParallelism caps concurrent requests at
                                   ' threadNumber, and the token lets ForEach stop handing out
                                   ' nodes once Pause cancels it.
                                   Dim parallelOptions As ParallelOptions = New ParallelOptions With {
                                        .CancellationToken = CancellationToken,
                                        .MaxDegreeOfParallelism = threadNumber
                                   }

                                   Try
                                       ' On cancellation ForEach throws
                                       ' OperationCanceledException, so the Invoke of CheckStopped
                                       ' below runs only when every node was processed; the
                                       ' Finally still restores the pool minimum either way.
                                       Parallel.ForEach(Nodes, parallelOptions,
                                                        Sub(node)
                                                            ' Controls are written on the UI thread only; the
                                                            ' request runs on this worker.
                                                            Try
                                                                ' The response cell shows str4 with dots while this
                                                                ' node's request is pending.
                                                                Invoke(Sub() node.Cells(ResponseColumnIndex).Text = str4 & "...")
                                                                Dim url As String = node.Cells(1).Text
                                                                ' timeout is the value ReadyCheck copied from the
                                                                ' options for this run.
                                                                Dim response As String = InternetConnectionCheck.IsURLAccessible(url, timeout)
                                                                Invoke(Sub() node.Cells(ResponseColumnIndex).Text = response)
                                                                ' A response equal to resource string 118 counts as
                                                                ' success: the host's IP fills the IP column and the
                                                                ' node is unchecked. Any other response styles the
                                                                ' node as critical and checks it, so after a run the
                                                                ' failed nodes are the checked ones the Delete
                                                                ' button acts on.
                                                                If response = ResourceData.StringDecoder.ReadEncodedString(118) Then
                                                                    ' HostNameToIP returns an empty string when the
                                                                    ' lookup fails, so the IP cell is then blank.
                                                                    Dim ip As String = HostNameToIP(URLToHostName(url))
                                                                    Invoke(Sub()
                                                                               node.Cells(IPColumnIndex).Text = ip
                                                                               node.Checked = False
                                                                           End Sub)
                                                                Else
                                                                    Invoke(Sub()
                                                                               SetNodeAsCriticalElementStyle(node)
                                                                               node.Checked = True
                                                                           End Sub)
                                                                End If
                                                            Catch ex As Exception
                                                            End Try

                                                            Invoke(Sub()
                                                                       ' A paused run's late workers leave the count
                                                                       ' and the bar to the next run.
                                                                       If CancellationToken.IsCancellationRequested Then Exit Sub
                                                                       ' Each worker's finish is counted here, on the UI
                                                                       ' thread, one at a time.
                                                                       Interlocked.Increment(progressValue)
                                                                       pbiStatus.Value = progressValue
                                                                       pbiStatus.Text = progressValue.ToString & "/" & Nodes.Count().ToString
                                                                   End Sub)
                                                            Application.DoEvents()
                                                        End Sub)

                                       Invoke(Sub() CheckStopped())
                                   Finally
                                       ThreadPool.SetMinThreads(minWorkerThreads, minCompletionPortThreads)
                                   End Try
                               End Sub)
    End Sub

    ''' <summary>
    ''' Sets checkRunning before the closing SetControlStatus call, so the run locks the other tab
    ''' and the editing controls; the DoEvents calls let the bar and status text paint before the
    ''' workers start.
    ''' </summary>
    Private Sub ReadyCheck(CheckedCount As Integer)
        checkRunning = True

        cancellationTokenSource = New CancellationTokenSource

        pbiStatus.Visible = True
        pbiStatus.TextVisible = True

        pbiStatus.Maximum = CheckedCount

        Application.DoEvents()

        Bar1.Refresh()

        liStatus.Text = curSelectedTabText & " " & str3 & "..."

        Application.DoEvents()

        threadNumber = FCThreadNumber

        timeout = FCTimeout
        btnxStartCheck.Text = str7
        btnxStartCheck.Tag = "Pause"
        SetControlStatus()
    End Sub

    ''' <summary>
    ''' Returns the button to Start, hides the bar and zeroes it with the progress count, and clears
    ''' checkRunning so SetControlStatus enables the controls again; called at load as well as after
    ''' each run.
    ''' </summary>
    Private Sub StopCheck()
        checkRunning = False
        btnxStartCheck.Text = str5
        btnxStartCheck.Tag = "Start"

        Application.DoEvents()

        pbiStatus.Visible = False
        pbiStatus.TextVisible = False
        pbiStatus.Text = ""
        progressValue = 0
        pbiStatus.Value = 0
        Application.DoEvents()

        SetControlStatus()
    End Sub

    ''' <summary>
    ''' Reached from Pause on the UI thread or from the worker's final Invoke. Cancel comes first so
    ''' that late workers see the token set and leave the reset bar alone; the status then reports
    ''' the visible checked nodes, which after a run include each node the run checked.
    ''' </summary>
    Private Sub CheckStopped()
        cancellationTokenSource.Cancel()

        StopCheck()

        Dim CheckedCount As String = GetCheckedVisibleNodeCount(currentAdvTree.Nodes).ToString

        liStatus.Text = curSelectedTabText & " " & str8 & " " & CheckedCount & "."
        Application.DoEvents()
    End Sub

    Private Function HostNameToIP(hostName As String) As String
        Dim ip As String
        Try
            ' Resolves through DNS and returns the first address in the list; any failure gives an
            ' empty string.
            ip = System.Net.Dns.GetHostEntry(hostName).AddressList(0).ToString()
            Return ip
        Catch ex As Exception
        End Try

        Return ""
    End Function

    ' Extract HostName from url, support http and https url.
    Private Function URLToHostName(URL As String) As String
        Dim HostName As String = ""

        Try
            HostName = URL.Remove(0, URL.IndexOf("://") + 3)
            HostName = HostName.Substring(0, HostName.IndexOf("/"))
            ' A port is not part of the host name the IP lookup takes.
            HostName = HostName.Split(":"c)(0)
        Catch ex As Exception
        End Try

        Return HostName
    End Function

    ''' <summary>
    ''' Both tabs ask the same Yes/No question, and only Yes calls that tab's RemoveCheckedItems.
    ''' </summary>
    Private Sub btnXDelete_Click(sender As Object, e As EventArgs) Handles btnxDelete.Click
        If SuperTabControl1.SelectedTab Is stiEdgeChromium Then

            If MessageBox.Show(str16 & " " & str1, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                o_EdgeJsonBookmarks.RemoveCheckedItems()
            End If
        ElseIf SuperTabControl1.SelectedTab Is stiChrome Then
            If MessageBox.Show(str16 & " " & str1, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                o_ChromeJsonBookmarks.RemoveCheckedItems()
            End If
        End If
    End Sub

    ''' <summary>
    ''' checkingAll stays True while every node is set, so AfterCheck skips its per-node
    ''' SetControlStatus and the counts are taken once at the end.
    ''' </summary>
    Private Sub cbSelectAll_Click(sender As Object, e As EventArgs) Handles cbSelectAll.Click
        checkingAll = True
        SetAllNodesChecked(currentAdvTree.Nodes, cbSelectAll.Checked)
        SetControlStatus()
        checkingAll = False
    End Sub

    Private Sub atBookmarks_AfterCheck(sender As Object, e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles atChromeBookmarks.AfterCheck, atEdgeBookmarks.AfterCheck
        If checkingAll = True Then
            Exit Sub
        End If

        SetControlStatus()
    End Sub

    Private Sub atBookmarks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles atChromeBookmarks.SelectedIndexChanged, atEdgeBookmarks.SelectedIndexChanged
        SetControlStatus()
    End Sub

    ''' <summary>
    ''' Also called by hand at the end of loading with Nothing arguments, which is why it reads
    ''' SuperTabControl1 rather than the event args. It points currentAdvTree at the selected tab's
    ''' tree and shows that tab's node-list count.
    ''' </summary>
    Private Sub SuperTabControl1_SelectedTabChanged(sender As Object, e As DevComponents.DotNetBar.SuperTabStripSelectedTabChangedEventArgs) Handles SuperTabControl1.SelectedTabChanged
        If initFinished = False Then
            Exit Sub
        End If

        curSelectedTabText = SuperTabControl1.SelectedTab.Text

        If SuperTabControl1.SelectedTab Is stiEdgeChromium Then
            currentAdvTree = atEdgeBookmarks
            liStatus.Text = curSelectedTabText & " " & str2 & " " & listCheckedNodesEdge.Count.ToString
        ElseIf SuperTabControl1.SelectedTab Is stiChrome Then
            currentAdvTree = atChromeBookmarks
            liStatus.Text = curSelectedTabText & " " & str2 & " " & listCheckedNodesChrome.Count.ToString
        End If

        SetControlStatus()

    End Sub

    Private Sub tbxFind_ButtonCustomClick(sender As Object, e As EventArgs) Handles tbxFind.ButtonCustomClick
        ' Searches columns 0 and 1 of the current tree.
        Call SearchAdvTree(currentAdvTree, tbxFind, {0, 1}, True, Nothing, Nothing, 2, 100)
    End Sub

    Private Sub tbxFind_TextChanged(sender As Object, e As EventArgs) Handles tbxFind.TextChanged
        Call ResetSearch(tbxFind)
    End Sub

    Private Sub tbxFind_KeyUp(sender As Object, e As KeyEventArgs) Handles tbxFind.KeyUp
        ' Enter runs the same search as the text box's button.
        If e.KeyCode = Keys.Enter Then
            Call tbxFind_ButtonCustomClick(Nothing, Nothing)
        End If
    End Sub

    Private Sub sbToggle_Click(sender As Object, e As EventArgs) Handles sbToggle.Click
        ' Collapse means the tree is collapsed, so this click expands it and shows the
        ' MenuVertical symbol; the other branch does the reverse.
        If sbToggle.Tag.ToString = "Collapse" Then
            sbToggle.Tag = "Expand"
            currentAdvTree.ExpandAll()
            sbToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
            sbToggle.Symbol = ChrW(Symbol.Material.MenuVertical)
        Else
            sbToggle.Tag = "Collapse"
            currentAdvTree.CollapseAll()
            sbToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
            sbToggle.Symbol = ChrW(Symbol.Material.MenuDown)
        End If
    End Sub

    ''' <summary>
    ''' Works out each control's Enabled state from checkRunning and the current tree; the count
    ''' helpers walk the node collections, and it is called after each check, selection, tab or run
    ''' change.
    ''' </summary>
    Private Sub SetControlStatus()
        Dim NodeCount As Integer = currentAdvTree.Nodes.Count
        Dim VisibleNodeCount As Integer = GetVisibleNodeCount(currentAdvTree.Nodes)
        Dim VisibleCheckedNodeCount As Integer = GetCheckedVisibleNodeCount(currentAdvTree.Nodes)
        Dim VisibleSelectedNodeCount As Integer = GetVisibleSelectedNodeCount(currentAdvTree.SelectedNodes)

        ' The find timer interval grows by 100 ms per thousand top-level nodes, with CInt rounding
        ' half to even: 400 nodes give (0+1)*100 = 100, 2500 give 2.5 rounded to 2 and so 300, and
        ' 3500 give 3.5 rounded to 4 and so 500.
        TimerFindText.Interval = (CInt(NodeCount / 1000) + 1) * 100

        ' During a run btnxStartCheck is left enabled so it can pause, and the other tab is
        ' disabled so currentAdvTree cannot change under the workers.
        If checkRunning Then

            If SuperTabControl1.SelectedTab Is stiEdgeChromium Then
                stiChrome.Enabled = False
            ElseIf SuperTabControl1.SelectedTab Is stiChrome Then
                stiEdgeChromium.Enabled = False
            End If

            btnxOptions.Enabled = False
            btnxDelete.Enabled = False

            tbxFind.Enabled = False

            btnxOpen.Enabled = False

            sbToggle.Enabled = False
            cbSelectAll.Enabled = False
            tbxFind.Enabled = False
            Exit Sub
        End If

        stiEdgeChromium.Enabled = True
        stiChrome.Enabled = True
        sbToggle.Enabled = True
        cbSelectAll.Enabled = True
        tbxFind.Enabled = True
        btnxOptions.Enabled = True

        ' With no visible nodes, start, open, delete and find are all off; otherwise Open needs a
        ' visible selection and Delete needs a visible checked node.
        If VisibleNodeCount > 0 Then
            btnxStartCheck.Enabled = True
            tbxFind.Enabled = True

            If VisibleSelectedNodeCount > 0 Then
                btnxOpen.Enabled = True
            Else
                btnxOpen.Enabled = False
            End If

            If VisibleCheckedNodeCount > 0 Then
                btnxDelete.Enabled = True
            Else
                btnxDelete.Enabled = False
            End If
        Else
            btnxDelete.Enabled = False
            btnxOpen.Enabled = False
            btnxStartCheck.Enabled = False
            tbxFind.Enabled = False
        End If
    End Sub

End Class
