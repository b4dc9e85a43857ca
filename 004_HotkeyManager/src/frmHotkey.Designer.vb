<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHotkey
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
        Me.lblHotkey = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblHotkey
        '
        Me.lblHotkey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHotkey.Name = "lblHotkey"
        Me.lblHotkey.TabIndex = 0
        Me.lblHotkey.Text = "Press the new hotkey combination"
        Me.lblHotkey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmHotkey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(320, 80)
        Me.Controls.Add(Me.lblHotkey)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHotkey"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hotkeys"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHotkey As Label
End Class
