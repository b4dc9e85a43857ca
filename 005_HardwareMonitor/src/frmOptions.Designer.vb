<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOptions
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnXOK = New DevComponents.DotNetBar.ButtonX()
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX()
        Me.chkMinToTray = New System.Windows.Forms.CheckBox()
        Me.chkAlarm = New System.Windows.Forms.CheckBox()
        Me.nudAlarmTemperature = New System.Windows.Forms.NumericUpDown()
        Me.lblCEL = New System.Windows.Forms.Label()
        Me.chkPlaySound = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.nudAlarmTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.btnXOK)
        Me.Panel1.Controls.Add(Me.btnXCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 130)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(400, 44)
        Me.Panel1.TabIndex = 4
        '
        'btnXOK
        '
        Me.btnXOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOK.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXOK.Location = New System.Drawing.Point(210, 8)
        Me.btnXOK.Name = "btnXOK"
        Me.btnXOK.Size = New System.Drawing.Size(86, 29)
        Me.btnXOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btnXOK.TabIndex = 0
        Me.btnXOK.Text = "OK"
        '
        'btnXCancel
        '
        Me.btnXCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXCancel.Location = New System.Drawing.Point(302, 8)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 29)
        Me.btnXCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btnXCancel.TabIndex = 1
        Me.btnXCancel.Text = "Cancel"
        '
        'chkMinToTray
        '
        Me.chkMinToTray.AutoSize = True
        Me.chkMinToTray.Location = New System.Drawing.Point(17, 17)
        Me.chkMinToTray.Name = "chkMinToTray"
        Me.chkMinToTray.TabIndex = 0
        Me.chkMinToTray.Text = "Minimize to the notification area"
        '
        'chkAlarm
        '
        Me.chkAlarm.AutoSize = True
        Me.chkAlarm.Location = New System.Drawing.Point(17, 52)
        Me.chkAlarm.Name = "chkAlarm"
        Me.chkAlarm.TabIndex = 1
        Me.chkAlarm.Text = "Alarm when a temperature reaches"
        '
        'nudAlarmTemperature
        '
        Me.nudAlarmTemperature.Location = New System.Drawing.Point(250, 50)
        Me.nudAlarmTemperature.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudAlarmTemperature.Minimum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudAlarmTemperature.Name = "nudAlarmTemperature"
        Me.nudAlarmTemperature.Size = New System.Drawing.Size(58, 23)
        Me.nudAlarmTemperature.TabIndex = 2
        Me.nudAlarmTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudAlarmTemperature.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'lblCEL
        '
        Me.lblCEL.AutoSize = True
        Me.lblCEL.Location = New System.Drawing.Point(314, 53)
        Me.lblCEL.Name = "lblCEL"
        Me.lblCEL.Text = "°C"
        '
        'chkPlaySound
        '
        Me.chkPlaySound.AutoSize = True
        Me.chkPlaySound.Location = New System.Drawing.Point(17, 87)
        Me.chkPlaySound.Name = "chkPlaySound"
        Me.chkPlaySound.TabIndex = 3
        Me.chkPlaySound.Text = "Play a warning sound"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnXOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnXCancel
        Me.ClientSize = New System.Drawing.Size(400, 174)
        Me.Controls.Add(Me.chkMinToTray)
        Me.Controls.Add(Me.chkAlarm)
        Me.Controls.Add(Me.nudAlarmTemperature)
        Me.Controls.Add(Me.lblCEL)
        Me.Controls.Add(Me.chkPlaySound)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.Panel1.ResumeLayout(False)
        CType(Me.nudAlarmTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnXOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkMinToTray As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents nudAlarmTemperature As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCEL As System.Windows.Forms.Label
    Friend WithEvents chkPlaySound As System.Windows.Forms.CheckBox

End Class
