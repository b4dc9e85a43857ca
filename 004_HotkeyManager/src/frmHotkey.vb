Public Class frmHotkey
    Public Shared o_frmMain As frmMain

    ''' <summary>
    ''' Modifiers alone are shown while held; the first other key completes the combination. Each
    ''' modifier is written with a space before it, as frmMain.GetModifiers reads them back.
    ''' </summary>
    Private Sub frmHotkey_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim Hotkeys As String = ""
        If e.Control Then Hotkeys &= " Ctrl +"
        If e.Alt Then Hotkeys &= " Alt +"
        If e.Shift Then Hotkeys &= " Shift +"
        e.SuppressKeyPress = True
        Select Case e.KeyCode
            Case Keys.ControlKey, Keys.Menu, Keys.ShiftKey
                lblHotkey.Text = Hotkeys
            Case Else
                o_frmMain.newHotKeys = Hotkeys & " " & e.KeyCode.ToString
                o_frmMain.newKeyCode = e.KeyCode
                Me.Close()
        End Select
    End Sub
End Class
