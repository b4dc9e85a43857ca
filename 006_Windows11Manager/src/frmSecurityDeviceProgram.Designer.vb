Partial Class frmSecurityDeviceProgram
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.stcpHideDrives = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.gbUnmount = New System.Windows.Forms.GroupBox()
        Me.epUnmountPartition = New DevComponents.DotNetBar.ExpandablePanel()
        Me.btnxCancelAssignLetter = New DevComponents.DotNetBar.ButtonX()
        Me.btnxOKAssignLetter = New DevComponents.DotNetBar.ButtonX()
        Me.cbUnusedLetters = New System.Windows.Forms.ComboBox()
        Me.atVolume = New DevComponents.AdvTree.AdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector6 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle10 = New DevComponents.DotNetBar.ElementStyle()
        Me.sbUnmountPartitionHelp = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.btnxMount = New DevComponents.DotNetBar.ButtonX()
        Me.btnxUnmount = New DevComponents.DotNetBar.ButtonX()
        Me.gbHideDrive = New System.Windows.Forms.GroupBox()
        Me.atHideDrive = New DevComponents.AdvTree.AdvTree()
        Me.chHiddenLetter = New DevComponents.AdvTree.ColumnHeader()
        Me.chHiddenVolume = New DevComponents.AdvTree.ColumnHeader()
        Me.chHiddenCU = New DevComponents.AdvTree.ColumnHeader()
        Me.chRestrictedCU = New DevComponents.AdvTree.ColumnHeader()
        Me.chHiddenAU = New DevComponents.AdvTree.ColumnHeader()
        Me.chRestrictedAU = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.sbHidePartitionHelp = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.btnXApplyHideDrive = New DevComponents.DotNetBar.ButtonX()
        Me.stiHideDrives = New DevComponents.DotNetBar.SuperTabItem()
        Me.stcpRSD = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.gbDiskWriteProtection = New System.Windows.Forms.GroupBox()
        Me.atDiskWP = New DevComponents.AdvTree.AdvTree()
        Me.chDiskName = New DevComponents.AdvTree.ColumnHeader()
        Me.chDiskPartition = New DevComponents.AdvTree.ColumnHeader()
        Me.chDiskType = New DevComponents.AdvTree.ColumnHeader()
        Me.chDiskSize = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle3 = New DevComponents.DotNetBar.ElementStyle()
        Me.sbDiskWriteProtection = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.btnXEnableDiskWriteProtection = New DevComponents.DotNetBar.ButtonX()
        Me.btnXRestoreDiskWriteProtection = New DevComponents.DotNetBar.ButtonX()
        Me.cbbDeny_All = New System.Windows.Forms.CheckBox()
        Me.grbDeny_All = New System.Windows.Forms.GroupBox()
        Me.gbUSBAccessMode = New System.Windows.Forms.GroupBox()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rbUSBDisabled = New System.Windows.Forms.RadioButton()
        Me.rbUSBReadOnly = New System.Windows.Forms.RadioButton()
        Me.rbUSBFullAccess = New System.Windows.Forms.RadioButton()
        Me.cbDenyRemovableDevices = New System.Windows.Forms.CheckBox()
        Me.cbDisableOnSoftRemove = New System.Windows.Forms.CheckBox()
        Me.cbDisableRemovableDriveIndexing = New System.Windows.Forms.CheckBox()
        Me.btnXRestoreRemovableStorage = New DevComponents.DotNetBar.ButtonX()
        Me.btnXSaveRemovableStorage = New DevComponents.DotNetBar.ButtonX()
        Me.stiStorageDevice = New DevComponents.DotNetBar.SuperTabItem()
        Me.stcpRestrictPrograms = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.gbRunEXE = New System.Windows.Forms.GroupBox()
        Me.atProgramRun = New DevComponents.AdvTree.AdvTree()
        Me.chProgramRunSN = New DevComponents.AdvTree.ColumnHeader()
        Me.chProgramRunName = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector4 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle6 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle7 = New DevComponents.DotNetBar.ElementStyle()
        Me.sbAppCanRunHelp = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.btnXSaveRunExe = New DevComponents.DotNetBar.ButtonX()
        Me.btnXRemoveRunExe = New DevComponents.DotNetBar.ButtonX()
        Me.btnXAddRunExe = New DevComponents.DotNetBar.ButtonX()
        Me.gbRestrictEXE = New System.Windows.Forms.GroupBox()
        Me.atRestrictedProgram = New DevComponents.AdvTree.AdvTree()
        Me.chRestrictedProgramName = New DevComponents.AdvTree.ColumnHeader()
        Me.chRestrictedProgramPath = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector3 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle4 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle5 = New DevComponents.DotNetBar.ElementStyle()
        Me.sbRestrictAppHelp = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.btnXSaveRestrictExe = New DevComponents.DotNetBar.ButtonX()
        Me.btnXRemoveRestrictExe = New DevComponents.DotNetBar.ButtonX()
        Me.btnXAddRestrictEXE = New DevComponents.DotNetBar.ButtonX()
        Me.stiRestrictProgram = New DevComponents.DotNetBar.SuperTabItem()
        Me.stcpDiskImmunity = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.sbImmunityHelp = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.cbImmunitySelectAll = New System.Windows.Forms.CheckBox()
        Me.btnXUnimmunize = New DevComponents.DotNetBar.ButtonX()
        Me.btnXImmunize = New DevComponents.DotNetBar.ButtonX()
        Me.btnxSystemAutoPlay = New DevComponents.DotNetBar.ButtonX()
        Me.atDiskImmunity = New DevComponents.AdvTree.AdvTree()
        Me.chDIName = New DevComponents.AdvTree.ColumnHeader()
        Me.chDIVolume = New DevComponents.AdvTree.ColumnHeader()
        Me.chDIType = New DevComponents.AdvTree.ColumnHeader()
        Me.chDIFileSystem = New DevComponents.AdvTree.ColumnHeader()
        Me.chDIImmunized = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector5 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle8 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle9 = New DevComponents.DotNetBar.ElementStyle()
        Me.stiDiskImmunity = New DevComponents.DotNetBar.SuperTabItem()
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip()
        Me.OFDExe = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.stcpHideDrives.SuspendLayout()
        Me.gbUnmount.SuspendLayout()
        CType(Me.atVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.epUnmountPartition.SuspendLayout()
        Me.gbHideDrive.SuspendLayout()
        CType(Me.atHideDrive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stcpRSD.SuspendLayout()
        Me.gbDiskWriteProtection.SuspendLayout()
        CType(Me.atDiskWP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbDeny_All.SuspendLayout()
        Me.gbUSBAccessMode.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stcpRestrictPrograms.SuspendLayout()
        Me.gbRunEXE.SuspendLayout()
        CType(Me.atProgramRun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRestrictEXE.SuspendLayout()
        CType(Me.atRestrictedProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stcpDiskImmunity.SuspendLayout()
        CType(Me.atDiskImmunity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnXCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 575)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(880, 45)
        Me.Panel1.TabIndex = 1
        '
        'btnXCancel
        '
        Me.btnXCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXCancel.Location = New System.Drawing.Point(782, 8)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 29)
        Me.btnXCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXCancel.TabIndex = 0
        Me.btnXCancel.Text = "Cancel"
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
        Me.SuperTabControl1.Controls.Add(Me.stcpHideDrives)
        Me.SuperTabControl1.Controls.Add(Me.stcpRSD)
        Me.SuperTabControl1.Controls.Add(Me.stcpRestrictPrograms)
        Me.SuperTabControl1.Controls.Add(Me.stcpDiskImmunity)
        Me.SuperTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.Size = New System.Drawing.Size(880, 575)
        Me.SuperTabControl1.TabFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.SuperTabControl1.TabIndex = 0
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.stiHideDrives, Me.stiStorageDevice, Me.stiRestrictProgram, Me.stiDiskImmunity})
        '
        'stcpHideDrives
        '
        Me.stcpHideDrives.Controls.Add(Me.gbUnmount)
        Me.stcpHideDrives.Controls.Add(Me.gbHideDrive)
        Me.stcpHideDrives.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stcpHideDrives.Location = New System.Drawing.Point(0, 28)
        Me.stcpHideDrives.Name = "stcpHideDrives"
        Me.stcpHideDrives.Size = New System.Drawing.Size(880, 547)
        Me.stcpHideDrives.TabIndex = 1
        Me.stcpHideDrives.TabItem = Me.stiHideDrives
        '
        'gbUnmount
        '
        Me.gbUnmount.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbUnmount.Controls.Add(Me.epUnmountPartition)
        Me.gbUnmount.Controls.Add(Me.atVolume)
        Me.gbUnmount.Controls.Add(Me.sbUnmountPartitionHelp)
        Me.gbUnmount.Controls.Add(Me.btnxMount)
        Me.gbUnmount.Controls.Add(Me.btnxUnmount)
        Me.gbUnmount.Location = New System.Drawing.Point(12, 316)
        Me.gbUnmount.Name = "gbUnmount"
        Me.gbUnmount.Size = New System.Drawing.Size(856, 222)
        Me.gbUnmount.TabIndex = 1
        Me.gbUnmount.TabStop = False
        Me.gbUnmount.Text = "Mount and Unmount Partitions"
        '
        'epUnmountPartition
        '
        Me.epUnmountPartition.CanvasColor = System.Drawing.SystemColors.Control
        Me.epUnmountPartition.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.epUnmountPartition.Controls.Add(Me.btnxCancelAssignLetter)
        Me.epUnmountPartition.Controls.Add(Me.btnxOKAssignLetter)
        Me.epUnmountPartition.Controls.Add(Me.cbUnusedLetters)
        Me.epUnmountPartition.DisabledBackColor = System.Drawing.Color.Empty
        Me.epUnmountPartition.HideControlsWhenCollapsed = True
        Me.epUnmountPartition.Location = New System.Drawing.Point(278, 30)
        Me.epUnmountPartition.Name = "epUnmountPartition"
        Me.epUnmountPartition.Size = New System.Drawing.Size(300, 110)
        Me.epUnmountPartition.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.epUnmountPartition.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.epUnmountPartition.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.epUnmountPartition.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.epUnmountPartition.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.epUnmountPartition.Style.GradientAngle = 90
        Me.epUnmountPartition.TabIndex = 0
        Me.epUnmountPartition.TitleHeight = 26
        Me.epUnmountPartition.TitleStyle.Alignment = System.Drawing.StringAlignment.Center
        Me.epUnmountPartition.TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.epUnmountPartition.TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.epUnmountPartition.TitleStyle.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
        Me.epUnmountPartition.TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.epUnmountPartition.TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.epUnmountPartition.TitleStyle.GradientAngle = 90
        Me.epUnmountPartition.TitleText = "Assign a Drive Letter"
        '
        'btnxCancelAssignLetter
        '
        Me.btnxCancelAssignLetter.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxCancelAssignLetter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnxCancelAssignLetter.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxCancelAssignLetter.Location = New System.Drawing.Point(212, 56)
        Me.btnxCancelAssignLetter.Name = "btnxCancelAssignLetter"
        Me.btnxCancelAssignLetter.Size = New System.Drawing.Size(76, 29)
        Me.btnxCancelAssignLetter.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxCancelAssignLetter.TabIndex = 2
        Me.btnxCancelAssignLetter.Text = "Cancel"
        '
        'btnxOKAssignLetter
        '
        Me.btnxOKAssignLetter.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxOKAssignLetter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnxOKAssignLetter.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxOKAssignLetter.Location = New System.Drawing.Point(130, 56)
        Me.btnxOKAssignLetter.Name = "btnxOKAssignLetter"
        Me.btnxOKAssignLetter.Size = New System.Drawing.Size(76, 29)
        Me.btnxOKAssignLetter.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxOKAssignLetter.TabIndex = 1
        Me.btnxOKAssignLetter.Text = "OK"
        '
        'cbUnusedLetters
        '
        Me.cbUnusedLetters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnusedLetters.FormattingEnabled = True
        Me.cbUnusedLetters.Location = New System.Drawing.Point(16, 59)
        Me.cbUnusedLetters.Name = "cbUnusedLetters"
        Me.cbUnusedLetters.Size = New System.Drawing.Size(100, 23)
        Me.cbUnusedLetters.TabIndex = 0
        '
        'atVolume
        '
        Me.atVolume.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atVolume.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.atVolume.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atVolume.BackgroundStyle.Class = "TreeBorderKey"
        Me.atVolume.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atVolume.DragDropEnabled = False
        Me.atVolume.DragDropNodeCopyEnabled = False
        Me.atVolume.ExpandWidth = 0
        Me.atVolume.GridColumnLines = False
        Me.atVolume.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atVolume.Location = New System.Drawing.Point(12, 22)
        Me.atVolume.Name = "atVolume"
        Me.atVolume.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.atVolume.NodesConnector = Me.NodeConnector6
        Me.atVolume.NodeStyle = Me.ElementStyle10
        Me.atVolume.PathSeparator = ";"
        Me.atVolume.Size = New System.Drawing.Size(832, 150)
        Me.atVolume.Styles.Add(Me.ElementStyle10)
        Me.atVolume.TabIndex = 1
        Me.atVolume.View = DevComponents.AdvTree.eView.Tile
        '
        'NodeConnector6
        '
        Me.NodeConnector6.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle10
        '
        Me.ElementStyle10.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle10.Name = "ElementStyle10"
        Me.ElementStyle10.TextColor = System.Drawing.SystemColors.WindowText
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        Me.Node1.Text = "Node1"
        '
        'sbUnmountPartitionHelp
        '
        Me.sbUnmountPartitionHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbUnmountPartitionHelp.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sbUnmountPartitionHelp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbUnmountPartitionHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.sbUnmountPartitionHelp.Location = New System.Drawing.Point(12, 184)
        Me.sbUnmountPartitionHelp.Name = "sbUnmountPartitionHelp"
        Me.sbUnmountPartitionHelp.Size = New System.Drawing.Size(24, 24)
        Me.sbUnmountPartitionHelp.Symbol = ""
        Me.sbUnmountPartitionHelp.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbUnmountPartitionHelp.TabIndex = 2
        '
        'btnxMount
        '
        Me.btnxMount.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxMount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxMount.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxMount.Enabled = False
        Me.btnxMount.Location = New System.Drawing.Point(666, 182)
        Me.btnxMount.Name = "btnxMount"
        Me.btnxMount.Size = New System.Drawing.Size(86, 29)
        Me.btnxMount.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxMount.TabIndex = 3
        Me.btnxMount.Text = "Mount"
        '
        'btnxUnmount
        '
        Me.btnxUnmount.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxUnmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxUnmount.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxUnmount.Enabled = False
        Me.btnxUnmount.Location = New System.Drawing.Point(758, 182)
        Me.btnxUnmount.Name = "btnxUnmount"
        Me.btnxUnmount.Size = New System.Drawing.Size(86, 29)
        Me.btnxUnmount.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxUnmount.TabIndex = 4
        Me.btnxUnmount.Text = "Unmount"
        '
        'gbHideDrive
        '
        Me.gbHideDrive.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbHideDrive.Controls.Add(Me.atHideDrive)
        Me.gbHideDrive.Controls.Add(Me.sbHidePartitionHelp)
        Me.gbHideDrive.Controls.Add(Me.btnXApplyHideDrive)
        Me.gbHideDrive.Location = New System.Drawing.Point(12, 8)
        Me.gbHideDrive.Name = "gbHideDrive"
        Me.gbHideDrive.Size = New System.Drawing.Size(856, 300)
        Me.gbHideDrive.TabIndex = 0
        Me.gbHideDrive.TabStop = False
        Me.gbHideDrive.Text = "Hide Drives"
        '
        'atHideDrive
        '
        Me.atHideDrive.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atHideDrive.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.atHideDrive.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atHideDrive.BackgroundStyle.Class = "TreeBorderKey"
        Me.atHideDrive.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atHideDrive.Columns.Add(Me.chHiddenLetter)
        Me.atHideDrive.Columns.Add(Me.chHiddenVolume)
        Me.atHideDrive.Columns.Add(Me.chHiddenCU)
        Me.atHideDrive.Columns.Add(Me.chRestrictedCU)
        Me.atHideDrive.Columns.Add(Me.chHiddenAU)
        Me.atHideDrive.Columns.Add(Me.chRestrictedAU)
        Me.atHideDrive.DragDropEnabled = False
        Me.atHideDrive.DragDropNodeCopyEnabled = False
        Me.atHideDrive.GridColumnLines = False
        Me.atHideDrive.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atHideDrive.Location = New System.Drawing.Point(12, 22)
        Me.atHideDrive.Name = "atHideDrive"
        Me.atHideDrive.NodesConnector = Me.NodeConnector1
        Me.atHideDrive.NodeStyle = Me.ElementStyle1
        Me.atHideDrive.PathSeparator = ";"
        Me.atHideDrive.Size = New System.Drawing.Size(832, 230)
        Me.atHideDrive.Styles.Add(Me.ElementStyle1)
        Me.atHideDrive.TabIndex = 0
        '
        'chHiddenLetter
        '
        Me.chHiddenLetter.Name = "chHiddenLetter"
        Me.chHiddenLetter.Text = "Drive"
        Me.chHiddenLetter.Width.Absolute = 80
        '
        'chHiddenVolume
        '
        Me.chHiddenVolume.Name = "chHiddenVolume"
        Me.chHiddenVolume.Text = "Volume"
        Me.chHiddenVolume.Width.Absolute = 180
        '
        'chHiddenCU
        '
        Me.chHiddenCU.Name = "chHiddenCU"
        Me.chHiddenCU.Text = "Hidden(CU)"
        Me.chHiddenCU.Width.Absolute = 140
        '
        'chRestrictedCU
        '
        Me.chRestrictedCU.Name = "chRestrictedCU"
        Me.chRestrictedCU.Text = "Restricted(CU)"
        Me.chRestrictedCU.Width.Absolute = 140
        '
        'chHiddenAU
        '
        Me.chHiddenAU.Name = "chHiddenAU"
        Me.chHiddenAU.Text = "Hidden(AU)"
        Me.chHiddenAU.Width.Absolute = 140
        '
        'chRestrictedAU
        '
        Me.chRestrictedAU.Name = "chRestrictedAU"
        Me.chRestrictedAU.Text = "Restricted(AU)"
        Me.chRestrictedAU.Width.Absolute = 140
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.WindowText
        '
        'sbHidePartitionHelp
        '
        Me.sbHidePartitionHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbHidePartitionHelp.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sbHidePartitionHelp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbHidePartitionHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.sbHidePartitionHelp.Location = New System.Drawing.Point(12, 262)
        Me.sbHidePartitionHelp.Name = "sbHidePartitionHelp"
        Me.sbHidePartitionHelp.Size = New System.Drawing.Size(24, 24)
        Me.sbHidePartitionHelp.Symbol = ""
        Me.sbHidePartitionHelp.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbHidePartitionHelp.TabIndex = 1
        '
        'btnXApplyHideDrive
        '
        Me.btnXApplyHideDrive.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXApplyHideDrive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXApplyHideDrive.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXApplyHideDrive.Location = New System.Drawing.Point(758, 260)
        Me.btnXApplyHideDrive.Name = "btnXApplyHideDrive"
        Me.btnXApplyHideDrive.Size = New System.Drawing.Size(86, 29)
        Me.btnXApplyHideDrive.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXApplyHideDrive.TabIndex = 2
        Me.btnXApplyHideDrive.Text = "Apply"
        '
        'stiHideDrives
        '
        Me.stiHideDrives.AttachedControl = Me.stcpHideDrives
        Me.stiHideDrives.GlobalItem = False
        Me.stiHideDrives.Name = "stiHideDrives"
        Me.stiHideDrives.Text = "Hide Drives"
        '
        'stcpRSD
        '
        Me.stcpRSD.Controls.Add(Me.gbDiskWriteProtection)
        Me.stcpRSD.Controls.Add(Me.cbbDeny_All)
        Me.stcpRSD.Controls.Add(Me.grbDeny_All)
        Me.stcpRSD.Controls.Add(Me.btnXRestoreRemovableStorage)
        Me.stcpRSD.Controls.Add(Me.btnXSaveRemovableStorage)
        Me.stcpRSD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stcpRSD.Location = New System.Drawing.Point(0, 28)
        Me.stcpRSD.Name = "stcpRSD"
        Me.stcpRSD.Size = New System.Drawing.Size(880, 547)
        Me.stcpRSD.TabIndex = 0
        Me.stcpRSD.TabItem = Me.stiStorageDevice
        '
        'gbDiskWriteProtection
        '
        Me.gbDiskWriteProtection.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDiskWriteProtection.Controls.Add(Me.atDiskWP)
        Me.gbDiskWriteProtection.Controls.Add(Me.sbDiskWriteProtection)
        Me.gbDiskWriteProtection.Controls.Add(Me.btnXEnableDiskWriteProtection)
        Me.gbDiskWriteProtection.Controls.Add(Me.btnXRestoreDiskWriteProtection)
        Me.gbDiskWriteProtection.Location = New System.Drawing.Point(12, 276)
        Me.gbDiskWriteProtection.Name = "gbDiskWriteProtection"
        Me.gbDiskWriteProtection.Size = New System.Drawing.Size(856, 262)
        Me.gbDiskWriteProtection.TabIndex = 4
        Me.gbDiskWriteProtection.TabStop = False
        Me.gbDiskWriteProtection.Text = "Disk Write Protection"
        '
        'atDiskWP
        '
        Me.atDiskWP.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atDiskWP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.atDiskWP.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atDiskWP.BackgroundStyle.Class = "TreeBorderKey"
        Me.atDiskWP.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atDiskWP.Columns.Add(Me.chDiskName)
        Me.atDiskWP.Columns.Add(Me.chDiskPartition)
        Me.atDiskWP.Columns.Add(Me.chDiskType)
        Me.atDiskWP.Columns.Add(Me.chDiskSize)
        Me.atDiskWP.DragDropEnabled = False
        Me.atDiskWP.DragDropNodeCopyEnabled = False
        Me.atDiskWP.GridColumnLines = False
        Me.atDiskWP.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atDiskWP.Location = New System.Drawing.Point(12, 22)
        Me.atDiskWP.Name = "atDiskWP"
        Me.atDiskWP.NodesConnector = Me.NodeConnector2
        Me.atDiskWP.NodeStyle = Me.ElementStyle2
        Me.atDiskWP.PathSeparator = ";"
        Me.atDiskWP.Size = New System.Drawing.Size(832, 190)
        Me.atDiskWP.Styles.Add(Me.ElementStyle2)
        Me.atDiskWP.Styles.Add(Me.ElementStyle3)
        Me.atDiskWP.TabIndex = 0
        '
        'chDiskName
        '
        Me.chDiskName.Name = "chDiskName"
        Me.chDiskName.Text = "Name"
        Me.chDiskName.Width.Absolute = 260
        '
        'chDiskPartition
        '
        Me.chDiskPartition.Name = "chDiskPartition"
        Me.chDiskPartition.Text = "Partition"
        Me.chDiskPartition.Width.Absolute = 200
        '
        'chDiskType
        '
        Me.chDiskType.Name = "chDiskType"
        Me.chDiskType.Text = "Bootable"
        Me.chDiskType.Width.Absolute = 120
        '
        'chDiskSize
        '
        Me.chDiskSize.Name = "chDiskSize"
        Me.chDiskSize.Text = "Size"
        Me.chDiskSize.Width.Absolute = 140
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle3
        '
        Me.ElementStyle3.BackColor = System.Drawing.SystemColors.Highlight
        Me.ElementStyle3.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle3.Name = "ElementStyle3"
        Me.ElementStyle3.TextColor = System.Drawing.SystemColors.HighlightText
        '
        'sbDiskWriteProtection
        '
        Me.sbDiskWriteProtection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbDiskWriteProtection.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sbDiskWriteProtection.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbDiskWriteProtection.Cursor = System.Windows.Forms.Cursors.Help
        Me.sbDiskWriteProtection.Location = New System.Drawing.Point(12, 224)
        Me.sbDiskWriteProtection.Name = "sbDiskWriteProtection"
        Me.sbDiskWriteProtection.Size = New System.Drawing.Size(24, 24)
        Me.sbDiskWriteProtection.Symbol = ""
        Me.sbDiskWriteProtection.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbDiskWriteProtection.TabIndex = 1
        '
        'btnXEnableDiskWriteProtection
        '
        Me.btnXEnableDiskWriteProtection.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXEnableDiskWriteProtection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXEnableDiskWriteProtection.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXEnableDiskWriteProtection.Enabled = False
        Me.btnXEnableDiskWriteProtection.Location = New System.Drawing.Point(666, 222)
        Me.btnXEnableDiskWriteProtection.Name = "btnXEnableDiskWriteProtection"
        Me.btnXEnableDiskWriteProtection.Size = New System.Drawing.Size(86, 29)
        Me.btnXEnableDiskWriteProtection.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXEnableDiskWriteProtection.TabIndex = 2
        Me.btnXEnableDiskWriteProtection.Text = "Enable"
        '
        'btnXRestoreDiskWriteProtection
        '
        Me.btnXRestoreDiskWriteProtection.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRestoreDiskWriteProtection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXRestoreDiskWriteProtection.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXRestoreDiskWriteProtection.Enabled = False
        Me.btnXRestoreDiskWriteProtection.Location = New System.Drawing.Point(758, 222)
        Me.btnXRestoreDiskWriteProtection.Name = "btnXRestoreDiskWriteProtection"
        Me.btnXRestoreDiskWriteProtection.Size = New System.Drawing.Size(86, 29)
        Me.btnXRestoreDiskWriteProtection.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXRestoreDiskWriteProtection.TabIndex = 3
        Me.btnXRestoreDiskWriteProtection.Text = "Restore"
        '
        'cbbDeny_All
        '
        Me.cbbDeny_All.AutoSize = True
        Me.cbbDeny_All.Location = New System.Drawing.Point(24, 14)
        Me.cbbDeny_All.Name = "cbbDeny_All"
        Me.cbbDeny_All.Size = New System.Drawing.Size(288, 19)
        Me.cbbDeny_All.TabIndex = 0
        Me.cbbDeny_All.Text = "Deny all access to removable storage devices"
        Me.cbbDeny_All.UseVisualStyleBackColor = True
        '
        'grbDeny_All
        '
        Me.grbDeny_All.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbDeny_All.Controls.Add(Me.gbUSBAccessMode)
        Me.grbDeny_All.Controls.Add(Me.cbDenyRemovableDevices)
        Me.grbDeny_All.Controls.Add(Me.cbDisableOnSoftRemove)
        Me.grbDeny_All.Controls.Add(Me.cbDisableRemovableDriveIndexing)
        Me.grbDeny_All.Location = New System.Drawing.Point(12, 40)
        Me.grbDeny_All.Name = "grbDeny_All"
        Me.grbDeny_All.Size = New System.Drawing.Size(856, 190)
        Me.grbDeny_All.TabIndex = 1
        Me.grbDeny_All.TabStop = False
        Me.grbDeny_All.Text = ""
        '
        'gbUSBAccessMode
        '
        Me.gbUSBAccessMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbUSBAccessMode.Controls.Add(Me.pictureBox1)
        Me.gbUSBAccessMode.Controls.Add(Me.rbUSBDisabled)
        Me.gbUSBAccessMode.Controls.Add(Me.rbUSBReadOnly)
        Me.gbUSBAccessMode.Controls.Add(Me.rbUSBFullAccess)
        Me.gbUSBAccessMode.Location = New System.Drawing.Point(12, 16)
        Me.gbUSBAccessMode.Name = "gbUSBAccessMode"
        Me.gbUSBAccessMode.Size = New System.Drawing.Size(400, 160)
        Me.gbUSBAccessMode.TabIndex = 0
        Me.gbUSBAccessMode.TabStop = False
        Me.gbUSBAccessMode.Text = "USB Storage Access Mode"
        '
        'pictureBox1
        '
        Me.pictureBox1.Location = New System.Drawing.Point(16, 30)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictureBox1.TabIndex = 3
        Me.pictureBox1.TabStop = False
        '
        'rbUSBDisabled
        '
        Me.rbUSBDisabled.AutoSize = True
        Me.rbUSBDisabled.Location = New System.Drawing.Point(100, 96)
        Me.rbUSBDisabled.Name = "rbUSBDisabled"
        Me.rbUSBDisabled.Size = New System.Drawing.Size(72, 19)
        Me.rbUSBDisabled.TabIndex = 2
        Me.rbUSBDisabled.Text = "Disabled"
        Me.rbUSBDisabled.UseVisualStyleBackColor = True
        '
        'rbUSBReadOnly
        '
        Me.rbUSBReadOnly.AutoSize = True
        Me.rbUSBReadOnly.Location = New System.Drawing.Point(100, 62)
        Me.rbUSBReadOnly.Name = "rbUSBReadOnly"
        Me.rbUSBReadOnly.Size = New System.Drawing.Size(78, 19)
        Me.rbUSBReadOnly.TabIndex = 1
        Me.rbUSBReadOnly.Text = "Read only"
        Me.rbUSBReadOnly.UseVisualStyleBackColor = True
        '
        'rbUSBFullAccess
        '
        Me.rbUSBFullAccess.AutoSize = True
        Me.rbUSBFullAccess.Checked = True
        Me.rbUSBFullAccess.Location = New System.Drawing.Point(100, 28)
        Me.rbUSBFullAccess.Name = "rbUSBFullAccess"
        Me.rbUSBFullAccess.Size = New System.Drawing.Size(90, 19)
        Me.rbUSBFullAccess.TabIndex = 0
        Me.rbUSBFullAccess.TabStop = True
        Me.rbUSBFullAccess.Text = "Full access"
        Me.rbUSBFullAccess.UseVisualStyleBackColor = True
        '
        'cbDenyRemovableDevices
        '
        Me.cbDenyRemovableDevices.AutoSize = True
        Me.cbDenyRemovableDevices.Location = New System.Drawing.Point(430, 34)
        Me.cbDenyRemovableDevices.Name = "cbDenyRemovableDevices"
        Me.cbDenyRemovableDevices.Size = New System.Drawing.Size(270, 19)
        Me.cbDenyRemovableDevices.TabIndex = 1
        Me.cbDenyRemovableDevices.Text = "Prevent installation of removable devices"
        Me.cbDenyRemovableDevices.UseVisualStyleBackColor = True
        '
        'cbDisableOnSoftRemove
        '
        Me.cbDisableOnSoftRemove.AutoSize = True
        Me.cbDisableOnSoftRemove.Location = New System.Drawing.Point(430, 74)
        Me.cbDisableOnSoftRemove.Name = "cbDisableOnSoftRemove"
        Me.cbDisableOnSoftRemove.Size = New System.Drawing.Size(354, 19)
        Me.cbDisableOnSoftRemove.TabIndex = 2
        Me.cbDisableOnSoftRemove.Text = "Power off a USB port after its device is safely removed"
        Me.cbDisableOnSoftRemove.UseVisualStyleBackColor = True
        '
        'cbDisableRemovableDriveIndexing
        '
        Me.cbDisableRemovableDriveIndexing.AutoSize = True
        Me.cbDisableRemovableDriveIndexing.Location = New System.Drawing.Point(430, 114)
        Me.cbDisableRemovableDriveIndexing.Name = "cbDisableRemovableDriveIndexing"
        Me.cbDisableRemovableDriveIndexing.Size = New System.Drawing.Size(198, 19)
        Me.cbDisableRemovableDriveIndexing.TabIndex = 3
        Me.cbDisableRemovableDriveIndexing.Text = "Do not index removable drives"
        Me.cbDisableRemovableDriveIndexing.UseVisualStyleBackColor = True
        '
        'btnXRestoreRemovableStorage
        '
        Me.btnXRestoreRemovableStorage.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRestoreRemovableStorage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXRestoreRemovableStorage.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXRestoreRemovableStorage.Location = New System.Drawing.Point(690, 238)
        Me.btnXRestoreRemovableStorage.Name = "btnXRestoreRemovableStorage"
        Me.btnXRestoreRemovableStorage.Size = New System.Drawing.Size(86, 29)
        Me.btnXRestoreRemovableStorage.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXRestoreRemovableStorage.TabIndex = 2
        Me.btnXRestoreRemovableStorage.Text = "Restore"
        '
        'btnXSaveRemovableStorage
        '
        Me.btnXSaveRemovableStorage.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSaveRemovableStorage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXSaveRemovableStorage.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXSaveRemovableStorage.Location = New System.Drawing.Point(782, 238)
        Me.btnXSaveRemovableStorage.Name = "btnXSaveRemovableStorage"
        Me.btnXSaveRemovableStorage.Size = New System.Drawing.Size(86, 29)
        Me.btnXSaveRemovableStorage.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXSaveRemovableStorage.TabIndex = 3
        Me.btnXSaveRemovableStorage.Text = "Save"
        '
        'stiStorageDevice
        '
        Me.stiStorageDevice.AttachedControl = Me.stcpRSD
        Me.stiStorageDevice.GlobalItem = False
        Me.stiStorageDevice.Name = "stiStorageDevice"
        Me.stiStorageDevice.Text = "Storage Devices"
        '
        'stcpRestrictPrograms
        '
        Me.stcpRestrictPrograms.Controls.Add(Me.gbRunEXE)
        Me.stcpRestrictPrograms.Controls.Add(Me.gbRestrictEXE)
        Me.stcpRestrictPrograms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stcpRestrictPrograms.Location = New System.Drawing.Point(0, 28)
        Me.stcpRestrictPrograms.Name = "stcpRestrictPrograms"
        Me.stcpRestrictPrograms.Size = New System.Drawing.Size(880, 547)
        Me.stcpRestrictPrograms.TabIndex = 0
        Me.stcpRestrictPrograms.TabItem = Me.stiRestrictProgram
        '
        'gbRunEXE
        '
        Me.gbRunEXE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbRunEXE.Controls.Add(Me.atProgramRun)
        Me.gbRunEXE.Controls.Add(Me.sbAppCanRunHelp)
        Me.gbRunEXE.Controls.Add(Me.btnXSaveRunExe)
        Me.gbRunEXE.Controls.Add(Me.btnXRemoveRunExe)
        Me.gbRunEXE.Controls.Add(Me.btnXAddRunExe)
        Me.gbRunEXE.Location = New System.Drawing.Point(444, 8)
        Me.gbRunEXE.Name = "gbRunEXE"
        Me.gbRunEXE.Size = New System.Drawing.Size(424, 530)
        Me.gbRunEXE.TabIndex = 1
        Me.gbRunEXE.TabStop = False
        Me.gbRunEXE.Text = "Only Allowed Programs Can Run"
        '
        'atProgramRun
        '
        Me.atProgramRun.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atProgramRun.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.atProgramRun.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atProgramRun.BackgroundStyle.Class = "TreeBorderKey"
        Me.atProgramRun.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atProgramRun.Columns.Add(Me.chProgramRunSN)
        Me.atProgramRun.Columns.Add(Me.chProgramRunName)
        Me.atProgramRun.DragDropEnabled = False
        Me.atProgramRun.DragDropNodeCopyEnabled = False
        Me.atProgramRun.GridColumnLines = False
        Me.atProgramRun.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atProgramRun.Location = New System.Drawing.Point(12, 22)
        Me.atProgramRun.Name = "atProgramRun"
        Me.atProgramRun.NodesConnector = Me.NodeConnector4
        Me.atProgramRun.NodeStyle = Me.ElementStyle6
        Me.atProgramRun.PathSeparator = ";"
        Me.atProgramRun.Size = New System.Drawing.Size(400, 458)
        Me.atProgramRun.Styles.Add(Me.ElementStyle6)
        Me.atProgramRun.Styles.Add(Me.ElementStyle7)
        Me.atProgramRun.TabIndex = 0
        '
        'chProgramRunSN
        '
        Me.chProgramRunSN.Name = "chProgramRunSN"
        Me.chProgramRunSN.Text = "No."
        Me.chProgramRunSN.Width.Absolute = 60
        '
        'chProgramRunName
        '
        Me.chProgramRunName.Name = "chProgramRunName"
        Me.chProgramRunName.Text = "Program"
        Me.chProgramRunName.Width.Absolute = 320
        '
        'NodeConnector4
        '
        Me.NodeConnector4.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle6
        '
        Me.ElementStyle6.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle6.Name = "ElementStyle6"
        Me.ElementStyle6.TextColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle7
        '
        Me.ElementStyle7.BackColor = System.Drawing.SystemColors.Highlight
        Me.ElementStyle7.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle7.Name = "ElementStyle7"
        Me.ElementStyle7.TextColor = System.Drawing.SystemColors.HighlightText
        '
        'sbAppCanRunHelp
        '
        Me.sbAppCanRunHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbAppCanRunHelp.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sbAppCanRunHelp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbAppCanRunHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.sbAppCanRunHelp.Location = New System.Drawing.Point(12, 492)
        Me.sbAppCanRunHelp.Name = "sbAppCanRunHelp"
        Me.sbAppCanRunHelp.Size = New System.Drawing.Size(24, 24)
        Me.sbAppCanRunHelp.Symbol = ""
        Me.sbAppCanRunHelp.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbAppCanRunHelp.TabIndex = 1
        '
        'btnXSaveRunExe
        '
        Me.btnXSaveRunExe.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSaveRunExe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXSaveRunExe.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXSaveRunExe.Location = New System.Drawing.Point(326, 490)
        Me.btnXSaveRunExe.Name = "btnXSaveRunExe"
        Me.btnXSaveRunExe.Size = New System.Drawing.Size(86, 29)
        Me.btnXSaveRunExe.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXSaveRunExe.TabIndex = 4
        Me.btnXSaveRunExe.Text = "Save"
        '
        'btnXRemoveRunExe
        '
        Me.btnXRemoveRunExe.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRemoveRunExe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXRemoveRunExe.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXRemoveRunExe.Enabled = False
        Me.btnXRemoveRunExe.Location = New System.Drawing.Point(234, 490)
        Me.btnXRemoveRunExe.Name = "btnXRemoveRunExe"
        Me.btnXRemoveRunExe.Size = New System.Drawing.Size(86, 29)
        Me.btnXRemoveRunExe.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXRemoveRunExe.TabIndex = 3
        Me.btnXRemoveRunExe.Text = "Remove"
        '
        'btnXAddRunExe
        '
        Me.btnXAddRunExe.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXAddRunExe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXAddRunExe.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXAddRunExe.Location = New System.Drawing.Point(142, 490)
        Me.btnXAddRunExe.Name = "btnXAddRunExe"
        Me.btnXAddRunExe.Size = New System.Drawing.Size(86, 29)
        Me.btnXAddRunExe.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXAddRunExe.TabIndex = 2
        Me.btnXAddRunExe.Text = "Add..."
        '
        'gbRestrictEXE
        '
        Me.gbRestrictEXE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbRestrictEXE.Controls.Add(Me.atRestrictedProgram)
        Me.gbRestrictEXE.Controls.Add(Me.sbRestrictAppHelp)
        Me.gbRestrictEXE.Controls.Add(Me.btnXSaveRestrictExe)
        Me.gbRestrictEXE.Controls.Add(Me.btnXRemoveRestrictExe)
        Me.gbRestrictEXE.Controls.Add(Me.btnXAddRestrictEXE)
        Me.gbRestrictEXE.Location = New System.Drawing.Point(12, 8)
        Me.gbRestrictEXE.Name = "gbRestrictEXE"
        Me.gbRestrictEXE.Size = New System.Drawing.Size(424, 530)
        Me.gbRestrictEXE.TabIndex = 0
        Me.gbRestrictEXE.TabStop = False
        Me.gbRestrictEXE.Text = "Programs Not Allowed to Run"
        '
        'atRestrictedProgram
        '
        Me.atRestrictedProgram.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atRestrictedProgram.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.atRestrictedProgram.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atRestrictedProgram.BackgroundStyle.Class = "TreeBorderKey"
        Me.atRestrictedProgram.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atRestrictedProgram.Columns.Add(Me.chRestrictedProgramName)
        Me.atRestrictedProgram.Columns.Add(Me.chRestrictedProgramPath)
        Me.atRestrictedProgram.DragDropEnabled = False
        Me.atRestrictedProgram.DragDropNodeCopyEnabled = False
        Me.atRestrictedProgram.GridColumnLines = False
        Me.atRestrictedProgram.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atRestrictedProgram.Location = New System.Drawing.Point(12, 22)
        Me.atRestrictedProgram.Name = "atRestrictedProgram"
        Me.atRestrictedProgram.NodesConnector = Me.NodeConnector3
        Me.atRestrictedProgram.NodeStyle = Me.ElementStyle4
        Me.atRestrictedProgram.PathSeparator = ";"
        Me.atRestrictedProgram.Size = New System.Drawing.Size(400, 458)
        Me.atRestrictedProgram.Styles.Add(Me.ElementStyle4)
        Me.atRestrictedProgram.Styles.Add(Me.ElementStyle5)
        Me.atRestrictedProgram.TabIndex = 0
        '
        'chRestrictedProgramName
        '
        Me.chRestrictedProgramName.Name = "chRestrictedProgramName"
        Me.chRestrictedProgramName.Text = "Name"
        Me.chRestrictedProgramName.Width.Absolute = 140
        '
        'chRestrictedProgramPath
        '
        Me.chRestrictedProgramPath.Name = "chRestrictedProgramPath"
        Me.chRestrictedProgramPath.Text = "Path"
        Me.chRestrictedProgramPath.Width.Absolute = 240
        '
        'NodeConnector3
        '
        Me.NodeConnector3.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle4
        '
        Me.ElementStyle4.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle4.Name = "ElementStyle4"
        Me.ElementStyle4.TextColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle5
        '
        Me.ElementStyle5.BackColor = System.Drawing.SystemColors.Highlight
        Me.ElementStyle5.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle5.Name = "ElementStyle5"
        Me.ElementStyle5.TextColor = System.Drawing.SystemColors.HighlightText
        '
        'sbRestrictAppHelp
        '
        Me.sbRestrictAppHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbRestrictAppHelp.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sbRestrictAppHelp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbRestrictAppHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.sbRestrictAppHelp.Location = New System.Drawing.Point(12, 492)
        Me.sbRestrictAppHelp.Name = "sbRestrictAppHelp"
        Me.sbRestrictAppHelp.Size = New System.Drawing.Size(24, 24)
        Me.sbRestrictAppHelp.Symbol = ""
        Me.sbRestrictAppHelp.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbRestrictAppHelp.TabIndex = 1
        '
        'btnXSaveRestrictExe
        '
        Me.btnXSaveRestrictExe.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSaveRestrictExe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXSaveRestrictExe.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXSaveRestrictExe.Location = New System.Drawing.Point(326, 490)
        Me.btnXSaveRestrictExe.Name = "btnXSaveRestrictExe"
        Me.btnXSaveRestrictExe.Size = New System.Drawing.Size(86, 29)
        Me.btnXSaveRestrictExe.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXSaveRestrictExe.TabIndex = 4
        Me.btnXSaveRestrictExe.Text = "Save"
        '
        'btnXRemoveRestrictExe
        '
        Me.btnXRemoveRestrictExe.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRemoveRestrictExe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXRemoveRestrictExe.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXRemoveRestrictExe.Enabled = False
        Me.btnXRemoveRestrictExe.Location = New System.Drawing.Point(234, 490)
        Me.btnXRemoveRestrictExe.Name = "btnXRemoveRestrictExe"
        Me.btnXRemoveRestrictExe.Size = New System.Drawing.Size(86, 29)
        Me.btnXRemoveRestrictExe.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXRemoveRestrictExe.TabIndex = 3
        Me.btnXRemoveRestrictExe.Text = "Remove"
        '
        'btnXAddRestrictEXE
        '
        Me.btnXAddRestrictEXE.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXAddRestrictEXE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXAddRestrictEXE.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXAddRestrictEXE.Location = New System.Drawing.Point(142, 490)
        Me.btnXAddRestrictEXE.Name = "btnXAddRestrictEXE"
        Me.btnXAddRestrictEXE.Size = New System.Drawing.Size(86, 29)
        Me.btnXAddRestrictEXE.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXAddRestrictEXE.TabIndex = 2
        Me.btnXAddRestrictEXE.Text = "Add..."
        '
        'stiRestrictProgram
        '
        Me.stiRestrictProgram.AttachedControl = Me.stcpRestrictPrograms
        Me.stiRestrictProgram.GlobalItem = False
        Me.stiRestrictProgram.Name = "stiRestrictProgram"
        Me.stiRestrictProgram.Text = "Restrict Programs"
        '
        'stcpDiskImmunity
        '
        Me.stcpDiskImmunity.Controls.Add(Me.sbImmunityHelp)
        Me.stcpDiskImmunity.Controls.Add(Me.cbImmunitySelectAll)
        Me.stcpDiskImmunity.Controls.Add(Me.btnXUnimmunize)
        Me.stcpDiskImmunity.Controls.Add(Me.btnXImmunize)
        Me.stcpDiskImmunity.Controls.Add(Me.btnxSystemAutoPlay)
        Me.stcpDiskImmunity.Controls.Add(Me.atDiskImmunity)
        Me.stcpDiskImmunity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stcpDiskImmunity.Location = New System.Drawing.Point(0, 28)
        Me.stcpDiskImmunity.Name = "stcpDiskImmunity"
        Me.stcpDiskImmunity.Size = New System.Drawing.Size(880, 547)
        Me.stcpDiskImmunity.TabIndex = 0
        Me.stcpDiskImmunity.TabItem = Me.stiDiskImmunity
        '
        'sbImmunityHelp
        '
        Me.sbImmunityHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbImmunityHelp.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sbImmunityHelp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbImmunityHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.sbImmunityHelp.Location = New System.Drawing.Point(12, 504)
        Me.sbImmunityHelp.Name = "sbImmunityHelp"
        Me.sbImmunityHelp.Size = New System.Drawing.Size(24, 24)
        Me.sbImmunityHelp.Symbol = ""
        Me.sbImmunityHelp.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbImmunityHelp.TabIndex = 1
        '
        'cbImmunitySelectAll
        '
        Me.cbImmunitySelectAll.AutoSize = True
        Me.cbImmunitySelectAll.Location = New System.Drawing.Point(46, 506)
        Me.cbImmunitySelectAll.Name = "cbImmunitySelectAll"
        Me.cbImmunitySelectAll.Size = New System.Drawing.Size(84, 19)
        Me.cbImmunitySelectAll.TabIndex = 2
        Me.cbImmunitySelectAll.Text = "Select All"
        Me.cbImmunitySelectAll.UseVisualStyleBackColor = True
        '
        'btnXUnimmunize
        '
        Me.btnXUnimmunize.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXUnimmunize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXUnimmunize.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXUnimmunize.Enabled = False
        Me.btnXUnimmunize.Location = New System.Drawing.Point(726, 502)
        Me.btnXUnimmunize.Name = "btnXUnimmunize"
        Me.btnXUnimmunize.Size = New System.Drawing.Size(142, 29)
        Me.btnXUnimmunize.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXUnimmunize.TabIndex = 5
        Me.btnXUnimmunize.Text = "Cancel Immunization"
        '
        'btnXImmunize
        '
        Me.btnXImmunize.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXImmunize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXImmunize.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXImmunize.Enabled = False
        Me.btnXImmunize.Location = New System.Drawing.Point(576, 502)
        Me.btnXImmunize.Name = "btnXImmunize"
        Me.btnXImmunize.Size = New System.Drawing.Size(142, 29)
        Me.btnXImmunize.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXImmunize.TabIndex = 4
        Me.btnXImmunize.Text = "Immunize"
        '
        'btnxSystemAutoPlay
        '
        Me.btnxSystemAutoPlay.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxSystemAutoPlay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxSystemAutoPlay.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnxSystemAutoPlay.Location = New System.Drawing.Point(400, 502)
        Me.btnxSystemAutoPlay.Name = "btnxSystemAutoPlay"
        Me.btnxSystemAutoPlay.Size = New System.Drawing.Size(142, 29)
        Me.btnxSystemAutoPlay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnxSystemAutoPlay.TabIndex = 3
        Me.btnxSystemAutoPlay.Text = "AutoPlay Settings"
        '
        'atDiskImmunity
        '
        Me.atDiskImmunity.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atDiskImmunity.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.atDiskImmunity.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atDiskImmunity.BackgroundStyle.Class = "TreeBorderKey"
        Me.atDiskImmunity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atDiskImmunity.Columns.Add(Me.chDIName)
        Me.atDiskImmunity.Columns.Add(Me.chDIVolume)
        Me.atDiskImmunity.Columns.Add(Me.chDIType)
        Me.atDiskImmunity.Columns.Add(Me.chDIFileSystem)
        Me.atDiskImmunity.Columns.Add(Me.chDIImmunized)
        Me.atDiskImmunity.DragDropEnabled = False
        Me.atDiskImmunity.DragDropNodeCopyEnabled = False
        Me.atDiskImmunity.GridColumnLines = False
        Me.atDiskImmunity.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atDiskImmunity.Location = New System.Drawing.Point(12, 12)
        Me.atDiskImmunity.Name = "atDiskImmunity"
        Me.atDiskImmunity.NodesConnector = Me.NodeConnector5
        Me.atDiskImmunity.NodeStyle = Me.ElementStyle8
        Me.atDiskImmunity.PathSeparator = ";"
        Me.atDiskImmunity.Size = New System.Drawing.Size(856, 478)
        Me.atDiskImmunity.Styles.Add(Me.ElementStyle8)
        Me.atDiskImmunity.Styles.Add(Me.ElementStyle9)
        Me.atDiskImmunity.TabIndex = 0
        '
        'chDIName
        '
        Me.chDIName.Name = "chDIName"
        Me.chDIName.Text = "Name"
        Me.chDIName.Width.Absolute = 140
        '
        'chDIVolume
        '
        Me.chDIVolume.Name = "chDIVolume"
        Me.chDIVolume.Text = "Volume"
        Me.chDIVolume.Width.Absolute = 200
        '
        'chDIType
        '
        Me.chDIType.Name = "chDIType"
        Me.chDIType.Text = "Type"
        Me.chDIType.Width.Absolute = 140
        '
        'chDIFileSystem
        '
        Me.chDIFileSystem.Name = "chDIFileSystem"
        Me.chDIFileSystem.Text = "File System"
        Me.chDIFileSystem.Width.Absolute = 140
        '
        'chDIImmunized
        '
        Me.chDIImmunized.Name = "chDIImmunized"
        Me.chDIImmunized.Text = "Immunized"
        Me.chDIImmunized.Width.Absolute = 120
        '
        'NodeConnector5
        '
        Me.NodeConnector5.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle8
        '
        Me.ElementStyle8.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle8.Name = "ElementStyle8"
        Me.ElementStyle8.TextColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle9
        '
        Me.ElementStyle9.BackColor = System.Drawing.SystemColors.Highlight
        Me.ElementStyle9.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle9.Name = "ElementStyle9"
        Me.ElementStyle9.TextColor = System.Drawing.SystemColors.HighlightText
        '
        'stiDiskImmunity
        '
        Me.stiDiskImmunity.AttachedControl = Me.stcpDiskImmunity
        Me.stiDiskImmunity.GlobalItem = False
        Me.stiDiskImmunity.Name = "stiDiskImmunity"
        Me.stiDiskImmunity.Text = "Disk Immunity"
        '
        'OFDExe
        '
        Me.OFDExe.Filter = "Programs (*.exe)|*.exe"
        '
        'frmSecurityDeviceProgram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnXCancel
        Me.ClientSize = New System.Drawing.Size(880, 620)
        Me.Controls.Add(Me.SuperTabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.MinimumSize = New System.Drawing.Size(896, 659)
        Me.Name = "frmSecurityDeviceProgram"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Device and Program Security"
        Me.Panel1.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.stcpHideDrives.ResumeLayout(False)
        Me.gbUnmount.ResumeLayout(False)
        CType(Me.atVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.epUnmountPartition.ResumeLayout(False)
        Me.gbHideDrive.ResumeLayout(False)
        CType(Me.atHideDrive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stcpRSD.ResumeLayout(False)
        Me.stcpRSD.PerformLayout()
        Me.gbDiskWriteProtection.ResumeLayout(False)
        CType(Me.atDiskWP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbDeny_All.ResumeLayout(False)
        Me.grbDeny_All.PerformLayout()
        Me.gbUSBAccessMode.ResumeLayout(False)
        Me.gbUSBAccessMode.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stcpRestrictPrograms.ResumeLayout(False)
        Me.gbRunEXE.ResumeLayout(False)
        CType(Me.atProgramRun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRestrictEXE.ResumeLayout(False)
        CType(Me.atRestrictedProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stcpDiskImmunity.ResumeLayout(False)
        Me.stcpDiskImmunity.PerformLayout()
        CType(Me.atDiskImmunity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
    Friend WithEvents OFDExe As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents stcpHideDrives As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents gbHideDrive As System.Windows.Forms.GroupBox
    Friend WithEvents atHideDrive As DevComponents.AdvTree.AdvTree
    Friend WithEvents chHiddenLetter As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chHiddenVolume As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chHiddenCU As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chRestrictedCU As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chHiddenAU As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chRestrictedAU As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnXApplyHideDrive As DevComponents.DotNetBar.ButtonX
    Friend WithEvents stiHideDrives As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stcpRSD As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents cbbDeny_All As System.Windows.Forms.CheckBox
    Friend WithEvents btnXRestoreRemovableStorage As DevComponents.DotNetBar.ButtonX
    Friend WithEvents grbDeny_All As System.Windows.Forms.GroupBox
    Friend WithEvents cbDenyRemovableDevices As System.Windows.Forms.CheckBox
    Friend WithEvents cbDisableRemovableDriveIndexing As System.Windows.Forms.CheckBox
    Friend WithEvents cbDisableOnSoftRemove As System.Windows.Forms.CheckBox
    Friend WithEvents btnXSaveRemovableStorage As DevComponents.DotNetBar.ButtonX
    Friend WithEvents stiStorageDevice As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stcpRestrictPrograms As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents gbRestrictEXE As System.Windows.Forms.GroupBox
    Friend WithEvents atRestrictedProgram As DevComponents.AdvTree.AdvTree
    Friend WithEvents chRestrictedProgramName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chRestrictedProgramPath As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector3 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle4 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle5 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnXSaveRestrictExe As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXRemoveRestrictExe As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXAddRestrictEXE As DevComponents.DotNetBar.ButtonX
    Friend WithEvents gbRunEXE As System.Windows.Forms.GroupBox
    Friend WithEvents atProgramRun As DevComponents.AdvTree.AdvTree
    Friend WithEvents chProgramRunSN As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chProgramRunName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector4 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle6 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle7 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnXSaveRunExe As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXRemoveRunExe As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXAddRunExe As DevComponents.DotNetBar.ButtonX
    Friend WithEvents stiRestrictProgram As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stcpDiskImmunity As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents btnxSystemAutoPlay As DevComponents.DotNetBar.ButtonX
    Friend WithEvents atDiskImmunity As DevComponents.AdvTree.AdvTree
    Friend WithEvents chDIName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chDIVolume As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chDIType As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chDIFileSystem As DevComponents.AdvTree.ColumnHeader
End Class
