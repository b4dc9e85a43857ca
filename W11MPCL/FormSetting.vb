Imports Microsoft.Win32

Namespace W11MPCL
    Public Class FormSetting
        Public Shared Sub SubMainStart(Of T As {Form, New})()
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            Application.Run(New T())
        End Sub

        ''' <summary>
        ''' Scales the font of the form and all its controls to the screen's DPI.
        ''' </summary>
        Public Shared Sub SetFormAllControlsFontSize(form As Form)
            Dim f As Single = DPI.Factor
            If f = 1 Then Return
            ScaleFont(form, f)
        End Sub

        Private Shared Sub ScaleFont(control As Control, f As Single)
            control.Font = New Font(control.Font.FontFamily, control.Font.Size * f, control.Font.Style)
            For Each child As Control In control.Controls
                ScaleFont(child, f)
            Next
        End Sub

        ''' <summary>
        ''' Restores the size, position and state saved by WriteWindowStatus.
        ''' </summary>
        Public Shared Sub SetWindowStatus(form As Form, configKeyName As String)
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(configKeyName)
                If key Is Nothing OrElse key.GetValue("WindowWidth") Is Nothing Then Return
                form.StartPosition = FormStartPosition.Manual
                form.Bounds = New Rectangle(CInt(key.GetValue("WindowLeft")), CInt(key.GetValue("WindowTop")), CInt(key.GetValue("WindowWidth")), CInt(key.GetValue("WindowHeight")))
                If CInt(key.GetValue("WindowState", 0)) = FormWindowState.Maximized Then form.WindowState = FormWindowState.Maximized
            End Using
        End Sub

        ''' <summary>
        ''' Saves the state, and the bounds while the window is normal; a minimized window saves
        ''' nothing.
        ''' </summary>
        Public Shared Sub WriteWindowStatus(form As Form, configKeyName As String)
            If form.WindowState = FormWindowState.Minimized Then Return
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(configKeyName)
                key.SetValue("WindowState", CInt(form.WindowState), RegistryValueKind.DWord)
                If form.WindowState = FormWindowState.Normal Then
                    key.SetValue("WindowLeft", form.Left, RegistryValueKind.DWord)
                    key.SetValue("WindowTop", form.Top, RegistryValueKind.DWord)
                    key.SetValue("WindowWidth", form.Width, RegistryValueKind.DWord)
                    key.SetValue("WindowHeight", form.Height, RegistryValueKind.DWord)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Places follower right after front, gap (scaled) pixels apart.
        ''' </summary>
        Public Shared Sub ControlLocationFollowFront(front As Control, follower As Control, gap As Integer)
            follower.Left = front.Right + CInt(gap * DPI.Factor)
        End Sub

        Public Shared Sub SetAdvTreeColumnWidth(tree As DevComponents.AdvTree.AdvTree)
            DPI.SetAdvTreeColumnWidth(tree)
        End Sub

        Public Shared Sub SetAdvTreeNodeSpacing(tree As DevComponents.AdvTree.AdvTree)
            DPI.SetAdvTreeNodeSpacing(tree)
        End Sub

        Public Shared Sub SetAdvTreeNodeHeight(node As DevComponents.AdvTree.Node)
            DPI.SetAdvTreeNodeHeight(node)
        End Sub

        ''' <summary>
        ''' Shows the wait cursor on the form and disables the control that started the work.
        ''' </summary>
        Public Shared Sub WaitCursor(wait As Boolean, form As Form, sender As Object)
            form.UseWaitCursor = wait
            Cursor.Current = If(wait, Cursors.WaitCursor, Cursors.Default)
            If TypeOf sender Is Control Then CType(sender, Control).Enabled = Not wait
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Gives the tree's expand buttons a right-pointing (collapsed) and a down-pointing
        ''' (expanded) arrow, sized for the screen's DPI.
        ''' </summary>
        Public Shared Sub SetAdvTreeExpandButtonImages(tree As DevComponents.AdvTree.AdvTree)
            Dim size As Integer = CInt(12 * DPI.Factor)
            Dim arrow = Function(points As PointF()) As Image
                            Dim image As New Bitmap(size, size)
                            Using g As Graphics = Graphics.FromImage(image), pen As New Pen(SystemColors.ControlDarkDark, 1.5F * DPI.Factor)
                                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                g.DrawLines(pen, points.Select(Function(p) New PointF(p.X * size, p.Y * size)).ToArray)
                            End Using
                            Return image
                        End Function
            tree.ExpandImage = arrow({New PointF(0.35F, 0.2F), New PointF(0.7F, 0.5F), New PointF(0.35F, 0.8F)})
            tree.CollapseImage = arrow({New PointF(0.2F, 0.35F), New PointF(0.5F, 0.7F), New PointF(0.8F, 0.35F)})
        End Sub

        ''' <summary>
        ''' Places control gap (scaled) pixels from the right border of container.
        ''' </summary>
        Public Shared Sub ControlLocationToEndBorder(control As Control, container As Control, gap As Integer)
            control.Left = container.ClientSize.Width - control.Width - CInt(gap * DPI.Factor)
        End Sub

        ''' <summary>
        ''' The panel draws its expand button as high as its title bar, so the title height is scaled
        ''' to size the button for the screen's DPI.
        ''' </summary>
        Public Shared Sub SetExpandablePanelButtonImages(panel As DevComponents.DotNetBar.ExpandablePanel)
            panel.TitleHeight = CInt(panel.TitleHeight * DPI.Factor)
        End Sub

        Public Shared Sub SetExpandablePanelWidth(panel As DevComponents.DotNetBar.ExpandablePanel)
            panel.Width = CInt(panel.Width * DPI.Factor)
        End Sub

        ''' <summary>
        ''' Sets the item's symbol and its text (shown only when textVisible), and keeps tag in its Tag
        ''' for the item's Click handler.
        ''' </summary>
        Public Shared Sub SetButtonItemTextSymbolSize(item As DevComponents.DotNetBar.ButtonItem, textVisible As Boolean, tag As String, symbol As String, symbolSet As DevComponents.DotNetBar.eSymbolSet, text As String)
            item.Tag = tag
            item.SymbolSet = symbolSet
            item.Symbol = symbol
            item.Text = If(textVisible, text, "")
        End Sub
    End Class
End Namespace
