Namespace W11MPCL
    Public Class ShowHelpTip
        ''' <summary>
        ''' The borderless dark window both notifications use.
        ''' </summary>
        Private Shared Function ToastForm() As Form
            Return New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .TopMost = True, .BackColor = Color.FromArgb(64, 64, 64)}
        End Function

        ''' <summary>
        ''' Shows text in a small borderless window over owner for duration milliseconds.
        ''' </summary>
        Public Shared Sub ToastNotification(owner As Control, text As String, duration As Integer, position As DevComponents.DotNetBar.eToastPosition)
            Dim toast As Form = ToastForm()
            Dim label As New Label With {.Text = text, .AutoSize = True, .ForeColor = Color.White, .Padding = New Padding(12)}
            toast.Controls.Add(label)
            toast.ClientSize = label.PreferredSize
            Dim area As Rectangle = owner.RectangleToScreen(owner.ClientRectangle)
            Dim top As Integer = If(position = DevComponents.DotNetBar.eToastPosition.MiddleCenter, area.Top + (area.Height - toast.Height) \ 2, area.Bottom - toast.Height - 20)
            toast.Location = New Point(area.Left + (area.Width - toast.Width) \ 2, top)
            Dim timer As New Timer With {.Interval = duration}
            AddHandler timer.Tick, Sub()
                                       timer.Dispose()
                                       toast.Close()
                                   End Sub
            toast.Show(owner.FindForm())
            timer.Start()
        End Sub

        ''' <summary>
        ''' Shows a notification with the icon iconIndex of iconFile, a title and a message at the
        ''' bottom right of the screen, plays the warning sound when asked, and completes when it
        ''' closes after duration milliseconds.
        ''' </summary>
        Public Shared Async Function ShowToastAsync(iconFile As String, title As String, message As String, iconIndex As Integer, playSound As Boolean, duration As Integer) As System.Threading.Tasks.Task
            Dim toast As Form = ToastForm()
            toast.Text = title
            Dim panel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .Padding = New Padding(12)}
            panel.Controls.Add(New PictureBox With {.Image = MyClsIcon.ExtractSpecifiedSizeImageByDPI(iconFile, iconIndex, 32), .SizeMode = PictureBoxSizeMode.AutoSize})
            panel.Controls.Add(New Label With {.Text = title, .AutoSize = True, .ForeColor = Color.White, .Font = New Font(toast.Font, FontStyle.Bold)})
            panel.Controls.Add(New Label With {.Text = message, .AutoSize = True, .ForeColor = Color.White})
            toast.Controls.Add(panel)
            toast.ClientSize = panel.PreferredSize
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            toast.Location = New Point(area.Right - toast.Width - 12, area.Bottom - toast.Height - 12)
            toast.Show()
            If playSound Then System.Media.SystemSounds.Exclamation.Play()
            Await System.Threading.Tasks.Task.Delay(duration)
            toast.Close()
        End Function

        ''' <summary>
        ''' The BalloonDisplaying handler of the help balloons: the balloon (sender, a form) stays
        ''' on top of other windows while it is shown.
        ''' </summary>
        Public Shared Sub BalloonTip_BalloonDisplaying(sender As Object, e As EventArgs)
            CType(sender, Form).TopMost = True
        End Sub
    End Class
End Namespace
