' Shows a live tree of hardware sensors read through OpenHardwareMonitor's Computer object. The
' tree has a root node for the computer, one node per device (mainboard sub-devices sit beneath
' the mainboard), one group node per sensor type, and sensor rows holding current and maximum
' values. Load translates the display strings, builds the tree once through GetAllHardwareSensor
' and AddSensor, restores the saved expansion state and then starts Timer1. Each tick re-reads
' every sensor into dicSensorValues and writes the values back into nodes found by identifier,
' using a format string kept in a hidden cell, and may raise one high-temperature toast. Once
' initFinished is set, window placement and expanded nodes are saved as they change, and
' minimizing can hide the form into the tray icon.
Imports System.Environment
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports HardwareMonitor.Module_Config
Imports HardwareMonitor.Module_Main
Imports OpenHardwareMonitor.Hardware
Imports W11MPCL.ShowHelpTip

Public Class frmMain

    ''' <summary>
    ''' Filled anew by GetNewSensorValue on each tick: each sensor identifier string maps to a
    ''' two-item list of the sensor's current value and its maximum, which Timer1_Tick reads as
    ''' items 0 and 1.
    ''' </summary>
    Private ReadOnly dicSensorValues As New Dictionary(Of String, ArrayList)

    ''' <summary>
    ''' Opened in GetAllHardwareSensor and closed in frmMain_FormClosed. Both the tree build and
    ''' every refresh walk its Hardware collection.
    ''' </summary>
    Private ReadOnly thisComputer As New Computer
    ''' <summary>
    ''' Set only at the end of frmMain_Load. Until then the resize, move and expand/collapse
    ''' handlers do nothing, so building the tree and restoring its expansion state write no window
    ''' status and no expanded node list.
    ''' </summary>
    Private initFinished As Boolean

    ''' <summary>
    ''' Size passed to every icon lookup for tree nodes.
    ''' </summary>
    Private iconSize As Short = 16

    ''' <summary>
    ''' The fields str1 to str36 hold English display texts. MultiLanguage may replace them, and
    ''' TranslateText, the high-temperature message and the machine name fallback read them.
    ''' </summary>
    Private str1 As String = "Load"
    Private str2 As String = "CPU Core"
    Private str3 As String = "CPU Cores"
    Private str4 As String = "CPU Total"
    Private str5 As String = "Temperature"
    Private str6 As String = "Clock"
    Private str7 As String = "Bus Speed"
    Private str8 As String = "Power"
    Private str9 As String = "CPU Package"
    Private str10 As String = "CPU Graphics"
    Private str11 As String = "Used Space"
    Private str12 As String = "Generic Hard Disk"
    Private str13 As String = "Generic Memory"
    Private str14 As String = "Data"
    Private str15 As String = "Memory"
    Private str16 As String = "Used Memory"
    Private str17 As String = "Available Memory"
    Private str18 As String = "GPU Core"
    Private str19 As String = "Control"
    Private str20 As String = "GPU Fan"
    Private str21 As String = "GPU Memory"
    Private str22 As String = "Voltage"
    Private str23 As String = "Fan Control"
    Private str24 As String = "VBat"
    Private str25 As String = "Fan"
    Private str26 As String = "GPU Memory Controller"
    Private str27 As String = "GPU Video Engine"
    Private str28 As String = "SmallData"
    Private str29 As String = "GPU Memory Total"
    Private str30 As String = "GPU Memory Used"
    Private str31 As String = "GPU Memory Free"
    Private str32 As String = "GPU Shader"
    Private str33 As String = "Standby"
    Private str34 As String = "This PC"
    Private str35 As String = "Hardware"
    Private str36 As String = "Mainboard"

    ''' <summary>
    ''' Order matters here. MultiLanguage runs before the title is built from appTitle and before
    ''' the tree is built, so TranslateText sees the replaced strings. The tree must exist before
    ''' saved node IDs can be looked up in it.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim frmInitializing As Form = Nothing

        ' A splash form is shown only on a normal start, and DoEvents lets it paint before the
        ' slow work below. A start by task skips the splash and ends minimized instead.
        If Not blnStartByTask Then
            frmInitializing = New W11MPCL.frmInitializing
            frmInitializing.Show(Me)
            Application.DoEvents()
        End If

        MultiLanguage()
        Text = appTitle & " v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        ' End stops the program at once if any of the three checks fails: the Windows version
        ' check, another instance already running, or the registration and password check.
        If Not W11MPCL.DetectWindowsVersion.WindowsVersionOK OrElse W11MPCL.InstanceRunning.InstanceRunning() OrElse Not W11MPCL.RegisterPWDOK.RegisteredAndPasswordOK(Me) Then
            End
        End If

        SetControlProperty()

        ' The identifier and format columns stay hidden. They only carry the data that Timer1_Tick
        ' reads back from each node.
        chID.Visible = False
        chFormat.Visible = False
        Call GetAllHardwareSensor()

        ' Nothing means there is no saved state, so the whole tree is expanded. Otherwise each
        ' saved data key is looked up and that node is expanded; keys no longer in the tree are
        ' skipped.
        Dim NodeIDs As List(Of String) = GetAllExpandedNodeIDs()
        If NodeIDs Is Nothing Then
            atHardwareMonitor.ExpandAll()
        Else
            For Each NodeID As String In NodeIDs
                Dim SubNode As Node = atHardwareMonitor.FindNodeByDataKey(NodeID)
                If Not SubNode Is Nothing Then
                    SubNode.Expand()
                End If
                Application.DoEvents()
            Next
        End If

        ' The tag names the action of the next sbToggle click, so the first click collapses the
        ' tree.
        sbToggle.Tag = "collapse"

        Try
            ' The tray tooltip takes the title up to any opening parenthesis. If setting it
            ' throws, the tooltip is left unchanged.
            NotifyIcon1.Text = Text.Split("(")(0).Trim
        Catch ex As Exception
        End Try

        ' frmInitializing is set only on a normal start, which is exactly the case in which it is
        ' closed here.
        If blnStartByTask Then
            WindowState = FormWindowState.Minimized
        Else
            frmInitializing.Close()
        End If

        ' Form opacity runs from 0 to 1, so this shows the form fully opaque.
        Opacity = 100
        initFinished = True
    End Sub

    ''' <summary>
    ''' Runs only when the current language is not the base language type; otherwise the controls
    ''' and str fields keep their designer and English defaults. appTitle is replaced first because
    ''' frmMain_Load builds the window title from it right after this call.
    ''' </summary>
    Private Sub MultiLanguage()
        If W11MPCL.MultiLanguage.CurrentLanguage <> W11MPCL.MultiLanguage.LanguageType.基本.ToString Then
            appTitle = W11MPCL.MultiLanguage.AssemblyTitleUpdateLangText(1399)

            W11MPCL.MultiLanguage.ComponentUpdateLangText(chSensor, 1041) 'Sensor
            W11MPCL.MultiLanguage.ComponentUpdateLangText(chCurrent, 2880) 'Current
            W11MPCL.MultiLanguage.ComponentUpdateLangText(chMaximum, 1537) 'Max
            W11MPCL.MultiLanguage.ComponentUpdateLangText(btnXOptions, 136) 'Options
            W11MPCL.MultiLanguage.ComponentUpdateLangText(btnXClose, 5) 'Close
            W11MPCL.MultiLanguage.ComponentUpdateLangText(mniShow, 1613) 'Show
            W11MPCL.MultiLanguage.ComponentUpdateLangText(mniClose, 5) 'Close

            W11MPCL.MultiLanguage.StringUpdateLangText(str1, 1042) 'Load
            W11MPCL.MultiLanguage.StringUpdateLangText(str2, 1043) 'CPU Core
            W11MPCL.MultiLanguage.StringUpdateLangText(str3, 1044) 'CPU Cores
            W11MPCL.MultiLanguage.StringUpdateLangText(str4, 2891) 'CPU Total
            W11MPCL.MultiLanguage.StringUpdateLangText(str5, 2872) 'Temperature
            W11MPCL.MultiLanguage.StringUpdateLangText(str6, 2892) 'Clock
            W11MPCL.MultiLanguage.StringUpdateLangText(str7, 2893) 'Bus Speed
            W11MPCL.MultiLanguage.StringUpdateLangText(str8, 2894) 'Power
            W11MPCL.MultiLanguage.StringUpdateLangText(str9, 2895) 'CPU Package
            W11MPCL.MultiLanguage.StringUpdateLangText(str10, 2896) 'CPU Graphics
            W11MPCL.MultiLanguage.StringUpdateLangText(str11, 2897) 'Used Space
            W11MPCL.MultiLanguage.StringUpdateLangText(str12, 2898) 'Generic Hard Disk
            W11MPCL.MultiLanguage.StringUpdateLangText(str13, 2899) 'Generic Memory
            W11MPCL.MultiLanguage.StringUpdateLangText(str14, 2900) 'Data
            W11MPCL.MultiLanguage.StringUpdateLangText(str15, 374) 'Memory
            W11MPCL.MultiLanguage.StringUpdateLangText(str16, 2901) 'Used Memory
            W11MPCL.MultiLanguage.StringUpdateLangText(str17, 2902) 'Available Memory
            W11MPCL.MultiLanguage.StringUpdateLangText(str18, 2903) 'GPU Core
            W11MPCL.MultiLanguage.StringUpdateLangText(str19, 2904) 'Control
            W11MPCL.MultiLanguage.StringUpdateLangText(str20, 2905) 'GPU Fan
            W11MPCL.MultiLanguage.StringUpdateLangText(str21, 2906) 'GPU Memory
            W11MPCL.MultiLanguage.StringUpdateLangText(str22, 2907) 'Voltage
            W11MPCL.MultiLanguage.StringUpdateLangText(str23, 2908) 'Fan Control
            W11MPCL.MultiLanguage.StringUpdateLangText(str24, 2909) 'VBAT
            W11MPCL.MultiLanguage.StringUpdateLangText(str25, 2910) 'Fan
            W11MPCL.MultiLanguage.StringUpdateLangText(str26, 2911) 'GPU Memory Controller
            W11MPCL.MultiLanguage.StringUpdateLangText(str27, 2912) 'GPU Video Engine
            W11MPCL.MultiLanguage.StringUpdateLangText(str28, 2913) 'SmallData
            W11MPCL.MultiLanguage.StringUpdateLangText(str29, 2914) 'GPU Memory Total
            W11MPCL.MultiLanguage.StringUpdateLangText(str30, 2915) 'GPU Memory Used
            W11MPCL.MultiLanguage.StringUpdateLangText(str31, 2916) 'GPU Memory Free
            W11MPCL.MultiLanguage.StringUpdateLangText(str32, 2917) 'GPU Shader
            W11MPCL.MultiLanguage.StringUpdateLangText(str33, 2918) 'Standby

            W11MPCL.MultiLanguage.StringUpdateLangText(str34, 1507) 'This PC
            W11MPCL.MultiLanguage.StringUpdateLangText(str35, 1054) 'str35 = Hardware
            W11MPCL.MultiLanguage.StringUpdateLangText(str36, 1055) 'str36 = Mainboard
        End If
    End Sub

    ''' <summary>
    ''' Applies shared form settings in turn: font sizes, the window status saved under
    ''' configKeyName, tree column widths, node spacing, expand button images and symbol icon
    ''' colors.
    ''' </summary>
    Private Sub SetControlProperty()
        W11MPCL.FormSetting.SetFormAllControlsFontSize(Me)
        W11MPCL.FormSetting.SetWindowStatus(Me, configKeyName)

        W11MPCL.FormSetting.SetAdvTreeColumnWidth(atHardwareMonitor)
        W11MPCL.FormSetting.SetAdvTreeNodeSpacing(atHardwareMonitor)
        W11MPCL.FormSetting.SetAdvTreeExpandButtonImages(atHardwareMonitor)

        'Icon
        W11MPCL.SetDotNetBar.SetSymbolIconColor(Me)
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If initFinished Then
            ' With MinToTray on, minimizing hides the form into the tray. ShowInTaskbar re-creates the
            ' window, so it is set before Hide; a Manual start position keeps the new window in place.
            If MinToTray AndAlso WindowState = FormWindowState.Minimized Then
                NotifyIcon1.Visible = True
                StartPosition = FormStartPosition.Manual
                ShowInTaskbar = False
                Hide()
            End If

            ' On maximize each visible column is auto-sized, while the hidden identifier and
            ' format columns are left as they are.
            If WindowState = FormWindowState.Maximized Then
                For Each AdvTreeColumn As DevComponents.AdvTree.ColumnHeader In atHardwareMonitor.Columns
                    If AdvTreeColumn.Visible Then
                        AdvTreeColumn.AutoSize()
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles both size and location changes, so window status is written on every move or resize
    ''' after loading, including minimize and maximize.
    ''' </summary>
    Private Sub frmMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged, Me.LocationChanged
        If initFinished Then
            W11MPCL.FormSetting.WriteWindowStatus(Me, configKeyName)
        End If
    End Sub

    ''' <summary>
    ''' Hides the tray icon so it does not linger, closes the hardware Computer, then ends the
    ''' process. Closing through btnXClose or mniClose ends up here.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        NotifyIcon1.Visible = False
        thisComputer.Close()
        Application.Exit()
        Application.DoEvents()
        End
    End Sub

    ''' <summary>
    ''' Builds the whole tree once: a root node for the computer, a node per hardware device, and
    ''' for each sensor a type group and a sensor row via AddSensor. Every node gets four added
    ''' cells in the same order (current, max, identifier, format), and only sensor rows fill the
    ''' first two and the fourth. Timer1 is started only after the build, so ticks find the nodes in
    ''' place.
    ''' </summary>
    Private Sub GetAllHardwareSensor()
        thisComputer.Open()

        Dim thisPC As String = ""
        ' The machine name is tried first. If it is empty or throws, the class name lookup is
        ' tried, and str34 is the last fallback.
        Try
            thisPC = Environment.MachineName
        Catch ex As Exception
        End Try

        'Step 1: Create the computer/this PC node
        If thisPC = "" Then
            thisPC = W11MPCL.GetClassInfoFromClassID.GetClassName("{20D04FE0-3AEA-1069-A2D8-08002B30309D}")
        End If

        If thisPC = "" Then
            thisPC = str34
        End If

        Dim computerNode As New Node(thisPC)
        ' Fixed data key for the root, so the saved expansion state can find it like any other
        ' node.
        Dim currentHWID As String = "thisPC"

        computerNode.Cells.Add(New Cell(""))
        computerNode.Cells.Add(New Cell(""))
        computerNode.Cells.Add(New Cell(currentHWID))
        computerNode.Cells.Add(New Cell(""))
        computerNode.DataKey = currentHWID
        W11MPCL.FormSetting.SetAdvTreeNodeHeight(computerNode)
        computerNode.Image = W11MPCL.DetectHardwares.GetDeviceImageByGUIDByDPI(W11MPCL.DetectHardwares.DeviceGUIDs.GUID_DEVCLASS_System, iconSize)
        atHardwareMonitor.Nodes.Add(computerNode)

        'Step 2: Create the hardware node
        thisComputer.MainboardEnabled = True
        thisComputer.CPUEnabled = True
        thisComputer.HDDEnabled = True
        thisComputer.FanControllerEnabled = True
        thisComputer.RAMEnabled = True
        thisComputer.GPUEnabled = True

        ' Each device is handled in its own Try. A failure shows its message and the loop moves on
        ' to the next device, keeping the nodes already added.
        For Each thisHW As IHardware In thisComputer.Hardware
            Try
                thisHW.Update()
                Dim hwID As String = thisHW.Identifier.ToString
                ' Device names go through TranslateText; the mainboard sub-hardware names below do
                ' not.
                Dim hwNode As New Node(TranslateText(thisHW.Name.Trim))

                hwNode.Cells.Add(New Cell(""))
                hwNode.Cells.Add(New Cell(""))
                hwNode.Cells.Add(New Cell(hwID))
                hwNode.Cells.Add(New Cell(""))
                ' The device identifier doubles as the data key, which AddSensor uses to find this
                ' node for the device's sensors.
                hwNode.DataKey = hwID
                W11MPCL.FormSetting.SetAdvTreeNodeHeight(hwNode)

                ' The icon is chosen by the first of these substrings found in the identifier,
                ' tested in this order. An identifier matching none of them gets no image.
                If hwID.Contains("mainboard") Then
                    hwNode.Image = W11MPCL.DetectHardwares.GetSetupapiImageByDPI(50, iconSize)
                ElseIf hwID.Contains("cpu") Then
                    hwNode.Image = W11MPCL.DetectHardwares.GetDeviceImageByGUIDByDPI(W11MPCL.DetectHardwares.DeviceGUIDs.GUID_DEVCLASS_Processor, iconSize)
                ElseIf hwID.Contains("hdd") Then
                    hwNode.Image = W11MPCL.DetectHardwares.GetDeviceImageByGUIDByDPI(W11MPCL.DetectHardwares.DeviceGUIDs.GUID_DEVCLASS_DiskDrive, iconSize)
                ElseIf hwID.Contains("ram") Then
                    hwNode.Image = W11MPCL.DetectHardwares.GetSetupapiImageByDPI(28, iconSize)
                ElseIf hwID.Contains("gpu") Then
                    hwNode.Image = W11MPCL.DetectHardwares.GetDeviceImageByGUIDByDPI(W11MPCL.DetectHardwares.DeviceGUIDs.GUID_DEVCLASS_Display, iconSize)
                ElseIf hwID.Contains("fan") Then
                    hwNode.Image = W11MPCL.MyClsIcon.GetSystemImageresDLLImageByDPI(76, iconSize)
                End If

                computerNode.Nodes.Add(hwNode)

                'Step 3: Loop all the subhardwares
                If thisHW.HardwareType = HardwareType.Mainboard Then
                    For Each thisSubHW As IHardware In thisHW.SubHardware
                        thisSubHW.Update()
                        Dim SubHWNode As New Node(thisSubHW.Name)

                        SubHWNode.Cells.Add(New Cell(""))
                        SubHWNode.Cells.Add(New Cell(""))
                        SubHWNode.Cells.Add(New Cell(thisSubHW.Identifier.ToString))
                        SubHWNode.Cells.Add(New Cell(""))
                        ' AddSensor finds this node through the sensor's Hardware identifier,
                        ' which for these sensors is the sub-hardware.
                        SubHWNode.DataKey = thisSubHW.Identifier.ToString
                        W11MPCL.FormSetting.SetAdvTreeNodeHeight(SubHWNode)
                        SubHWNode.Image = W11MPCL.DetectHardwares.GetSetupapiImageByDPI(50, iconSize)
                        hwNode.Nodes.Add(SubHWNode)

                        For Each Sen As ISensor In thisSubHW.Sensors
                            'Step 4: Create the Sensor
                            AddSensor(Sen)
                            Application.DoEvents()
                        Next

                        Application.DoEvents()
                    Next
                Else
                    For Each Sen As ISensor In thisHW.Sensors
                        'Step 4: Create the Sensor
                        AddSensor(Sen)
                        Application.DoEvents()
                    Next
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Application.DoEvents()
        Next

        ' Refreshing starts only here, after the whole tree exists.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds one sensor under its device node, first creating a type group if the device has no
    ''' group with that translated type name yet. The group's data key is the sensor identifier
    ''' without its leading empty token and its last token. For example, /intelcpu/0/load/1 splits
    ''' into '', intelcpu, 0, load and 1; i runs from 1 to 3, giving /intelcpu/0/load.
    ''' </summary>
    Private Sub AddSensor(sensor As ISensor)
        Dim SensorIdentifier As String = sensor.Identifier.ToString
        Dim SensorType As SensorType = sensor.SensorType
        Dim strSensorType As String = TranslateText(SensorType.ToString.Trim)
        Dim HWIdentifier As String = sensor.Hardware.Identifier.ToString
        ' The caller adds the device node before walking its sensors, so this lookup finds it. The
        ' loop at the end of this method reads HWNode.Nodes.
        Dim HWNode As Node = atHardwareMonitor.FindNodeByDataKey(HWIdentifier)
        Dim NodeDataKey As String = ""

        Dim Tokens As String() = SensorIdentifier.Split("/")
        For i As Integer = 1 To Tokens.Length - 2
            NodeDataKey += "/" & Tokens(i)
            Application.DoEvents()
        Next

        Dim typeNode As New Node(strSensorType)

        typeNode.Cells.Add(New Cell(""))
        typeNode.Cells.Add(New Cell(""))
        typeNode.Cells.Add(New Cell(NodeDataKey))
        typeNode.Cells.Add(New Cell(""))

        typeNode.DataKey = NodeDataKey
        W11MPCL.FormSetting.SetAdvTreeNodeHeight(typeNode)

        ' The type group icon depends on the sensor type; any type not listed here gets a default
        ' setup image.
        If sensor.SensorType = SensorType.Load Then
            typeNode.Image = W11MPCL.MyClsIcon.ExtractSpecifiedSizeImageByDPI(SystemDirectory & "\Taskmgr.exe", 32, iconSize)
        ElseIf sensor.SensorType = SensorType.Temperature Then
            typeNode.Image = W11MPCL.MyClsIcon.ExtractSpecifiedSizeImageByDPI(SystemDirectory & "\SensorsCpl.dll", 21, iconSize)
        ElseIf sensor.SensorType = SensorType.Clock Then
            typeNode.Image = W11MPCL.MyClsIcon.GetSystemImageresDLLImageByDPI(144, iconSize)
        ElseIf sensor.SensorType = SensorType.Power Then
            typeNode.Image = W11MPCL.DetectHardwares.GetDeviceImageByGUIDByDPI(W11MPCL.DetectHardwares.DeviceGUIDs.GUID_DEVCLASS_Battery, iconSize)
        ElseIf sensor.SensorType = SensorType.Voltage Then
            typeNode.Image = W11MPCL.DetectHardwares.GetSetupapiImageByDPI(43, iconSize)
        Else
            typeNode.Image = W11MPCL.DetectHardwares.GetSetupapiImageByDPI(15, iconSize)
        End If

        ' There is one group node per type name per hardware, compared without case. When the
        ' group already exists this typeNode is discarded, and the sensor joins the existing
        ' group below.
        If Not HWNode Is Nothing AndAlso Not SameNameNodeExist(HWNode, strSensorType) Then
            HWNode.Nodes.Add(typeNode)
        End If

        ' Sensor names are translated the same way as device names.
        Dim sensorNode As New Node(TranslateText(sensor.Name.Trim))

        Dim strValue As String = ""
        Dim strMax As String = ""
        Dim strFormat As String = ""

        ' A sensor with no value at this moment gets empty value, max and format cells.
        ' Timer1_Tick skips nodes whose value cell is empty, so such a row stays blank.
        If sensor.Value IsNot Nothing Then
            ' The format chosen here is stored in the node's last cell and reused on every tick.
            ' For example, a temperature of 45.27 uses {0:F1} °C and shows 45.3 °C, and a voltage
            ' of 1.2 shows 1.200 V.
            Select Case SensorType
                Case SensorType.Voltage
                    strFormat = "{0:F3} V"
                Case SensorType.Clock
                    strFormat = "{0:F0} MHz"
                Case SensorType.Temperature
                    strFormat = "{0:F1} °C"
                Case SensorType.Fan
                    strFormat = "{0:F0} RPM"
                Case SensorType.Flow
                    strFormat = "{0:f0} L/h"
                Case SensorType.Power
                    strFormat = "{0:F1} W"
                Case SensorType.Data
                    strFormat = "{0:F1} GB"
                Case SensorType.SmallData
                    strFormat = "{0:F1} MB"
                Case SensorType.Factor
                    strFormat = "{0:F3}"
                Case SensorType.Load
                    strFormat = "{0:F1} %"
                Case SensorType.Control
                    strFormat = "{0:F1} %"
                Case SensorType.Level
                    strFormat = "{0:F1} %"
                Case Else
                    strFormat = "{0:F0}"
            End Select

            strValue = String.Format(strFormat, sensor.Value)
            ' The maximum uses the same format, so both cells carry the same unit.
            strMax = String.Format(strFormat, sensor.Max)
        End If

        sensorNode.Cells.Add(New Cell(strValue))
        sensorNode.Cells.Add(New Cell(strMax))
        ' The identifier is both a hidden cell and the data key, and Timer1_Tick looks rows up by
        ' it.
        sensorNode.Cells.Add(New Cell(SensorIdentifier))
        sensorNode.Cells.Add(New Cell(strFormat))

        sensorNode.DataKey = SensorIdentifier
        W11MPCL.FormSetting.SetAdvTreeNodeHeight(sensorNode)

        ' Matching uses the same case-insensitive text test as SameNameNodeExist, so sensorNode lands
        ' in exactly the one group of its type.
        For Each childNode As Node In HWNode.Nodes
            If childNode.Text.ToLower = strSensorType.ToLower Then
                childNode.Nodes.Add(sensorNode)
            End If
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Maps English texts from the hardware library to the str fields, either whole through an
    ''' exact, case-sensitive match or by replacing a word inside a numbered name; anything
    ''' unmatched comes back unchanged. Branch order matters: CPU Cores is tested before CPU Core
    ''' because the shorter text is inside the longer one, and Control # excludes Fan Control # so
    ''' that name reaches its own branch. For example, Temperature #3 becomes str5 followed by #3,
    ''' and Voltages maps to the same str22 as Voltage.
    ''' </summary>
    Private Function TranslateText(OriginalText As String) As String
        If OriginalText = "Load" Then
            Return str1
        ElseIf OriginalText.Contains("CPU Cores") Then
            Return OriginalText.Replace("CPU Cores", str3)
        ElseIf OriginalText.Contains("CPU Core") Then
            Return OriginalText.Replace("CPU Core", str2)
        ElseIf OriginalText = "CPU Total" Then
            Return str4
        ElseIf OriginalText.Contains("Temperature #") Then
            Return OriginalText.Replace("Temperature", str5)
        ElseIf OriginalText = "Temperatures" Then
            Return str5
        ElseIf OriginalText = "Temperature" Then
            Return str5
        ElseIf OriginalText = "Clock" Then
            Return str6
        ElseIf OriginalText = "Bus Speed" Then
            Return str7
        ElseIf OriginalText = "Power" Then
            Return str8
        ElseIf OriginalText = "CPU Package" Then
            Return str9
        ElseIf OriginalText = "CPU Graphics" Then
            Return str10
        ElseIf OriginalText = "Used Space" Then
            Return str11
        ElseIf OriginalText = "Generic Hard Disk" Then
            Return str12
        ElseIf OriginalText = "Generic Memory" Then
            Return str13
        ElseIf OriginalText = "Data" Then
            Return str14
        ElseIf OriginalText = "Memory" Then
            Return str15
        ElseIf OriginalText = "Used Memory" Then
            Return str16
        ElseIf OriginalText = "Available Memory" Then
            Return str17
        ElseIf OriginalText = "GPU Core" Then
            Return str18
        ElseIf OriginalText.Contains("Control #") AndAlso Not OriginalText.Contains("Fan Control #") Then
            Return OriginalText.Replace("Control", str19)
        ElseIf OriginalText = "Controls" Then
            Return str19
        ElseIf OriginalText = "Control" Then
            Return str19
        ElseIf OriginalText = "GPU Fan" Then
            Return str20
        ElseIf OriginalText = "GPU Memory" Then
            Return str21
        ElseIf OriginalText.Contains("Voltage #") Then
            Return OriginalText.Replace("Voltage", str22)
        ElseIf OriginalText = "Voltages" Then
            Return str22
        ElseIf OriginalText = "Voltage" Then
            Return str22
        ElseIf OriginalText.Contains("Fan Control #") Then
            Return OriginalText.Replace("Fan Control", str23)
        ElseIf OriginalText = "Fan Control" Then
            Return str23
        ElseIf OriginalText = "VBat" Then
            Return str24
        ElseIf OriginalText.Contains("Fan #") Then
            Return OriginalText.Replace("Fan", str25)
        ElseIf OriginalText = "Fan" Then
            Return str25
        ElseIf OriginalText = "GPU Memory Controller" Then
            Return str26
        ElseIf OriginalText = "GPU Video Engine" Then
            Return str27
        ElseIf OriginalText = "SmallData" Then
            Return str28
        ElseIf OriginalText = "GPU Memory Total" Then
            Return str29
        ElseIf OriginalText = "GPU Memory Used" Then
            Return str30
        ElseIf OriginalText = "GPU Memory Free" Then
            Return str31
        ElseIf OriginalText = "GPU Shader" Then
            Return str32
        ElseIf OriginalText.Contains("Standby") Then
            Return OriginalText.Replace("Standby", str33)
        Else
            Return OriginalText
        End If
    End Function

    ''' <summary>
    ''' Compares text without regard to case, against direct children only. AddSensor uses it to
    ''' keep one group per type name under each device.
    ''' </summary>
    Private Function SameNameNodeExist(NodeParent As DevComponents.AdvTree.Node, SubNodeText As String) As Boolean
        For Each subNode As DevComponents.AdvTree.Node In NodeParent.Nodes
            If subNode.Text.ToLower = SubNodeText.ToLower Then
                Return True
            End If

            Application.DoEvents()
        Next

        Return False
    End Function

    ''' <summary>
    ''' Updates each device and copies every sensor's current and maximum value into dicSensorValues
    ''' under its identifier. Add throws on a duplicate identifier; the catch then ends the pass,
    ''' and the dictionary keeps only what was gathered before the error. Any other exception
    ''' likewise leaves a partial dictionary, and the tick goes on with it.
    ''' </summary>
    Private Sub GetNewSensorValue()
        Try
            dicSensorValues.Clear()
            Application.DoEvents()

            'Loop all hardware
            For Each thisHW As IHardware In thisComputer.Hardware
                ' Update refreshes the device's readings before its sensors are read.
                thisHW.Update()

                If thisHW.HardwareType = HardwareType.Mainboard Then

                    For Each thisSubHW As IHardware In thisHW.SubHardware
                        thisSubHW.Update()

                        'Loop all the subhardware sensors
                        For Each Sen As ISensor In thisSubHW.Sensors
                            dicSensorValues.Add(Sen.Identifier.ToString, New ArrayList({Sen.Value, Sen.Max}))
                            Application.DoEvents()
                        Next
                    Next

                Else
                    'Loop all the sensors
                    For Each Sen As ISensor In thisHW.Sensors
                        dicSensorValues.Add(Sen.Identifier.ToString, New ArrayList({Sen.Value, Sen.Max}))
                        Application.DoEvents()
                    Next
                End If

                Application.DoEvents()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The timer is switched off for the whole tick, including while a toast is awaited, so no new
    ''' tick starts while one runs; it is switched back on at the end. BeginUpdate and EndUpdate
    ''' bracket the node edits. Only rows whose value cell was filled at creation are updated, which
    ''' leaves out device and group nodes as well as sensors that had no value then.
    ''' </summary>
    Private Async Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        atHardwareMonitor.BeginUpdate()
        Call GetNewSensorValue()
        Dim toastShown As Boolean = False

        For Each sensorPair As KeyValuePair(Of String, ArrayList) In dicSensorValues
            Dim SensorValues As ArrayList = sensorPair.Value
            Dim SensorIdentifier As String = sensorPair.Key
            Dim thisSensorNode As Node = atHardwareMonitor.FindNodeByDataKey(SensorIdentifier)

            ' Cells 1 to 4 are the current value, maximum, identifier and format added in
            ' AddSensor.
            If Not thisSensorNode Is Nothing AndAlso thisSensorNode.Cells(1).Text <> "" Then
                Dim strFormat As String = thisSensorNode.Cells(4).Text
                thisSensorNode.Cells(1).Text = String.Format(strFormat, SensorValues(0))
                thisSensorNode.Cells(2).Text = String.Format(strFormat, SensorValues(1))

                If AlarmWhenTemperatureHigh Then
                    ' A row counts as a temperature when its formatted maximum contains °C, which
                    ' only the temperature format adds. The alarm then compares the current value
                    ' with AlarmTemperatureCEL.
                    If thisSensorNode.Cells(2).Text.Contains("°C") Then
                        If SensorValues(0) >= AlarmTemperatureCEL AndAlso Not toastShown Then
                            Dim nodeIdentifier As String = thisSensorNode.Cells(3).Text
                            Dim HardwareName As String = str35 'Hardware

                            ' The hardware name depends on the identifier. For cpu it is the
                            ' sensor row's own text; for hdd and gpu it is the grandparent, the
                            ' device node above the type group. For lpc it is the str36 text plus
                            ' the grandparent, a mainboard sub-hardware node. Otherwise the
                            ' generic str35 text is used.
                            If nodeIdentifier.Contains("cpu") Then
                                HardwareName = thisSensorNode.Text
                            ElseIf nodeIdentifier.Contains("hdd") OrElse nodeIdentifier.Contains("gpu") Then
                                HardwareName = thisSensorNode.Parent.Parent.Text
                            ElseIf nodeIdentifier.Contains("lpc") Then
                                HardwareName = str36 & " " & thisSensorNode.Parent.Parent.Text
                            End If

                            ' For example, a reading of 91 on a gpu row under a device named GPU
                            ' X, with the default texts, gives <GPU X> Temperature: 91°C !
                            Dim Message As String = "<" & HardwareName & "> " & str5 & ": " & SensorValues(0).ToString & "°C !" 'Temperature

                            Await ShowToastAsync(Application.ExecutablePath, appTitle, Message, 0, PlayWarningSound, 10000)
                            ' At most one toast is raised per tick. Sensors after this one are
                            ' refreshed once it has closed.
                            toastShown = True
                        End If
                    End If
                End If
            End If

            Application.DoEvents()
        Next

        ' The tree repaints once here with all of this tick's changes.
        atHardwareMonitor.EndUpdate()
        Timer1.Enabled = True
    End Sub

    Private Sub btnXOptions_Click(sender As Object, e As EventArgs) Handles btnXOptions.Click
        ' No ticks run while the modal options dialog is open. A tick that is running restarts the
        ' timer itself when it ends.
        Dim timerWasEnabled As Boolean = Timer1.Enabled
        Timer1.Enabled = False
        Dim OptionForm As New frmOptions()
        OptionForm.ShowDialog()
        Timer1.Enabled = timerWasEnabled
    End Sub

    Private Sub btnXClose_Click(sender As Object, e As EventArgs) Handles btnXClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Reverses the tray hide done in frmMain_Resize: it shows the form, restores the window state,
    ''' puts it back in the taskbar and hides the tray icon. Double-clicking the tray icon also
    ''' calls this.
    ''' </summary>
    Private Sub mniShow_Click(sender As Object, e As EventArgs) Handles mniShow.Click
        Show()
        WindowState = FormWindowState.Normal
        ShowInTaskbar = True
        NotifyIcon1.Visible = False
    End Sub

    ''' <summary>
    ''' Closing the form runs frmMain_FormClosed, which ends the program.
    ''' </summary>
    Private Sub mniClose_Click(sender As Object, e As EventArgs) Handles mniClose.Click
        NotifyIcon1.Visible = False
        Call Close()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(sender As Object, e As EventArgs) Handles NotifyIcon1.DoubleClick
        mniShow_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The tag holds the next action. When it is expand, the tree is expanded and the tag flips to
    ''' collapse; any other value collapses the tree and flips the tag to expand. The button symbol
    ''' is swapped to match.
    ''' </summary>
    Private Sub sbToggle_Click(sender As Object, e As EventArgs) Handles sbToggle.Click
        If sbToggle.Tag.ToString = "expand" Then
            sbToggle.Tag = "collapse"
            atHardwareMonitor.ExpandAll()
            sbToggle.SymbolSet = eSymbolSet.Material
            sbToggle.Symbol = ChrW(&HE5CE)
        Else
            sbToggle.Tag = "expand"
            atHardwareMonitor.CollapseAll()
            sbToggle.SymbolSet = eSymbolSet.Material
            sbToggle.Symbol = ChrW(&HE5CF)
        End If
    End Sub

    ''' <summary>
    ''' Handles both expand and collapse. After loading, each change writes the current expanded
    ''' node list, which frmMain_Load restores on the next start through GetAllExpandedNodeIDs.
    ''' </summary>
    Private Sub atHardwareMonitor_AfterExpand(sender As Object, e As AdvTreeNodeEventArgs) Handles atHardwareMonitor.AfterExpand, atHardwareMonitor.AfterCollapse
        If initFinished Then
            WriteExpandedNodeIDs(atHardwareMonitor)
        End If
    End Sub


End Class
