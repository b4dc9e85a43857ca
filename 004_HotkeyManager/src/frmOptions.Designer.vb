<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnXOK = New DevComponents.DotNetBar.ButtonX()
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX()
        Me.chkMinToTray = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnXOK)
        Me.Panel1.Controls.Add(Me.btnXCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(300, 44)
        Me.Panel1.TabIndex = 1
        '
        'btnXOK
        '
        Me.btnXOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOK.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXOK.Location = New System.Drawing.Point(110, 8)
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
        Me.btnXCancel.Location = New System.Drawing.Point(202, 8)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 29)
        Me.btnXCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.btnXCancel.TabIndex = 1
        Me.btnXCancel.Text = "Cancel"
        '
        'chkMinToTray
        '
        Me.chkMinToTray.AutoSize = True
        Me.chkMinToTray.Location = New System.Drawing.Point(17, 19)
        Me.chkMinToTray.Name = "chkMinToTray"
        Me.chkMinToTray.TabIndex = 0
        Me.chkMinToTray.Text = "Minimize to the notification area"
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(300, 100)
        Me.Controls.Add(Me.chkMinToTray)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnXOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkMinToTray As CheckBox
End Class
