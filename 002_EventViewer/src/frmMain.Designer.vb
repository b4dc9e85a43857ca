<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CheckBoxProperties1 As PresentationControls.CheckBoxProperties = New PresentationControls.CheckBoxProperties()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cbcbLevel = New PresentationControls.CheckBoxComboBox()
        Me.cbDateRange = New System.Windows.Forms.ComboBox()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.epQueryConditions = New DevComponents.DotNetBar.ExpandablePanel()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.btnxWindowsEventViewer = New DevComponents.DotNetBar.ButtonX()
        Me.btnxOK = New DevComponents.DotNetBar.ButtonX()
        Me.gbEventInformation = New System.Windows.Forms.GroupBox()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.lblCreationDate = New System.Windows.Forms.Label()
        Me.lblLevel = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.cbLogName = New System.Windows.Forms.ComboBox()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.BarStatus = New DevComponents.DotNetBar.Bar()
        Me.tbxFind = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.biToggle = New DevComponents.DotNetBar.ButtonItem()
        Me.liStatus = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.atEventLog = New DevComponents.AdvTree.AdvTree()
        Me.chID = New DevComponents.AdvTree.ColumnHeader()
        Me.chCreationTime = New DevComponents.AdvTree.ColumnHeader()
        Me.chLevelDisplayName = New DevComponents.AdvTree.ColumnHeader()
        Me.chProviderName = New DevComponents.AdvTree.ColumnHeader()
        Me.chFormatDescription = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.TimerFindText = New System.Windows.Forms.Timer(Me.components)
        Me.epQueryConditions.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        Me.gbEventInformation.SuspendLayout()
        CType(Me.BarStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BarStatus.SuspendLayout()
        CType(Me.atEventLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbcbLevel
        '
        CheckBoxProperties1.AutoSize = True
        CheckBoxProperties1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbcbLevel.CheckBoxProperties = CheckBoxProperties1
        Me.cbcbLevel.DisplayMemberSingleItem = ""
        Me.cbcbLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbcbLevel.FormattingEnabled = True
        Me.cbcbLevel.Location = New System.Drawing.Point(19, 112)
        Me.cbcbLevel.Name = "cbcbLevel"
        Me.cbcbLevel.Size = New System.Drawing.Size(167, 23)
        Me.cbcbLevel.TabIndex = 7
        '
        'cbDateRange
        '
        Me.cbDateRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDateRange.FormattingEnabled = True
        Me.cbDateRange.Location = New System.Drawing.Point(19, 176)
        Me.cbDateRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbDateRange.Name = "cbDateRange"
        Me.cbDateRange.Size = New System.Drawing.Size(167, 23)
        Me.cbDateRange.TabIndex = 8
        '
        'dtpStartTime
        '
        Me.dtpStartTime.Enabled = False
        Me.dtpStartTime.Location = New System.Drawing.Point(19, 235)
        Me.dtpStartTime.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.Size = New System.Drawing.Size(134, 23)
        Me.dtpStartTime.TabIndex = 9
        '
        'dtpEndTime
        '
        Me.dtpEndTime.Enabled = False
        Me.dtpEndTime.Location = New System.Drawing.Point(19, 296)
        Me.dtpEndTime.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.Size = New System.Drawing.Size(134, 23)
        Me.dtpEndTime.TabIndex = 10
        '
        'epQueryConditions
        '
        Me.epQueryConditions.CanvasColor = System.Drawing.SystemColors.Control
        Me.epQueryConditions.CollapseDirection = DevComponents.DotNetBar.eCollapseDirection.RightToLeft
        Me.epQueryConditions.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.epQueryConditions.Controls.Add(Me.PanelLeft)
        Me.epQueryConditions.DisabledBackColor = System.Drawing.Color.Empty
        Me.epQueryConditions.Dock = System.Windows.Forms.DockStyle.Left
        Me.epQueryConditions.ExpandOnTitleClick = True
        Me.epQueryConditions.HideControlsWhenCollapsed = True
        Me.epQueryConditions.Location = New System.Drawing.Point(0, 0)
        Me.epQueryConditions.Name = "epQueryConditions"
        Me.epQueryConditions.Size = New System.Drawing.Size(221, 646)
        Me.epQueryConditions.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.epQueryConditions.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.epQueryConditions.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.epQueryConditions.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.epQueryConditions.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.epQueryConditions.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.epQueryConditions.Style.GradientAngle = 90
        Me.epQueryConditions.TabIndex = 14
        Me.epQueryConditions.TitleHeight = 21
        Me.epQueryConditions.TitleStyle.Alignment = System.Drawing.StringAlignment.Center
        Me.epQueryConditions.TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.epQueryConditions.TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.epQueryConditions.TitleStyle.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
        Me.epQueryConditions.TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.epQueryConditions.TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.epQueryConditions.TitleStyle.GradientAngle = 90
        Me.epQueryConditions.TitleText = "Event Log Query Conditions"
        '
        'PanelLeft
        '
        Me.PanelLeft.BackColor = System.Drawing.SystemColors.Window
        Me.PanelLeft.Controls.Add(Me.btnxWindowsEventViewer)
        Me.PanelLeft.Controls.Add(Me.btnxOK)
        Me.PanelLeft.Controls.Add(Me.gbEventInformation)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeft.Location = New System.Drawing.Point(0, 21)
        Me.PanelLeft.Margin = New System.Windows.Forms.Padding(2)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(221, 625)
        Me.PanelLeft.TabIndex = 4
        '
        'btnxWindowsEventViewer
        '
        Me.btnxWindowsEventViewer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxWindowsEventViewer.AutoSize = True
        Me.btnxWindowsEventViewer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnxWindowsEventViewer.BackColor = System.Drawing.Color.Transparent
        Me.btnxWindowsEventViewer.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnxWindowsEventViewer.Location = New System.Drawing.Point(39, 582)
        Me.btnxWindowsEventViewer.Name = "btnxWindowsEventViewer"
        Me.btnxWindowsEventViewer.Size = New System.Drawing.Size(169, 32)
        Me.btnxWindowsEventViewer.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxWindowsEventViewer.Symbol = ""
        Me.btnxWindowsEventViewer.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Segoe_MDL2_Assets
        Me.btnxWindowsEventViewer.TabIndex = 20
        Me.btnxWindowsEventViewer.Text = "&Windows Event Viewer"
        Me.btnxWindowsEventViewer.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btnxOK
        '
        Me.btnxOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxOK.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnxOK.Location = New System.Drawing.Point(123, 370)
        Me.btnxOK.Name = "btnxOK"
        Me.btnxOK.Size = New System.Drawing.Size(86, 30)
        Me.btnxOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.btnxOK.TabIndex = 19
        Me.btnxOK.Text = "&OK"
        '
        'gbEventInformation
        '
        Me.gbEventInformation.Controls.Add(Me.lblEndTime)
        Me.gbEventInformation.Controls.Add(Me.lblStartTime)
        Me.gbEventInformation.Controls.Add(Me.lblCreationDate)
        Me.gbEventInformation.Controls.Add(Me.lblLevel)
        Me.gbEventInformation.Controls.Add(Me.dtpStartTime)
        Me.gbEventInformation.Controls.Add(Me.lblName)
        Me.gbEventInformation.Controls.Add(Me.cbLogName)
        Me.gbEventInformation.Controls.Add(Me.dtpEndTime)
        Me.gbEventInformation.Controls.Add(Me.cbcbLevel)
        Me.gbEventInformation.Controls.Add(Me.cbDateRange)
        Me.gbEventInformation.Location = New System.Drawing.Point(9, 12)
        Me.gbEventInformation.Margin = New System.Windows.Forms.Padding(2)
        Me.gbEventInformation.Name = "gbEventInformation"
        Me.gbEventInformation.Padding = New System.Windows.Forms.Padding(2)
        Me.gbEventInformation.Size = New System.Drawing.Size(203, 340)
        Me.gbEventInformation.TabIndex = 18
        Me.gbEventInformation.TabStop = False
        Me.gbEventInformation.Text = " Configuration "
        '
        'lblEndTime
        '
        Me.lblEndTime.AutoSize = True
        Me.lblEndTime.Location = New System.Drawing.Point(15, 275)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(56, 15)
        Me.lblEndTime.TabIndex = 14
        Me.lblEndTime.Text = "End Time"
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.Location = New System.Drawing.Point(15, 213)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(60, 15)
        Me.lblStartTime.TabIndex = 13
        Me.lblStartTime.Text = "Start Time"
        '
        'lblCreationDate
        '
        Me.lblCreationDate.AutoSize = True
        Me.lblCreationDate.Location = New System.Drawing.Point(15, 156)
        Me.lblCreationDate.Name = "lblCreationDate"
        Me.lblCreationDate.Size = New System.Drawing.Size(79, 15)
        Me.lblCreationDate.TabIndex = 12
        Me.lblCreationDate.Text = "Creation Date"
        '
        'lblLevel
        '
        Me.lblLevel.AutoSize = True
        Me.lblLevel.Location = New System.Drawing.Point(15, 91)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(34, 15)
        Me.lblLevel.TabIndex = 11
        Me.lblLevel.Text = "Level"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(15, 31)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(39, 15)
        Me.lblName.TabIndex = 8
        Me.lblName.Text = "Name"
        '
        'cbLogName
        '
        Me.cbLogName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLogName.FormattingEnabled = True
        Me.cbLogName.Location = New System.Drawing.Point(18, 51)
        Me.cbLogName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbLogName.Name = "cbLogName"
        Me.cbLogName.Size = New System.Drawing.Size(167, 23)
        Me.cbLogName.TabIndex = 7
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PanelEx1.Location = New System.Drawing.Point(221, 0)
        Me.PanelEx1.Margin = New System.Windows.Forms.Padding(2)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(723, 35)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 18
        Me.PanelEx1.Text = "Windows Event Logs"
        '
        'BarStatus
        '
        Me.BarStatus.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.BarStatus.Controls.Add(Me.tbxFind)
        Me.BarStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.BarStatus.IsMaximized = False
        Me.BarStatus.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biToggle, Me.liStatus, Me.ControlContainerItem1})
        Me.BarStatus.Location = New System.Drawing.Point(221, 610)
        Me.BarStatus.Name = "BarStatus"
        Me.BarStatus.Size = New System.Drawing.Size(723, 36)
        Me.BarStatus.Stretch = True
        Me.BarStatus.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.BarStatus.TabIndex = 22
        Me.BarStatus.TabStop = False
        '
        'tbxFind
        '
        Me.tbxFind.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.tbxFind.Border.Class = "TextBoxBorder"
        Me.tbxFind.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbxFind.ButtonCustom.Enabled = False
        Me.tbxFind.ButtonCustom.Symbol = ""
        Me.tbxFind.ButtonCustom.SymbolColor = System.Drawing.Color.Green
        Me.tbxFind.ButtonCustom.Visible = True
        Me.tbxFind.DisabledBackColor = System.Drawing.Color.White
        Me.tbxFind.ForeColor = System.Drawing.Color.Black
        Me.tbxFind.Location = New System.Drawing.Point(572, 7)
        Me.tbxFind.Margin = New System.Windows.Forms.Padding(2)
        Me.tbxFind.Name = "tbxFind"
        Me.tbxFind.PreventEnterBeep = True
        Me.tbxFind.Size = New System.Drawing.Size(148, 23)
        Me.tbxFind.TabIndex = 0
        Me.tbxFind.WatermarkText = "Find Text..."
        '
        'biToggle
        '
        Me.biToggle.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.biToggle.Name = "biToggle"
        Me.biToggle.Symbol = ""
        Me.biToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Segoe_MDL2_Assets
        '
        'liStatus
        '
        Me.liStatus.Name = "liStatus"
        Me.liStatus.Stretch = True
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        Me.ControlContainerItem1.Control = Me.tbxFind
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'atEventLog
        '
        Me.atEventLog.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atEventLog.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atEventLog.BackgroundStyle.Class = "TreeBorderKey"
        Me.atEventLog.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atEventLog.Columns.Add(Me.chID)
        Me.atEventLog.Columns.Add(Me.chCreationTime)
        Me.atEventLog.Columns.Add(Me.chLevelDisplayName)
        Me.atEventLog.Columns.Add(Me.chProviderName)
        Me.atEventLog.Columns.Add(Me.chFormatDescription)
        Me.atEventLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atEventLog.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atEventLog.Location = New System.Drawing.Point(221, 35)
        Me.atEventLog.Margin = New System.Windows.Forms.Padding(2)
        Me.atEventLog.Name = "atEventLog"
        Me.atEventLog.NodesConnector = Me.NodeConnector1
        Me.atEventLog.NodeStyle = Me.ElementStyle1
        Me.atEventLog.PathSeparator = ";"
        Me.atEventLog.Size = New System.Drawing.Size(723, 575)
        Me.atEventLog.Styles.Add(Me.ElementStyle1)
        Me.atEventLog.TabIndex = 23
        Me.atEventLog.Text = "AdvTree1"
        '
        'chID
        '
        Me.chID.Name = "chID"
        Me.chID.Text = "ID"
        Me.chID.Width.Absolute = 100
        '
        'chCreationTime
        '
        Me.chCreationTime.Name = "chCreationTime"
        Me.chCreationTime.Text = "Creation Time"
        Me.chCreationTime.Width.Absolute = 120
        '
        'chLevelDisplayName
        '
        Me.chLevelDisplayName.Name = "chLevelDisplayName"
        Me.chLevelDisplayName.Text = "Level"
        Me.chLevelDisplayName.Width.Absolute = 100
        '
        'chProviderName
        '
        Me.chProviderName.Name = "chProviderName"
        Me.chProviderName.Text = "Provider Name"
        Me.chProviderName.Width.Absolute = 150
        '
        'chFormatDescription
        '
        Me.chFormatDescription.Name = "chFormatDescription"
        Me.chFormatDescription.Text = "Format Description"
        Me.chFormatDescription.Width.Absolute = 280
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(944, 646)
        Me.Controls.Add(Me.atEventLog)
        Me.Controls.Add(Me.BarStatus)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.epQueryConditions)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMain"
        Me.epQueryConditions.ResumeLayout(False)
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelLeft.PerformLayout()
        Me.gbEventInformation.ResumeLayout(False)
        Me.gbEventInformation.PerformLayout()
        CType(Me.BarStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BarStatus.ResumeLayout(False)
        CType(Me.atEventLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cbcbLevel As PresentationControls.CheckBoxComboBox
    Friend WithEvents cbDateRange As ComboBox
    Friend WithEvents dtpStartTime As DateTimePicker
    Friend WithEvents dtpEndTime As DateTimePicker
    Friend WithEvents epQueryConditions As DevComponents.DotNetBar.ExpandablePanel
    Friend WithEvents PanelLeft As Panel
    Friend WithEvents lblName As Label
    Friend WithEvents cbLogName As ComboBox
    Friend WithEvents gbEventInformation As GroupBox
    Friend WithEvents lblCreationDate As Label
    Friend WithEvents lblLevel As Label
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents BarStatus As DevComponents.DotNetBar.Bar
    Private WithEvents tbxFind As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents liStatus As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents atEventLog As DevComponents.AdvTree.AdvTree
    Friend WithEvents chID As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chCreationTime As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chLevelDisplayName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chProviderName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chFormatDescription As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnxOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblEndTime As Label
    Friend WithEvents lblStartTime As Label
    Friend WithEvents TimerFindText As Timer
    Friend WithEvents biToggle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnxWindowsEventViewer As DevComponents.DotNetBar.ButtonX
End Class
