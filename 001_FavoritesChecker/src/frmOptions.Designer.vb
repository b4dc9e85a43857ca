<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的 
    '可以用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnXDefault = New DevComponents.DotNetBar.ButtonX()
        Me.btnXOK = New DevComponents.DotNetBar.ButtonX()
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX()
        Me.nudTimeOut = New System.Windows.Forms.NumericUpDown()
        Me.nudThreadNumber = New System.Windows.Forms.NumericUpDown()
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.lblThreadNum = New System.Windows.Forms.Label()
        Me.lblSeconds = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudThreadNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.btnXDefault)
        Me.Panel1.Controls.Add(Me.btnXOK)
        Me.Panel1.Controls.Add(Me.btnXCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 327)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 44)
        Me.Panel1.TabIndex = 13
        '
        'btnXDefault
        '
        Me.btnXDefault.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXDefault.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXDefault.Location = New System.Drawing.Point(278, 8)
        Me.btnXDefault.Name = "btnXDefault"
        Me.btnXDefault.Size = New System.Drawing.Size(86, 29)
        Me.btnXDefault.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btnXDefault.TabIndex = 0
        Me.btnXDefault.Text = "默认(&D)"
        '
        'btnXOK
        '
        Me.btnXOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOK.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXOK.Location = New System.Drawing.Point(370, 8)
        Me.btnXOK.Name = "btnXOK"
        Me.btnXOK.Size = New System.Drawing.Size(86, 29)
        Me.btnXOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btnXOK.TabIndex = 1
        Me.btnXOK.Text = "确定"
        '
        'btnXCancel
        '
        Me.btnXCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXCancel.Location = New System.Drawing.Point(462, 8)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 29)
        Me.btnXCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btnXCancel.TabIndex = 2
        Me.btnXCancel.Text = "取消"
        '
        'nudTimeOut
        '
        Me.nudTimeOut.Location = New System.Drawing.Point(184, 19)
        Me.nudTimeOut.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nudTimeOut.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudTimeOut.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudTimeOut.Name = "nudTimeOut"
        Me.nudTimeOut.Size = New System.Drawing.Size(74, 23)
        Me.nudTimeOut.TabIndex = 8
        Me.nudTimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudTimeOut.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'nudThreadNumber
        '
        Me.nudThreadNumber.Location = New System.Drawing.Point(110, 61)
        Me.nudThreadNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nudThreadNumber.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudThreadNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudThreadNumber.Name = "nudThreadNumber"
        Me.nudThreadNumber.Size = New System.Drawing.Size(58, 23)
        Me.nudThreadNumber.TabIndex = 11
        Me.nudThreadNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudThreadNumber.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblTimeout
        '
        Me.lblTimeout.AutoSize = True
        Me.lblTimeout.Location = New System.Drawing.Point(17, 22)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(160, 15)
        Me.lblTimeout.TabIndex = 7
        Me.lblTimeout.Text = "©À×Ü³¬Ê±Ê±¼ä¡¡¡¡¡¡¡¡"
        '
        'lblThreadNum
        '
        Me.lblThreadNum.AutoSize = True
        Me.lblThreadNum.Location = New System.Drawing.Point(17, 64)
        Me.lblThreadNum.Name = "lblThreadNum"
        Me.lblThreadNum.Size = New System.Drawing.Size(88, 15)
        Me.lblThreadNum.TabIndex = 10
        Me.lblThreadNum.Text = "¡¡¡¡¡¡¡¡¡¡¡¡µÈÌýÏß³Ì£º"
        Me.lblThreadNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeconds
        '
        Me.lblSeconds.AutoSize = True
        Me.lblSeconds.Location = New System.Drawing.Point(266, 22)
        Me.lblSeconds.Name = "lblSeconds"
        Me.lblSeconds.Size = New System.Drawing.Size(58, 15)
        Me.lblSeconds.TabIndex = 9
        Me.lblSeconds.Text = "Ãë¡¡¡¡¡¡¡¡"
        '
        'frmFavoritesCheckerOptions
        '
        Me.AcceptButton = Me.btnXOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnXCancel
        Me.ClientSize = New System.Drawing.Size(560, 371)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.nudTimeOut)
        Me.Controls.Add(Me.nudThreadNumber)
        Me.Controls.Add(Me.lblTimeout)
        Me.Controls.Add(Me.lblThreadNum)
        Me.Controls.Add(Me.lblSeconds)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFavoritesCheckerOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FavoritesChecker Ñ¡Ïî"
        Me.Panel1.ResumeLayout(False)
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudThreadNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnXDefault As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents nudTimeOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudThreadNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTimeout As System.Windows.Forms.Label
    Friend WithEvents lblThreadNum As System.Windows.Forms.Label
    Friend WithEvents lblSeconds As System.Windows.Forms.Label

End Class
