<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CMSTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mniClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnXClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnXOptions = New DevComponents.DotNetBar.ButtonX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.sbToggle = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.atHardwareMonitor = New DevComponents.AdvTree.AdvTree()
        Me.chSensor = New DevComponents.AdvTree.ColumnHeader()
        Me.chCurrent = New DevComponents.AdvTree.ColumnHeader()
        Me.chMaximum = New DevComponents.AdvTree.ColumnHeader()
        Me.chID = New DevComponents.AdvTree.ColumnHeader()
        Me.chFormat = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.CMSTray.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.atHardwareMonitor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.CMSTray
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        '
        'CMSTray
        '
        Me.CMSTray.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CMSTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniShow, Me.ToolStripSeparator1, Me.mniClose})
        Me.CMSTray.Name = "CMSTray"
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
        'btnXClose
        '
        Me.btnXClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXClose.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXClose.Location = New System.Drawing.Point(723, 7)
        Me.btnXClose.Name = "btnXClose"
        Me.btnXClose.Size = New System.Drawing.Size(86, 30)
        Me.btnXClose.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXClose.TabIndex = 51
        Me.btnXClose.Text = "Close"
        '
        'btnXOptions
        '
        Me.btnXOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXOptions.Location = New System.Drawing.Point(631, 7)
        Me.btnXOptions.Name = "btnXOptions"
        Me.btnXOptions.Size = New System.Drawing.Size(86, 30)
        Me.btnXOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXOptions.TabIndex = 50
        Me.btnXOptions.Text = "Options"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.sbToggle)
        Me.Panel1.Controls.Add(Me.btnXOptions)
        Me.Panel1.Controls.Add(Me.btnXClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 511)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(816, 44)
        Me.Panel1.TabIndex = 52
        '
        'sbToggle
        '
        Me.sbToggle.BackColor = System.Drawing.Color.Transparent
        Me.sbToggle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbToggle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sbToggle.Location = New System.Drawing.Point(8, 8)
        Me.sbToggle.Name = "sbToggle"
        Me.sbToggle.Size = New System.Drawing.Size(28, 28)
        Me.sbToggle.Symbol = "58830"
        Me.sbToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbToggle.TabIndex = 219
        '
        'atHardwareMonitor
        '
        Me.atHardwareMonitor.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atHardwareMonitor.BackColor = System.Drawing.SystemColors.Window
        Me.atHardwareMonitor.BackgroundStyle.Class = "TreeBorderKey"
        Me.atHardwareMonitor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atHardwareMonitor.Columns.Add(Me.chSensor)
        Me.atHardwareMonitor.Columns.Add(Me.chCurrent)
        Me.atHardwareMonitor.Columns.Add(Me.chMaximum)
        Me.atHardwareMonitor.Columns.Add(Me.chID)
        Me.atHardwareMonitor.Columns.Add(Me.chFormat)
        Me.atHardwareMonitor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atHardwareMonitor.DragDropEnabled = False
        Me.atHardwareMonitor.DragDropNodeCopyEnabled = False
        Me.atHardwareMonitor.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.atHardwareMonitor.Location = New System.Drawing.Point(0, 0)
        Me.atHardwareMonitor.Name = "atHardwareMonitor"
        Me.atHardwareMonitor.NodesConnector = Me.NodeConnector1
        Me.atHardwareMonitor.NodeStyle = Me.ElementStyle1
        Me.atHardwareMonitor.PathSeparator = ";"
        Me.atHardwareMonitor.Size = New System.Drawing.Size(816, 511)
        Me.atHardwareMonitor.Styles.Add(Me.ElementStyle1)
        Me.atHardwareMonitor.TabIndex = 53
        Me.atHardwareMonitor.Text = "AdvTree1"
        '
        'chSensor
        '
        Me.chSensor.Name = "chSensor"
        Me.chSensor.Text = "Sensor"
        Me.chSensor.Width.Absolute = 500
        '
        'chCurrent
        '
        Me.chCurrent.Name = "chCurrent"
        Me.chCurrent.Text = "Current"
        Me.chCurrent.Width.Absolute = 100
        '
        'chMaximum
        '
        Me.chMaximum.Name = "chMaximum"
        Me.chMaximum.Text = "Maximize"
        Me.chMaximum.Width.Absolute = 100
        '
        'chID
        '
        Me.chID.Name = "chID"
        Me.chID.Text = "ID"
        Me.chID.Width.Absolute = 50
        '
        'chFormat
        '
        Me.chFormat.Name = "chFormat"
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
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(816, 555)
        Me.Controls.Add(Me.atHardwareMonitor)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hardware Monitor"
        Me.CMSTray.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.atHardwareMonitor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Timer1 As Timer
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents CMSTray As ContextMenuStrip
    Friend WithEvents mniShow As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As Global.System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mniClose As ToolStripMenuItem
    Friend WithEvents btnXClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXOptions As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Panel1 As Panel
    Private WithEvents atHardwareMonitor As DevComponents.AdvTree.AdvTree
    Private WithEvents chSensor As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chCurrent As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chMaximum As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chID As DevComponents.AdvTree.ColumnHeader
    Private WithEvents chFormat As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents sbToggle As DevComponents.DotNetBar.Controls.SymbolBox
End Class
