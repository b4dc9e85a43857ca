' A window that lists the entries of one chosen Windows event log, grouped by event ID and
' filtered by level and date range. Loading fills the log, date-range and level pickers, then
' clicks OK once so a first query runs before initFinished is set. Each OK click passes through
' GetEventsAndGroup: GetAllEventsByLogName reads every record into EventInfo objects, GroupEvent
' turns them into one parent node per ID with matching events as children, and the status bar gets
' the total and shown counts. A search box filters the tree after typing pauses, and each event
' row has a link that searches its description online.
Imports W11MPCL
Imports W11MPCL.FormSetting
Imports W11MPCL.MultiLanguage
Imports W11MPCL.MyClsIcon
Imports W11MPCL.FindSearchEngine
Imports W11MPCL.SetAdvTree
Imports DevComponents.AdvTree
Imports System.Diagnostics.Eventing.Reader
Imports PresentationControls

Public Class frmMain
    ''' <summary>
    ''' Machine whose logs are listed when the form loads.
    ''' </summary>
    Dim machineName As String = Environment.MachineName
    ''' <summary>
    ''' Stays False until loading ends, so resize, move and date-range handlers ignore the events
    ''' that loading itself raises.
    ''' </summary>
    Dim initFinished As Boolean

    ''' <summary>
    ''' Loaded once at 16 pixels and shared by every event row of the matching level in GroupEvent.
    ''' </summary>
    Dim imgCritical As Image = GetSystemImageresDLLImageByDPI(100, 16)
    Dim imgError As Image = GetSystemImageresDLLImageByDPI(93, 16)
    Dim imgWarning As Image = GetSystemImageresDLLImageByDPI(79, 16)
    Dim imgInformation As Image = GetSystemImageresDLLImageByDPI(76, 16)

    ''' <summary>
    ''' English texts, replaced by MultiLanguage when the language is not English.
    ''' </summary>
    Dim str1 As String = "Event Log Query Conditions"
    Dim str2 As String = "All"
    ''' <summary>
    ''' The &amp; is a placeholder for the day count, filled in when the date-range list is built.
    ''' </summary>
    Dim str3 As String = "Last & days"
    Dim str4 As String = "Custom"
    Dim str5 As String = "Critical"
    Dim str6 As String = "Error"
    Dim str7 As String = "Warning"
    Dim str8 As String = "Information"
    Dim str9 As String = "Search Online"
    Dim str10 As String = "The start time cannot be later than the end time."
    ''' <summary>
    ''' The &amp; is a placeholder for the log's display name in the status bar.
    ''' </summary>
    Dim str11 As String = "Events in &:"
    Dim str12 As String = "Shown:"
    Dim str13 As String = "Windows Event Viewer"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        MultiLanguage()

        Me.Text = appTitle & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        ' Any failed start-up check ends the whole process at once, before any control is set up.
        If DetectWindowsVersion.WindowsVersionOK = False OrElse
            InstanceRunning.InstanceRunning = True OrElse
            RegisterPWDOK.RegisteredAndPasswordOK(Me) = False Then

            End
        End If

        SetControlProperty()

        ' Column 1 holds the creation time, so rows sort newest first; DeepSort applies the sort
        ' to child rows as well.
        AdvTreeDateColumnSorter.SortDateColumn(atEventLog, 1, True, DevComponents.AdvTree.eSortDirection.Descending)
        atEventLog.DeepSort = True
        epQueryConditions.Expanded = False

        epQueryConditions.TitleText = str1
        ' Each entry is written as display name=log name, so the later SelectedValue of "System"
        ' picks the log by its log name.
        Dim logs As EventLog() = EventLog.GetEventLogs(machineName)

        Dim alist As New ArrayList()

        For Each log As System.Diagnostics.EventLog In logs
            alist.Add(log.LogDisplayName & "=" & log.Log)
            ComboBoxSetting.AddDataToComboBox(cbLogName, alist)
        Next
        cbLogName.SelectedValue = "System"

        ' The number after = is the day count GroupEvent reads: 0 means no date limit, -1 means
        ' the custom start and end pickers, and any other value is a count of days back from
        ' today.
        alist = New ArrayList()
        alist.Add(str2 & "=0")
        alist.Add(str3.Replace("&", "3") & "=3")
        alist.Add(str3.Replace("&", "7") & "=7")
        alist.Add(str3.Replace("&", "30") & "=30")
        alist.Add(str3.Replace("&", "110") & "=110")
        alist.Add(str3.Replace("&", "365") & "=365")
        alist.Add(str4 & "=-1")
        ComboBoxSetting.AddDataToComboBox(cbDateRange, alist)
        cbDateRange.SelectedValue = "110"

        cbcbLevel.CheckBoxProperties.AutoEllipsis = True
        ' Each level's tag is its event level number, which GroupEvent matches against the
        ' record's level.
        AddCheckBoxComboBoxItem(cbcbLevel, str5, 1, True)
        AddCheckBoxComboBoxItem(cbcbLevel, str6, 2, True)
        AddCheckBoxComboBoxItem(cbcbLevel, str7, 3, False)
        AddCheckBoxComboBoxItem(cbcbLevel, str8, 4, False)

        ' Runs the first query with the default choices: the System log, the last 110 days,
        ' Critical and Error only.
        btnxOK.PerformClick()

        Me.Opacity = 100
        initFinished = True
    End Sub

    Private Sub MultiLanguage()
        ' English texts are left as declared; only other languages replace the captions and
        ' strings.
        If currentLanguage <> LanguageType.English.ToString Then
            appTitle = AssemblyTitleUpdateLangText(3078)

            ComponentUpdateLangText(PanelEx1, 3077)
            ComponentUpdateLangText(gbEventInformation, 3082)
            ComponentUpdateLangText(lblName, 6)
            ComponentUpdateLangText(lblLevel, 3079)
            ComponentUpdateLangText(lblCreationDate, 1498)
            ComponentUpdateLangText(lblStartTime, 411)
            ComponentUpdateLangText(lblEndTime, 2700)
            ComponentUpdateLangText(btnxOK, 53)
            ComponentUpdateLangText(chID, 3081)
            ComponentUpdateLangText(chCreationTime, 2338)
            ComponentUpdateLangText(chLevelDisplayName, 3079)
            ComponentUpdateLangText(chProviderName, 3080)
            ComponentUpdateLangText(chFormatDescription, 2401)

            StringUpdateLangText(str1, 372)
            StringUpdateLangText(str2, 3072)
            StringUpdateLangText(str3, 3073)
            StringUpdateLangText(str4, 3074)
            StringUpdateLangText(str5, 445)
            StringUpdateLangText(str6, 1096)
            StringUpdateLangText(str7, 3075)
            StringUpdateLangText(str8, 410)
            StringUpdateLangText(str9, 402)
            StringUpdateLangText(str10, 3076)
            StringUpdateLangText(str11, 3083)
            StringUpdateLangText(str12, 3084)

            StringUpdateLangText(str13, 3078)
            ' A leading & makes the first letter of the button text its keyboard shortcut.
            str13 = "&" & str13
            btnxWindowsEventViewer.Text = str13
        End If
    End Sub

    Private Sub SetControlProperty()
        SetFormAllControlsFontSize(Me)

        SetWindowStatus(Me, configKeyName)
        SetAdvTreeExpandButtonImages(atEventLog)
        SetAdvTreeColumnWidth(atEventLog)
        SetAdvTreeNodeSpacing(atEventLog)
        SetExpandablePanelButtonImages(epQueryConditions)
        SetExpandablePanelWidth(epQueryConditions)
        biToggle.Tag = ""
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Columns are sized to content only after loading, only when rows exist and only when the
        ' window is maximized.
        If initFinished = True AndAlso atEventLog.Nodes.Count > 0 AndAlso Me.WindowState = FormWindowState.Maximized Then
            For Each columnHeader1 As DevComponents.AdvTree.ColumnHeader In atEventLog.Columns
                If columnHeader1.Visible = True Then
                    columnHeader1.AutoSize()
                End If
            Next
        End If
    End Sub

    Private Sub frmMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged, Me.LocationChanged
        If initFinished Then
            ' Saves size and position under configKeyName so SetWindowStatus can restore them on
            ' the next start.
            WriteWindowStatus(Me, configKeyName)
        End If
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The process is ended outright after exiting the message loop.
        Application.Exit()
        Application.DoEvents()
        End
    End Sub

    Private Sub GetEventsAndGroup()
        ' DoEvents lets the progress window paint before the reading below, which runs on the UI
        ' thread and holds the window until it ends.
        Dim frmInitializing As New frmInitializing
        frmInitializing.Show(Me)
        Application.DoEvents()

        Dim ListEventInfo As List(Of EventInfo)
        ListEventInfo = GetAllEventsByLogName(cbLogName.SelectedValue)

        ' The placeholder takes the log's display name, for example "Events in System: 1234".
        liStatus.Text = str11.Replace("&", cbLogName.Text) & " " & ListEventInfo.Count
        Dim IncludedLevels As String = ""
        ' Joins the tags of the checked levels with "||"; with the default checks this yields
        ' "1||2".
        For Each cbcbItem As Object In cbcbLevel.CheckBoxItems
            If cbcbItem.Checked = True Then
                Select Case True
                    Case IncludedLevels = ""
                        IncludedLevels = cbcbItem.Tag
                    Case Else
                        IncludedLevels = IncludedLevels & "||" & cbcbItem.Tag
                End Select
            End If
        Next

        GroupEvent(ListEventInfo, IncludedLevels, CInt(cbDateRange.SelectedValue))

        Dim shownCount As Integer = 0
        ' After GroupEvent every parent node has children, so this sums the events that passed the
        ' filters; a node without children counts as one.
        For Each atNode As Node In atEventLog.Nodes
            If atNode.HasChildNodes = True Then
                shownCount = shownCount + atNode.Nodes.Count
            Else
                shownCount = shownCount + 1
            End If
        Next
        liStatus.Text = liStatus.Text & "   |   " & str12 & " " & shownCount
        frmInitializing.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reads the whole log from start to end and returns one EventInfo per readable record.
    ''' </summary>
    Private Function GetAllEventsByLogName(ByVal LogName As String) As List(Of EventInfo)
        Dim eventLogQuery As New EventLogQuery(LogName, System.Diagnostics.Eventing.Reader.PathType.LogName)
        Dim eventLogReader As New EventLogReader(eventLogQuery)
        Dim ListEventInfo As New List(Of EventInfo)

        Dim eventRecord As EventRecord = eventLogReader.ReadEvent()
        While eventRecord IsNot Nothing
            Try
                ' A record whose Level or TimeCreated has no value throws on .Value, and the empty
                ' Catch then skips that record.
                Dim myEventInfo As New EventInfo(eventRecord.Id, eventRecord.Level.Value, eventRecord.LevelDisplayName, eventRecord.ProviderName, eventRecord.TimeCreated.Value, eventRecord.FormatDescription())
                ListEventInfo.Add(myEventInfo)
            Catch ex As Exception
            End Try
            ' Each record is disposed after its fields have been copied out, and the reader is
            ' disposed once no record is left.
            eventRecord.Dispose()
            eventRecord = eventLogReader.ReadEvent()
        End While
        eventLogReader.Dispose()
        Return ListEventInfo
    End Function

    ''' <summary>
    ''' Builds the tree from the read events: one parent per event ID, with a child for each event
    ''' that passes the date and level filters.
    ''' </summary>
    Private Sub GroupEvent(ListEventInfo As List(Of EventInfo), IncludedLevels As String, ShowDays As Integer)
        atEventLog.Nodes.Clear()
        Application.DoEvents()

        ' Groups in the order each ID first appears in the list; the tree sort then reorders the
        ' rows.
        Dim eventGroups As IEnumerable(Of IGrouping(Of String, EventInfo)) = ListEventInfo.GroupBy(Function(n) n._ID)

        For Each eventGroup As IGrouping(Of String, EventInfo) In eventGroups
            Dim myAtNode As New Node(eventGroup.Key)
            ' Five empty cells line the parent row up with the five data columns of its children.
            myAtNode.Cells.Add(New Cell(""))
            myAtNode.Cells.Add(New Cell(""))
            myAtNode.Cells.Add(New Cell(""))
            myAtNode.Cells.Add(New Cell(""))
            myAtNode.Cells.Add(New Cell(""))
            myAtNode.Image = ResizeIconByDPI(Me.Icon, 18, 18).ToBitmap
            SetAdvTreeNodeHeight(myAtNode)
            atEventLog.Nodes.Add(myAtNode)

            For Each eventInfoitem As EventInfo In eventGroup
                Dim eventTime As DateTime = eventInfoitem._TimeCreated
                Dim timeIsSelected As Boolean = False

                ' For a positive range, the days from the event's date to today must not exceed
                ' ShowDays: with 3, an event two days old gives 2 ≤ 3 and is kept, while one four
                ' days old is dropped.
                If ShowDays = 0 OrElse (ShowDays > 0 AndAlso Now.Date.Subtract(eventTime.Date) <= TimeSpan.FromDays(ShowDays)) Then
                    timeIsSelected = True
                ElseIf ShowDays = -1 AndAlso eventTime.Date >= dtpStartTime.Value.Date AndAlso eventTime.Date <= dtpEndTime.Value.Date Then
                    timeIsSelected = True
                End If

                If timeIsSelected = True Then
                    ' A substring test against the joined tags: with "1||2", levels 1 and 2 match
                    ' and levels 3 and 4 do not.
                    If IncludedLevels.Contains(eventInfoitem._Level) Then
                        Dim myAtSubNode As New Node(eventInfoitem._ID)
                        myAtSubNode.Cells.Add(New Cell(eventInfoitem._TimeCreated.ToLocalTime.ToString))
                        myAtSubNode.Cells.Add(New Cell(eventInfoitem._LevelDisplayName))
                        myAtSubNode.Cells.Add(New Cell(eventInfoitem._ProviderName))
                        myAtSubNode.Cells.Add(New Cell(eventInfoitem._FormatDescription))
                        ' Last cell is a markup link; clicking it raises MarkupLinkClick, which
                        ' searches with the row's description cell.
                        myAtSubNode.Cells.Add(New Cell("<font color=""#0000FF""><u><a href=""" & myAtSubNode.Name & """>" & str9 & "</a></u></Font>"))
                        Select Case eventInfoitem._Level
                            Case 1
                                myAtSubNode.Image = imgCritical
                            Case 2
                                myAtSubNode.Image = imgError
                            Case 3
                                myAtSubNode.Image = imgWarning
                            Case 4
                                myAtSubNode.Image = imgInformation
                        End Select
                        SetAdvTreeNodeHeight(myAtSubNode)
                        myAtNode.Nodes.Add(myAtSubNode)
                    End If
                End If
            Next

            ' Drops IDs whose events were all filtered out, so the tree only shows groups with at
            ' least one row.
            If myAtNode.HasChildNodes = False Then
                myAtNode.Remove()
            End If
        Next
    End Sub

    Private Sub cbDateRange_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDateRange.SelectedIndexChanged
        If initFinished = True Then
            ' The start and end pickers take input only while the Custom entry (-1) is chosen.
            If cbDateRange.SelectedValue = "-1" Then
                dtpStartTime.Enabled = True
                dtpEndTime.Enabled = True
            Else
                dtpStartTime.Enabled = False
                dtpEndTime.Enabled = False
            End If
        End If
    End Sub

    Private Sub btnxOK_Click(sender As Object, e As EventArgs) Handles btnxOK.Click
        ' A custom range that starts after it ends shows a five-second toast and keeps the current
        ' rows.
        If cbDateRange.SelectedValue = -1 AndAlso
            dtpStartTime.Value.Date > dtpEndTime.Value.Date Then

            ShowHelpTip.ToastNotification(Me, str10, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
            Exit Sub
        End If

        atEventLog.Nodes.Clear()
        Application.DoEvents()

        GetEventsAndGroup()
        ' Collapses the conditions panel and resets the expand/collapse button symbol after each
        ' query.
        epQueryConditions.Expanded = False
        SetButtonItemTextSymbolSize(biToggle, False, "", "", DevComponents.DotNetBar.eSymbolSet.Segoe_MDL2_Assets, "")
    End Sub

    Private Sub atEventLog_Click(sender As Object, e As EventArgs) Handles atEventLog.Click
        epQueryConditions.Expanded = False
    End Sub

    Private Sub atEventLog_MarkupLinkClick(sender As Object, e As DevComponents.AdvTree.MarkupLinkClickEventArgs) Handles atEventLog.MarkupLinkClick
        ' Cell 4 of the row holding the link is the event description, which is the text handed to
        ' the search.
        FindByGoogle(CType(sender.Parent, Node).Cells(4).Text)
    End Sub

    Private Sub biToggle_Click(sender As Object, e As EventArgs) Handles biToggle.Click
        ' The branch follows biToggle.Tag, which SetControlProperty sets to empty text, so a click
        ' with that Tag expands all groups.
        If biToggle.Tag.ToString = "" Then
            atEventLog.ExpandAll()
            SetButtonItemTextSymbolSize(biToggle, False, "c", "", DevComponents.DotNetBar.eSymbolSet.Segoe_MDL2_Assets, "")
        Else
            atEventLog.CollapseAll()
            SetButtonItemTextSymbolSize(biToggle, False, "", "", DevComponents.DotNetBar.eSymbolSet.Segoe_MDL2_Assets, "")
        End If
    End Sub

    Private Sub btnxWindowsEventViewer_Click(sender As Object, e As EventArgs) Handles btnxWindowsEventViewer.Click
        Try
            Dim eventViewerProcess As New Process
            ' Opens the system Event Viewer console; WaitForExit holds this window until it is
            ' closed, and a launch failure shows its message.
            eventViewerProcess.StartInfo.FileName = Environment.SystemDirectory & "\eventvwr.msc"
            eventViewerProcess.Start()
            eventViewerProcess.WaitForExit()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub epQueryConditions_ExpandedChanged(sender As Object, e As DevComponents.DotNetBar.ExpandedChangeEventArgs) Handles epQueryConditions.ExpandedChanged
        If epQueryConditions.Expanded = True Then
            ' Repositions the Event Viewer button only when the panel opens.
            ControlLocationToEndBorder(btnxWindowsEventViewer, PanelLeft, 6)
        End If
    End Sub

    ''' <summary>
    ''' Looks the new item up again by its title, so titles must be distinct for the Tag and check
    ''' state to land on the right item.
    ''' </summary>
    Private Sub AddCheckBoxComboBoxItem(TargetComboBox As CheckBoxComboBox, ItemTitle As String, Tag As String, Checked As Boolean)
        With TargetComboBox
            .Items.Add(ItemTitle)
            .CheckBoxItems(ItemTitle).Tag = Tag
            .CheckBoxItems(ItemTitle).Checked = Checked
        End With
    End Sub

    Private Sub cbcbLevel_Click(sender As Object, e As EventArgs) Handles cbcbLevel.Click
        Try
            CType(sender, CheckBoxComboBox).Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tbxFind_TextChanged(sender As Object, e As EventArgs) Handles tbxFind.TextChanged
        ' Every keystroke restarts the timer, so the search runs once, after typing pauses for one
        ' timer interval.
        TimerFindText.Stop()
        Application.DoEvents()
        TimerFindText.Start()
    End Sub

    Private Sub TimerFindText_Tick(sender As Object, e As EventArgs) Handles TimerFindText.Tick
        TimerFindText.Stop()

        ' The search result text is shown on the find box's custom button.
        tbxFind.ButtonCustom.Text = SearchAdvTree(atEventLog, tbxFind.Text)
    End Sub

End Class
