<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 重寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ipHotkey = New DevComponents.DotNetBar.ItemPanel()
        Me.biAddFile = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddFolder = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddURL = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddStartMenu = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddUtility = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddWindowsApp = New DevComponents.DotNetBar.ButtonItem()
        Me.biEnable = New DevComponents.DotNetBar.ButtonItem()
        Me.biDisable = New DevComponents.DotNetBar.ButtonItem()
        Me.biRemove = New DevComponents.DotNetBar.ButtonItem()
        Me.biRemoveAll = New DevComponents.DotNetBar.ButtonItem()
        Me.biOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.biBackup = New DevComponents.DotNetBar.ButtonItem()
        Me.biRestore = New DevComponents.DotNetBar.ButtonItem()
        Me.atHotkey = New DevComponents.AdvTree.AdvTree()
        Me.chTitle = New DevComponents.AdvTree.ColumnHeader()
        Me.chHotkey = New DevComponents.AdvTree.ColumnHeader()
        Me.chStatus = New DevComponents.AdvTree.ColumnHeader()
        Me.chPath = New DevComponents.AdvTree.ColumnHeader()
        Me.chArg = New DevComponents.AdvTree.ColumnHeader()
        Me.chIconPath = New DevComponents.AdvTree.ColumnHeader()
        Me.chIconIndex = New DevComponents.AdvTree.ColumnHeader()
        Me.chHotkeyID = New DevComponents.AdvTree.ColumnHeader()
        Me.chKeyCode = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.gbEdit = New System.Windows.Forms.GroupBox()
        Me.tbxHotkey = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.tbxTitle = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btnXSave = New DevComponents.DotNetBar.ButtonX()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CMSTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mniClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.sfcBackup = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.atHotkey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEdit.SuspendLayout()
        Me.CMSTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ipHotkey)
        Me.Panel1.Controls.Add(Me.atHotkey)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(816, 470)
        Me.Panel1.TabIndex = 86
        '
        'ipHotkey
        '
        Me.ipHotkey.AutoScroll = True
        '
        '
        '
        Me.ipHotkey.BackgroundStyle.Class = "ItemPanelBackground"
        Me.ipHotkey.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ipHotkey.ContainerControlProcessDialogKey = True
        Me.ipHotkey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ipHotkey.DragDropSupport = True
        Me.ipHotkey.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAddFile, Me.biAddFolder, Me.biAddURL, Me.biAddStartMenu, Me.biAddUtility, Me.biAddWindowsApp, Me.biEnable, Me.biDisable, Me.biRemove, Me.biRemoveAll, Me.biOptions, Me.biBackup, Me.biRestore})
        Me.ipHotkey.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ipHotkey.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.ipHotkey.Location = New System.Drawing.Point(573, 0)
        Me.ipHotkey.Name = "ipHotkey"
        Me.ipHotkey.ReserveLeftSpace = False
        Me.ipHotkey.Size = New System.Drawing.Size(243, 470)
        Me.ipHotkey.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.ipHotkey.TabIndex = 224
        '
        'biAddFile
        '
        Me.biAddFile.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddFile.Name = "biAddFile"
        Me.biAddFile.Symbol = Global.Microsoft.VisualBasic.ChrW(59417)
        Me.biAddFile.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biAddFile.Text = "Add File"
        '
        'biAddFolder
        '
        Me.biAddFolder.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddFolder.Name = "biAddFolder"
        Me.biAddFolder.Symbol = Global.Microsoft.VisualBasic.ChrW(59417)
        Me.biAddFolder.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biAddFolder.Text = "Add Folder"
        '
        'biAddURL
        '
        Me.biAddURL.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddURL.Name = "biAddURL"
        Me.biAddURL.Symbol = Global.Microsoft.VisualBasic.ChrW(59417)
        Me.biAddURL.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biAddURL.Text = "Add URL"
        '
        'biAddStartMenu
        '
        Me.biAddStartMenu.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddStartMenu.Name = "biAddStartMenu"
        Me.biAddStartMenu.Symbol = Global.Microsoft.VisualBasic.ChrW(59417)
        Me.biAddStartMenu.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biAddStartMenu.Text = "Add Start Menu"
        '
        'biAddUtility
        '
        Me.biAddUtility.AutoExpandOnClick = True
        Me.biAddUtility.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddUtility.Name = "biAddUtility"
        Me.biAddUtility.Symbol = Global.Microsoft.VisualBasic.ChrW(59417)
        Me.biAddUtility.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biAddUtility.Text = "Add Utility"
        '
        'biAddWindowsApp
        '
        Me.biAddWindowsApp.AutoExpandOnClick = True
        Me.biAddWindowsApp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddWindowsApp.Name = "biAddWindowsApp"
        Me.biAddWindowsApp.Symbol = Global.Microsoft.VisualBasic.ChrW(59417)
        Me.biAddWindowsApp.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biAddWindowsApp.Text = "Add Windows App"
        '
        'biEnable
        '
        Me.biEnable.BeginGroup = True
        Me.biEnable.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biEnable.Name = "biEnable"
        Me.biEnable.Symbol = Global.Microsoft.VisualBasic.ChrW(59420)
        Me.biEnable.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biEnable.Text = "Enable"
        '
        'biDisable
        '
        Me.biDisable.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biDisable.Name = "biDisable"
        Me.biDisable.Symbol = Global.Microsoft.VisualBasic.ChrW(59419)
        Me.biDisable.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biDisable.Text = "Disable"
        '
        'biRemove
        '
        Me.biRemove.BeginGroup = True
        Me.biRemove.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRemove.Name = "biRemove"
        Me.biRemove.Symbol = Global.Microsoft.VisualBasic.ChrW(59412)
        Me.biRemove.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biRemove.Text = "Remove"
        '
        'biRemoveAll
        '
        Me.biRemoveAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRemoveAll.Name = "biRemoveAll"
        Me.biRemoveAll.Symbol = Global.Microsoft.VisualBasic.ChrW(59384)
        Me.biRemoveAll.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biRemoveAll.Text = "Remove All"
        '
        'biOptions
        '
        Me.biOptions.BeginGroup = True
        Me.biOptions.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biOptions.Name = "biOptions"
        Me.biOptions.Symbol = Global.Microsoft.VisualBasic.ChrW(59397)
        Me.biOptions.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biOptions.Text = "Options"
        '
        'biBackup
        '
        Me.biBackup.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biBackup.Name = "biBackup"
        Me.biBackup.Symbol = Global.Microsoft.VisualBasic.ChrW(59417)
        Me.biBackup.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biBackup.Text = "Backup"
        '
        'biRestore
        '
        Me.biRestore.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRestore.Name = "biRestore"
        Me.biRestore.Symbol = Global.Microsoft.VisualBasic.ChrW(59387)
        Me.biRestore.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.biRestore.Text = "Restore"
        '
        'atHotkey
        '
        Me.atHotkey.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atHotkey.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atHotkey.BackgroundStyle.Class = "TreeBorderKey"
        Me.atHotkey.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atHotkey.Columns.Add(Me.chTitle)
        Me.atHotkey.Columns.Add(Me.chHotkey)
        Me.atHotkey.Columns.Add(Me.chStatus)
        Me.atHotkey.Columns.Add(Me.chPath)
        Me.atHotkey.Columns.Add(Me.chArg)
        Me.atHotkey.Columns.Add(Me.chIconPath)
        Me.atHotkey.Columns.Add(Me.chIconIndex)
        Me.atHotkey.Columns.Add(Me.chHotkeyID)
        Me.atHotkey.Columns.Add(Me.chKeyCode)
        Me.atHotkey.Dock = System.Windows.Forms.DockStyle.Left
        Me.atHotkey.DoubleClickTogglesNode = False
        Me.atHotkey.DragDropEnabled = False
        Me.atHotkey.DragDropNodeCopyEnabled = False
        Me.atHotkey.ExpandWidth = 0
        Me.atHotkey.GridColumnLines = False
        Me.atHotkey.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.atHotkey.Location = New System.Drawing.Point(0, 0)
        Me.atHotkey.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.atHotkey.Name = "atHotkey"
        Me.atHotkey.NodesConnector = Me.NodeConnector1
        Me.atHotkey.NodeStyle = Me.ElementStyle1
        Me.atHotkey.PathSeparator = ";"
        Me.atHotkey.Size = New System.Drawing.Size(573, 470)
        Me.atHotkey.Styles.Add(Me.ElementStyle1)
        Me.atHotkey.Styles.Add(Me.ElementStyle2)
        Me.atHotkey.TabIndex = 223
        '
        'chTitle
        '
        Me.chTitle.Name = "chTitle"
        Me.chTitle.Text = "Title"
        Me.chTitle.Width.Absolute = 220
        '
        'chHotkey
        '
        Me.chHotkey.Name = "chHotkey"
        Me.chHotkey.Text = "Hotkeys"
        Me.chHotkey.Width.Absolute = 140
        '
        'chStatus
        '
        Me.chStatus.Name = "chStatus"
        Me.chStatus.Text = "Status"
        Me.chStatus.Width.Absolute = 100
        '
        'chPath
        '
        Me.chPath.Name = "chPath"
        Me.chPath.Text = "Path"
        Me.chPath.Width.Absolute = 150
        '
        'chArg
        '
        Me.chArg.Name = "chArg"
        Me.chArg.Text = "Arguments"
        Me.chArg.Width.Absolute = 150
        '
        'chIconPath
        '
        Me.chIconPath.Name = "chIconPath"
        Me.chIconPath.Text = "Icon Path"
        Me.chIconPath.Width.Absolute = 150
        '
        'chIconIndex
        '
        Me.chIconIndex.Name = "chIconIndex"
        Me.chIconIndex.Text = "Icon Index"
        Me.chIconIndex.Width.Absolute = 150
        '
        'chHotkeyID
        '
        Me.chHotkeyID.Name = "chHotkeyID"
        Me.chHotkeyID.Text = "Hotkey ID"
        Me.chHotkeyID.Width.Absolute = 150
        '
        'chKeyCode
        '
        Me.chKeyCode.Name = "chKeyCode"
        Me.chKeyCode.Text = "KeyCode"
        Me.chKeyCode.Width.Absolute = 150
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
        'ElementStyle2
        '
        Me.ElementStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ElementStyle2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ElementStyle2.BackColorGradientAngle = 90
        Me.ElementStyle2.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderBottomWidth = 1
        Me.ElementStyle2.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle2.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderLeftWidth = 1
        Me.ElementStyle2.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderRightWidth = 1
        Me.ElementStyle2.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderTopWidth = 1
        Me.ElementStyle2.CornerDiameter = 4
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Description = "LightGreen"
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.PaddingBottom = 1
        Me.ElementStyle2.PaddingLeft = 1
        Me.ElementStyle2.PaddingRight = 1
        Me.ElementStyle2.PaddingTop = 1
        Me.ElementStyle2.TextColor = System.Drawing.Color.Black
        '
        'gbEdit
        '
        Me.gbEdit.BackColor = System.Drawing.SystemColors.Window
        Me.gbEdit.Controls.Add(Me.tbxHotkey)
        Me.gbEdit.Controls.Add(Me.tbxTitle)
        Me.gbEdit.Controls.Add(Me.btnXSave)
        Me.gbEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbEdit.Location = New System.Drawing.Point(0, 470)
        Me.gbEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbEdit.Name = "gbEdit"
        Me.gbEdit.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbEdit.Size = New System.Drawing.Size(816, 84)
        Me.gbEdit.TabIndex = 0
        Me.gbEdit.TabStop = False
        Me.gbEdit.Text = "Edit"
        '
        'tbxHotkey
        '
        '
        '
        '
        Me.tbxHotkey.Border.Class = "TextBoxBorder"
        Me.tbxHotkey.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbxHotkey.Location = New System.Drawing.Point(16, 46)
        Me.tbxHotkey.Name = "tbxHotkey"
        Me.tbxHotkey.PreventEnterBeep = True
        Me.tbxHotkey.Size = New System.Drawing.Size(663, 23)
        Me.tbxHotkey.TabIndex = 7
        Me.tbxHotkey.WatermarkText = "Hotkeys"
        '
        'tbxTitle
        '
        '
        '
        '
        Me.tbxTitle.Border.Class = "TextBoxBorder"
        Me.tbxTitle.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbxTitle.Location = New System.Drawing.Point(16, 19)
        Me.tbxTitle.Name = "tbxTitle"
        Me.tbxTitle.PreventEnterBeep = True
        Me.tbxTitle.Size = New System.Drawing.Size(663, 23)
        Me.tbxTitle.TabIndex = 6
        Me.tbxTitle.WatermarkText = "Title"
        '
        'btnXSave
        '
        Me.btnXSave.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSave.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXSave.Location = New System.Drawing.Point(699, 31)
        Me.btnXSave.Name = "btnXSave"
        Me.btnXSave.Size = New System.Drawing.Size(98, 30)
        Me.btnXSave.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.btnXSave.TabIndex = 5
        Me.btnXSave.Text = "Save"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.CMSTray
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        '
        'CMSTray
        '
        Me.CMSTray.Font = New System.Drawing.Font("微軟正黑體", 9.0!)
        Me.CMSTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniShow, Me.ToolStripSeparator1, Me.mniClose})
        Me.CMSTray.Name = "ContextMenuStripTray"
        Me.CMSTray.Size = New System.Drawing.Size(104, 54)
        '
        'mniShow
        '
        Me.mniShow.Name = "mniShow"
        Me.mniShow.Size = New System.Drawing.Size(103, 22)
        Me.mniShow.Text = "Show"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(100, 6)
        '
        'mniClose
        '
        Me.mniClose.Name = "mniClose"
        Me.mniClose.Size = New System.Drawing.Size(103, 22)
        Me.mniClose.Text = "Close"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(816, 554)
        Me.Controls.Add(Me.gbEdit)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        CType(Me.atHotkey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEdit.ResumeLayout(False)
        Me.CMSTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents gbEdit As GroupBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents CMSTray As ContextMenuStrip
    Friend WithEvents mniShow As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mniClose As ToolStripMenuItem
    Friend WithEvents atHotkey As DevComponents.AdvTree.AdvTree
    Friend WithEvents chTitle As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chHotkey As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chStatus As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents chPath As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chArg As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chIconPath As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chIconIndex As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chHotkeyID As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chKeyCode As DevComponents.AdvTree.ColumnHeader
    Private WithEvents ipHotkey As DevComponents.DotNetBar.ItemPanel
    Private WithEvents biAddFile As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biAddFolder As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biAddStartMenu As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biAddUtility As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biAddWindowsApp As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biEnable As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biDisable As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biRemove As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biRemoveAll As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biAddURL As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnXSave As DevComponents.DotNetBar.ButtonX
    Friend WithEvents tbxHotkey As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents tbxTitle As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents biBackup As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biRestore As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents sfcBackup As SaveFileDialog
End Class
