<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.TabCPIE11Property2 = New DevComponents.DotNetBar.TabControlPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnXCreateIE11NoAddonsShortcut = New DevComponents.DotNetBar.ButtonX()
        Me.btnXCreateIE11EnableInPrivateShortcut = New DevComponents.DotNetBar.ButtonX()
        Me.grpIE11Download = New System.Windows.Forms.GroupBox()
        Me.txbIE11DownLoadPath = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.cbIE11CheckExeSignatures = New System.Windows.Forms.CheckBox()
        Me.lblDownloadFolder = New System.Windows.Forms.Label()
        Me.cbIE11NotNotifyDownloadComplete = New System.Windows.Forms.CheckBox()
        Me.TimerFindText = New System.Windows.Forms.Timer(Me.components)
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.liStatus = New DevComponents.DotNetBar.LabelItem()
        Me.pbiStatus = New DevComponents.DotNetBar.ProgressBarItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.sbToggle = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.cbSelectAll = New System.Windows.Forms.CheckBox()
        Me.btnxStartCheck = New DevComponents.DotNetBar.ButtonX()
        Me.tbxFind = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btnxOpen = New DevComponents.DotNetBar.ButtonX()
        Me.btnxOptions = New DevComponents.DotNetBar.ButtonX()
        Me.btnxDelete = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.atChromeBookmarks = New DevComponents.AdvTree.AdvTree()
        Me.chChromeName = New DevComponents.AdvTree.ColumnHeader()
        Me.chChromeUrl = New DevComponents.AdvTree.ColumnHeader()
        Me.chChromeCreationDate = New DevComponents.AdvTree.ColumnHeader()
        Me.chChromeType = New DevComponents.AdvTree.ColumnHeader()
        Me.chChromeGuid = New DevComponents.AdvTree.ColumnHeader()
        Me.chChromeID = New DevComponents.AdvTree.ColumnHeader()
        Me.chChromeIP = New DevComponents.AdvTree.ColumnHeader()
        Me.chChromeResponse = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector3 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle5 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle6 = New DevComponents.DotNetBar.ElementStyle()
        Me.stiChrome = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.atEdgeBookmarks = New DevComponents.AdvTree.AdvTree()
        Me.chEdgeName = New DevComponents.AdvTree.ColumnHeader()
        Me.chEdgeUrl = New DevComponents.AdvTree.ColumnHeader()
        Me.chEdgeCreationDate = New DevComponents.AdvTree.ColumnHeader()
        Me.chEdgeType = New DevComponents.AdvTree.ColumnHeader()
        Me.chEdgeGuid = New DevComponents.AdvTree.ColumnHeader()
        Me.chEdgeID = New DevComponents.AdvTree.ColumnHeader()
        Me.chEdgeIP = New DevComponents.AdvTree.ColumnHeader()
        Me.chEdgeResponse = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle3 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle4 = New DevComponents.DotNetBar.ElementStyle()
        Me.stiEdgeChromium = New DevComponents.DotNetBar.SuperTabItem()
        Me.TabCPIE11Property2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.grpIE11Download.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel3.SuspendLayout()
        CType(Me.atChromeBookmarks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel2.SuspendLayout()
        CType(Me.atEdgeBookmarks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabCPIE11Property2
        '
        Me.TabCPIE11Property2.Controls.Add(Me.Panel4)
        Me.TabCPIE11Property2.DisabledBackColor = System.Drawing.Color.Empty
        Me.TabCPIE11Property2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCPIE11Property2.Location = New System.Drawing.Point(0, 28)
        Me.TabCPIE11Property2.Name = "TabCPIE11Property2"
        Me.TabCPIE11Property2.Padding = New System.Windows.Forms.Padding(1)
        Me.TabCPIE11Property2.Size = New System.Drawing.Size(851, 486)
        '
        '
        '
        Me.TabCPIE11Property2.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabCPIE11Property2.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabCPIE11Property2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabCPIE11Property2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabCPIE11Property2.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabCPIE11Property2.Style.GradientAngle = 90
        Me.TabCPIE11Property2.TabIndex = 13
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Window
        Me.Panel4.Controls.Add(Me.btnXCreateIE11NoAddonsShortcut)
        Me.Panel4.Controls.Add(Me.btnXCreateIE11EnableInPrivateShortcut)
        Me.Panel4.Controls.Add(Me.grpIE11Download)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(1, 1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(849, 484)
        Me.Panel4.TabIndex = 0
        '
        'btnXCreateIE11NoAddonsShortcut
        '
        Me.btnXCreateIE11NoAddonsShortcut.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCreateIE11NoAddonsShortcut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnXCreateIE11NoAddonsShortcut.AutoSize = True
        Me.btnXCreateIE11NoAddonsShortcut.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnXCreateIE11NoAddonsShortcut.BackColor = System.Drawing.Color.Transparent
        Me.btnXCreateIE11NoAddonsShortcut.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.btnXCreateIE11NoAddonsShortcut.Location = New System.Drawing.Point(16, 413)
        Me.btnXCreateIE11NoAddonsShortcut.Name = "btnXCreateIE11NoAddonsShortcut"
        Me.btnXCreateIE11NoAddonsShortcut.Size = New System.Drawing.Size(258, 22)
        Me.btnXCreateIE11NoAddonsShortcut.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnXCreateIE11NoAddonsShortcut.TabIndex = 199
        Me.btnXCreateIE11NoAddonsShortcut.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        Me.btnXCreateIE11NoAddonsShortcut.TextColor = System.Drawing.Color.Blue
        '
        'btnXCreateIE11EnableInPrivateShortcut
        '
        Me.btnXCreateIE11EnableInPrivateShortcut.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCreateIE11EnableInPrivateShortcut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnXCreateIE11EnableInPrivateShortcut.AutoSize = True
        Me.btnXCreateIE11EnableInPrivateShortcut.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnXCreateIE11EnableInPrivateShortcut.BackColor = System.Drawing.Color.Transparent
        Me.btnXCreateIE11EnableInPrivateShortcut.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.btnXCreateIE11EnableInPrivateShortcut.Location = New System.Drawing.Point(16, 443)
        Me.btnXCreateIE11EnableInPrivateShortcut.Name = "btnXCreateIE11EnableInPrivateShortcut"
        Me.btnXCreateIE11EnableInPrivateShortcut.Size = New System.Drawing.Size(307, 22)
        Me.btnXCreateIE11EnableInPrivateShortcut.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnXCreateIE11EnableInPrivateShortcut.TabIndex = 198
        Me.btnXCreateIE11EnableInPrivateShortcut.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        Me.btnXCreateIE11EnableInPrivateShortcut.TextColor = System.Drawing.Color.Blue
        '
        'grpIE11Download
        '
        Me.grpIE11Download.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpIE11Download.BackColor = System.Drawing.SystemColors.Window
        Me.grpIE11Download.Controls.Add(Me.txbIE11DownLoadPath)
        Me.grpIE11Download.Controls.Add(Me.cbIE11CheckExeSignatures)
        Me.grpIE11Download.Controls.Add(Me.lblDownloadFolder)
        Me.grpIE11Download.Controls.Add(Me.cbIE11NotNotifyDownloadComplete)
        Me.grpIE11Download.Location = New System.Drawing.Point(15, 15)
        Me.grpIE11Download.Name = "grpIE11Download"
        Me.grpIE11Download.Size = New System.Drawing.Size(818, 133)
        Me.grpIE11Download.TabIndex = 0
        Me.grpIE11Download.TabStop = False
        '
        'txbIE11DownLoadPath
        '
        Me.txbIE11DownLoadPath.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.txbIE11DownLoadPath.Border.Class = "TextBoxBorder"
        Me.txbIE11DownLoadPath.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txbIE11DownLoadPath.ButtonCustom.Symbol = ""
        Me.txbIE11DownLoadPath.ButtonCustom.SymbolColor = System.Drawing.Color.Goldenrod
        Me.txbIE11DownLoadPath.ButtonCustom.Visible = True
        Me.txbIE11DownLoadPath.Location = New System.Drawing.Point(128, 27)
        Me.txbIE11DownLoadPath.Name = "txbIE11DownLoadPath"
        Me.txbIE11DownLoadPath.PreventEnterBeep = True
        Me.txbIE11DownLoadPath.ReadOnly = True
        Me.txbIE11DownLoadPath.Size = New System.Drawing.Size(465, 21)
        Me.txbIE11DownLoadPath.TabIndex = 1
        '
        'cbIE11CheckExeSignatures
        '
        Me.cbIE11CheckExeSignatures.AutoSize = True
        Me.cbIE11CheckExeSignatures.Location = New System.Drawing.Point(24, 101)
        Me.cbIE11CheckExeSignatures.Name = "cbIE11CheckExeSignatures"
        Me.cbIE11CheckExeSignatures.Size = New System.Drawing.Size(282, 16)
        Me.cbIE11CheckExeSignatures.TabIndex = 3
        Me.cbIE11CheckExeSignatures.Text = "Check the signatures of .exe files prior to download"
        Me.cbIE11CheckExeSignatures.UseVisualStyleBackColor = True
        '
        'lblDownloadFolder
        '
        Me.lblDownloadFolder.AutoSize = True
        Me.lblDownloadFolder.Location = New System.Drawing.Point(23, 31)
        Me.lblDownloadFolder.Name = "lblDownloadFolder"
        Me.lblDownloadFolder.Size = New System.Drawing.Size(0, 12)
        Me.lblDownloadFolder.TabIndex = 0
        Me.lblDownloadFolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbIE11NotNotifyDownloadComplete
        '
        Me.cbIE11NotNotifyDownloadComplete.AutoSize = True
        Me.cbIE11NotNotifyDownloadComplete.Location = New System.Drawing.Point(24, 68)
        Me.cbIE11NotNotifyDownloadComplete.Name = "cbIE11NotNotifyDownloadComplete"
        Me.cbIE11NotNotifyDownloadComplete.Size = New System.Drawing.Size(228, 16)
        Me.cbIE11NotNotifyDownloadComplete.TabIndex = 2
        Me.cbIE11NotNotifyDownloadComplete.Text = "Do not notify me when downloads complete"
        Me.cbIE11NotNotifyDownloadComplete.UseVisualStyleBackColor = True
        '
        'Bar1
        '
        Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar1.Font = New System.Drawing.Font("Microsoft PhagsPa", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.liStatus, Me.pbiStatus})
        Me.Bar1.Location = New System.Drawing.Point(0, 625)
        Me.Bar1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(944, 21)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabIndex = 48
        Me.Bar1.TabStop = False
        '
        'liStatus
        '
        Me.liStatus.Name = "liStatus"
        Me.liStatus.SingleLineColor = System.Drawing.Color.Empty
        Me.liStatus.Width = 700
        '
        'pbiStatus
        '
        Me.pbiStatus.BackStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.pbiStatus.ChunkGradientAngle = 0.0!
        Me.pbiStatus.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.pbiStatus.Name = "pbiStatus"
        Me.pbiStatus.RecentlyUsed = False
        Me.pbiStatus.Stretch = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.sbToggle)
        Me.Panel1.Controls.Add(Me.cbSelectAll)
        Me.Panel1.Controls.Add(Me.btnxStartCheck)
        Me.Panel1.Controls.Add(Me.tbxFind)
        Me.Panel1.Controls.Add(Me.btnxOpen)
        Me.Panel1.Controls.Add(Me.btnxOptions)
        Me.Panel1.Controls.Add(Me.btnxDelete)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 580)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(944, 45)
        Me.Panel1.TabIndex = 50
        '
        'sbToggle
        '
        Me.sbToggle.BackColor = System.Drawing.Color.Transparent
        Me.sbToggle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbToggle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sbToggle.Location = New System.Drawing.Point(8, 8)
        Me.sbToggle.Name = "sbToggle"
        Me.sbToggle.Size = New System.Drawing.Size(28, 28)
        Me.sbToggle.Symbol = ""
        Me.sbToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbToggle.TabIndex = 218
        '
        'cbSelectAll
        '
        Me.cbSelectAll.AutoSize = True
        Me.cbSelectAll.Location = New System.Drawing.Point(50, 13)
        Me.cbSelectAll.Name = "cbSelectAll"
        Me.cbSelectAll.Size = New System.Drawing.Size(74, 19)
        Me.cbSelectAll.TabIndex = 11
        Me.cbSelectAll.Text = "Select All"
        Me.cbSelectAll.UseVisualStyleBackColor = True
        '
        'btnxStartCheck
        '
        Me.btnxStartCheck.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxStartCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxStartCheck.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxStartCheck.Location = New System.Drawing.Point(849, 7)
        Me.btnxStartCheck.Name = "btnxStartCheck"
        Me.btnxStartCheck.Size = New System.Drawing.Size(86, 29)
        Me.btnxStartCheck.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxStartCheck.TabIndex = 10
        Me.btnxStartCheck.Text = "Start Check"
        '
        'tbxFind
        '
        Me.tbxFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbxFind.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.tbxFind.Border.Class = "TextBoxBorder"
        Me.tbxFind.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbxFind.ButtonCustom.Symbol = ""
        Me.tbxFind.ButtonCustom.SymbolColor = System.Drawing.Color.Green
        Me.tbxFind.ButtonCustom.Visible = True
        Me.tbxFind.DisabledBackColor = System.Drawing.Color.White
        Me.tbxFind.ForeColor = System.Drawing.Color.Black
        Me.tbxFind.Location = New System.Drawing.Point(134, 10)
        Me.tbxFind.Margin = New System.Windows.Forms.Padding(2)
        Me.tbxFind.Name = "tbxFind"
        Me.tbxFind.PreventEnterBeep = True
        Me.tbxFind.Size = New System.Drawing.Size(148, 23)
        Me.tbxFind.TabIndex = 6
        Me.tbxFind.WatermarkText = "Find..."
        '
        'btnxOpen
        '
        Me.btnxOpen.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxOpen.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxOpen.Location = New System.Drawing.Point(665, 7)
        Me.btnxOpen.Name = "btnxOpen"
        Me.btnxOpen.Size = New System.Drawing.Size(86, 29)
        Me.btnxOpen.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxOpen.TabIndex = 8
        Me.btnxOpen.Text = "Open..."
        '
        'btnxOptions
        '
        Me.btnxOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxOptions.Location = New System.Drawing.Point(573, 7)
        Me.btnxOptions.Name = "btnxOptions"
        Me.btnxOptions.Size = New System.Drawing.Size(86, 29)
        Me.btnxOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxOptions.TabIndex = 7
        Me.btnxOptions.Text = "Options"
        '
        'btnxDelete
        '
        Me.btnxDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxDelete.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxDelete.Location = New System.Drawing.Point(757, 7)
        Me.btnxDelete.Name = "btnxDelete"
        Me.btnxDelete.Size = New System.Drawing.Size(86, 29)
        Me.btnxDelete.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxDelete.TabIndex = 9
        Me.btnxDelete.Text = "Delete..."
        '
        'SuperTabControl1
        '
        '
        '
        '
        '
        '
        '
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.ControlBox.Visible = False
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel3)
        Me.SuperTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabFont = New System.Drawing.Font("Microsoft PhagsPa", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.Size = New System.Drawing.Size(944, 580)
        Me.SuperTabControl1.TabFont = New System.Drawing.Font("Microsoft PhagsPa", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SuperTabControl1.TabIndex = 51
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.stiEdgeChromium, Me.stiChrome})
        '
        'SuperTabControlPanel3
        '
        Me.SuperTabControlPanel3.Controls.Add(Me.atChromeBookmarks)
        Me.SuperTabControlPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel3.Location = New System.Drawing.Point(0, 40)
        Me.SuperTabControlPanel3.Name = "SuperTabControlPanel3"
        Me.SuperTabControlPanel3.Size = New System.Drawing.Size(944, 540)
        Me.SuperTabControlPanel3.TabIndex = 0
        Me.SuperTabControlPanel3.TabItem = Me.stiChrome
        '
        'atChromeBookmarks
        '
        Me.atChromeBookmarks.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atChromeBookmarks.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atChromeBookmarks.BackgroundStyle.Class = "TreeBorderKey"
        Me.atChromeBookmarks.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atChromeBookmarks.Columns.Add(Me.chChromeName)
        Me.atChromeBookmarks.Columns.Add(Me.chChromeUrl)
        Me.atChromeBookmarks.Columns.Add(Me.chChromeCreationDate)
        Me.atChromeBookmarks.Columns.Add(Me.chChromeType)
        Me.atChromeBookmarks.Columns.Add(Me.chChromeGuid)
        Me.atChromeBookmarks.Columns.Add(Me.chChromeID)
        Me.atChromeBookmarks.Columns.Add(Me.chChromeIP)
        Me.atChromeBookmarks.Columns.Add(Me.chChromeResponse)
        Me.atChromeBookmarks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atChromeBookmarks.DragDropEnabled = False
        Me.atChromeBookmarks.DragDropNodeCopyEnabled = False
        Me.atChromeBookmarks.GridColumnLines = False
        Me.atChromeBookmarks.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atChromeBookmarks.Location = New System.Drawing.Point(0, 0)
        Me.atChromeBookmarks.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.atChromeBookmarks.Name = "atChromeBookmarks"
        Me.atChromeBookmarks.NodesConnector = Me.NodeConnector3
        Me.atChromeBookmarks.NodeStyle = Me.ElementStyle5
        Me.atChromeBookmarks.PathSeparator = ";"
        Me.atChromeBookmarks.Size = New System.Drawing.Size(944, 540)
        Me.atChromeBookmarks.Styles.Add(Me.ElementStyle5)
        Me.atChromeBookmarks.Styles.Add(Me.ElementStyle6)
        Me.atChromeBookmarks.TabIndex = 5
        '
        'chChromeName
        '
        Me.chChromeName.Name = "chChromeName"
        Me.chChromeName.Text = "Name"
        Me.chChromeName.Width.Absolute = 340
        '
        'chChromeUrl
        '
        Me.chChromeUrl.Name = "chChromeUrl"
        Me.chChromeUrl.Text = "URL"
        Me.chChromeUrl.Width.Absolute = 170
        '
        'chChromeCreationDate
        '
        Me.chChromeCreationDate.Name = "chChromeCreationDate"
        Me.chChromeCreationDate.Text = "Creation Date"
        Me.chChromeCreationDate.Width.Absolute = 120
        '
        'chChromeType
        '
        Me.chChromeType.Name = "chChromeType"
        Me.chChromeType.Text = "Type"
        Me.chChromeType.Width.Absolute = 150
        '
        'chChromeGuid
        '
        Me.chChromeGuid.Name = "chChromeGuid"
        Me.chChromeGuid.Text = "Guid"
        Me.chChromeGuid.Width.Absolute = 80
        '
        'chChromeID
        '
        Me.chChromeID.Name = "chChromeID"
        Me.chChromeID.Text = "ID"
        Me.chChromeID.Width.Absolute = 70
        '
        'chChromeIP
        '
        Me.chChromeIP.Name = "chChromeIP"
        Me.chChromeIP.Text = "IP Adress"
        Me.chChromeIP.Width.Absolute = 110
        '
        'chChromeResponse
        '
        Me.chChromeResponse.Name = "chChromeResponse"
        Me.chChromeResponse.Text = "Response"
        Me.chChromeResponse.Width.Absolute = 150
        '
        'NodeConnector3
        '
        Me.NodeConnector3.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle5
        '
        Me.ElementStyle5.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle5.Name = "ElementStyle5"
        Me.ElementStyle5.TextColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle6
        '
        Me.ElementStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ElementStyle6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ElementStyle6.BackColorGradientAngle = 90
        Me.ElementStyle6.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle6.BorderBottomWidth = 1
        Me.ElementStyle6.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle6.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle6.BorderLeftWidth = 1
        Me.ElementStyle6.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle6.BorderRightWidth = 1
        Me.ElementStyle6.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle6.BorderTopWidth = 1
        Me.ElementStyle6.CornerDiameter = 4
        Me.ElementStyle6.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle6.Description = "Gray"
        Me.ElementStyle6.Name = "ElementStyle6"
        Me.ElementStyle6.PaddingBottom = 1
        Me.ElementStyle6.PaddingLeft = 1
        Me.ElementStyle6.PaddingRight = 1
        Me.ElementStyle6.PaddingTop = 1
        Me.ElementStyle6.TextColor = System.Drawing.Color.Black
        '
        'stiChrome
        '
        Me.stiChrome.AttachedControl = Me.SuperTabControlPanel3
        Me.stiChrome.GlobalItem = False
        Me.stiChrome.Name = "stiChrome"
        Me.stiChrome.Symbol = ""
        Me.stiChrome.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.stiChrome.Text = "Google Chrome"
        '
        'SuperTabControlPanel2
        '
        Me.SuperTabControlPanel2.Controls.Add(Me.atEdgeBookmarks)
        Me.SuperTabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel2.Location = New System.Drawing.Point(0, 37)
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.Size = New System.Drawing.Size(944, 543)
        Me.SuperTabControlPanel2.TabIndex = 0
        Me.SuperTabControlPanel2.TabItem = Me.stiEdgeChromium
        '
        'atEdgeBookmarks
        '
        Me.atEdgeBookmarks.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atEdgeBookmarks.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atEdgeBookmarks.BackgroundStyle.Class = "TreeBorderKey"
        Me.atEdgeBookmarks.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeName)
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeUrl)
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeCreationDate)
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeType)
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeGuid)
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeID)
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeIP)
        Me.atEdgeBookmarks.Columns.Add(Me.chEdgeResponse)
        Me.atEdgeBookmarks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atEdgeBookmarks.DragDropEnabled = False
        Me.atEdgeBookmarks.DragDropNodeCopyEnabled = False
        Me.atEdgeBookmarks.GridColumnLines = False
        Me.atEdgeBookmarks.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atEdgeBookmarks.Location = New System.Drawing.Point(0, 0)
        Me.atEdgeBookmarks.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.atEdgeBookmarks.Name = "atEdgeBookmarks"
        Me.atEdgeBookmarks.NodesConnector = Me.NodeConnector2
        Me.atEdgeBookmarks.NodeStyle = Me.ElementStyle3
        Me.atEdgeBookmarks.PathSeparator = ";"
        Me.atEdgeBookmarks.Size = New System.Drawing.Size(944, 543)
        Me.atEdgeBookmarks.Styles.Add(Me.ElementStyle3)
        Me.atEdgeBookmarks.Styles.Add(Me.ElementStyle4)
        Me.atEdgeBookmarks.TabIndex = 6
        '
        'chEdgeName
        '
        Me.chEdgeName.Name = "chEdgeName"
        Me.chEdgeName.Text = "Name"
        Me.chEdgeName.Width.Absolute = 340
        '
        'chEdgeUrl
        '
        Me.chEdgeUrl.Name = "chEdgeUrl"
        Me.chEdgeUrl.Text = "URL"
        Me.chEdgeUrl.Width.Absolute = 170
        '
        'chEdgeCreationDate
        '
        Me.chEdgeCreationDate.Name = "chEdgeCreationDate"
        Me.chEdgeCreationDate.Text = "Creation Date"
        Me.chEdgeCreationDate.Width.Absolute = 120
        '
        'chEdgeType
        '
        Me.chEdgeType.Name = "chEdgeType"
        Me.chEdgeType.Text = "Type"
        Me.chEdgeType.Width.Absolute = 150
        '
        'chEdgeGuid
        '
        Me.chEdgeGuid.Name = "chEdgeGuid"
        Me.chEdgeGuid.Text = "Guid"
        Me.chEdgeGuid.Width.Absolute = 80
        '
        'chEdgeID
        '
        Me.chEdgeID.Name = "chEdgeID"
        Me.chEdgeID.Text = "ID"
        Me.chEdgeID.Width.Absolute = 70
        '
        'chEdgeIP
        '
        Me.chEdgeIP.Name = "chEdgeIP"
        Me.chEdgeIP.Text = "IP Adress"
        Me.chEdgeIP.Width.Absolute = 110
        '
        'chEdgeResponse
        '
        Me.chEdgeResponse.Name = "chEdgeResponse"
        Me.chEdgeResponse.Text = "Response"
        Me.chEdgeResponse.Width.Absolute = 150
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle3
        '
        Me.ElementStyle3.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle3.Name = "ElementStyle3"
        Me.ElementStyle3.TextColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle4
        '
        Me.ElementStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ElementStyle4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ElementStyle4.BackColorGradientAngle = 90
        Me.ElementStyle4.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderBottomWidth = 1
        Me.ElementStyle4.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle4.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderLeftWidth = 1
        Me.ElementStyle4.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderRightWidth = 1
        Me.ElementStyle4.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderTopWidth = 1
        Me.ElementStyle4.CornerDiameter = 4
        Me.ElementStyle4.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle4.Description = "Gray"
        Me.ElementStyle4.Name = "ElementStyle4"
        Me.ElementStyle4.PaddingBottom = 1
        Me.ElementStyle4.PaddingLeft = 1
        Me.ElementStyle4.PaddingRight = 1
        Me.ElementStyle4.PaddingTop = 1
        Me.ElementStyle4.TextColor = System.Drawing.Color.Black
        '
        'stiEdgeChromium
        '
        Me.stiEdgeChromium.AttachedControl = Me.SuperTabControlPanel2
        Me.stiEdgeChromium.GlobalItem = False
        Me.stiEdgeChromium.Name = "stiEdgeChromium"
        Me.stiEdgeChromium.Symbol = ""
        Me.stiEdgeChromium.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.stiEdgeChromium.Text = "Edge Chromium"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(944, 646)
        Me.Controls.Add(Me.SuperTabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Bar1)
        Me.Font = New System.Drawing.Font("Microsoft PhagsPa", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.TabCPIE11Property2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.grpIE11Download.ResumeLayout(False)
        Me.grpIE11Download.PerformLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel3.ResumeLayout(False)
        CType(Me.atChromeBookmarks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel2.ResumeLayout(False)
        CType(Me.atEdgeBookmarks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCPIE11Property2 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnXCreateIE11NoAddonsShortcut As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXCreateIE11EnableInPrivateShortcut As DevComponents.DotNetBar.ButtonX
    Friend WithEvents grpIE11Download As System.Windows.Forms.GroupBox
    Friend WithEvents txbIE11DownLoadPath As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents cbIE11CheckExeSignatures As System.Windows.Forms.CheckBox
    Friend WithEvents lblDownloadFolder As System.Windows.Forms.Label
    Friend WithEvents cbIE11NotNotifyDownloadComplete As System.Windows.Forms.CheckBox
    Friend WithEvents TimerFindText As System.Windows.Forms.Timer
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents liStatus As DevComponents.DotNetBar.LabelItem
    Friend WithEvents pbiStatus As DevComponents.DotNetBar.ProgressBarItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnxStartCheck As DevComponents.DotNetBar.ButtonX
    Private WithEvents tbxFind As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnxOpen As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnxOptions As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnxDelete As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents stiChrome As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents atChromeBookmarks As DevComponents.AdvTree.AdvTree
    Private WithEvents chChromeName As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chChromeUrl As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chChromeCreatedDate As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chChromeType As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chChromeGuid As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chChromeID As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector3 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle5 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle6 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents chChromeIP As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chChromeResponse As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents cbSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents atEdgeBookmarks As DevComponents.AdvTree.AdvTree
    Private WithEvents chEdgeName As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chEdgeUrl As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chEdgeCreatedDate As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chEdgeType As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chEdgeGuid As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chEdgeID As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chEdgeIP As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chEdgeResponse As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle4 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents stiEdgeChromium As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents chEdgeCreationDate As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chChromeCreationDate As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents sbToggle As DevComponents.DotNetBar.Controls.SymbolBox

End Class
