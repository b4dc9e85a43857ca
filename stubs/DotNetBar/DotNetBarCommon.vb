' Stand-in for the commercial DevComponents DotNetBar controls (no package available):
' enumerations, DPI scaling and balloon tips, written on WinForms.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        VS2005
        VS2010
        Metro
        OfficeMobile2014
        StyleManagerControlled
    End Enum

    Public Enum eButtonStyle
        ImageAndText
    End Enum

    Public Enum eButtonColor
        Flat
        BlueOrb
        BlueWithBackground
        Magenta
        Office2007WithBackground
    End Enum

    Public Enum eButtonTextAlignment
        Center
        Left
    End Enum

    Public Enum eSymbolSet
        Material
        Segoe_MDL2_Assets
    End Enum

    Public Enum eBorderType
        None
        SingleLine
        RaisedInner
    End Enum

    Public Enum eMenuVisibility
        VisibleAlways
    End Enum

    Public Enum eBarType
        Toolbar
        StatusBar
    End Enum

    Public Enum eOrientation
        Vertical
    End Enum

    Public Enum eItemAlignment
        Near
        Far
    End Enum

    ''' <summary>Where a collapsing panel shrinks to: up to its title bar, or left to a title strip.</summary>
    Public Enum eCollapseDirection
        BottomToTop
        RightToLeft
    End Enum

    Public Enum eToastPosition
        MiddleCenter
    End Enum

    ''' <summary>The scale factor of the form being laid out, applied to the pixel sizes the controls keep.</summary>
    Public NotInheritable Class Dpi
        Friend Shared Factor As New SizeF(1, 1)

        Public Shared Property AutoScaleImages As Boolean = True

        Public Shared Sub SetScaling(factor As SizeF)
            Dpi.Factor = factor
        End Sub
    End Class

    ''' <summary>
    ''' Shows a balloon with the caption and text set for a control while the mouse rests on it,
    ''' raising BalloonDisplaying (sender: the balloon window) just before it appears.
    ''' </summary>
    Public Class BalloonTip
        Inherits Component

        Private ReadOnly captions As New Dictionary(Of Control, String)
        Private ReadOnly texts As New Dictionary(Of Control, String)
        Private balloon As Form

        Public Event BalloonDisplaying As EventHandler

        Public Sub SetBalloonCaption(control As Control, caption As String)
            Watch(control)
            captions(control) = caption
        End Sub

        Public Sub SetBalloonText(control As Control, text As String)
            Watch(control)
            texts(control) = text
        End Sub

        Private Sub Watch(control As Control)
            If captions.ContainsKey(control) OrElse texts.ContainsKey(control) Then Return
            AddHandler control.MouseHover, AddressOf ShowBalloon
            AddHandler control.MouseLeave, Sub() CloseBalloon()
        End Sub

        Private Sub ShowBalloon(sender As Object, e As EventArgs)
            CloseBalloon()
            Dim c = DirectCast(sender, Control)
            Dim caption As String = Nothing, text As String = Nothing
            captions.TryGetValue(c, caption)
            texts.TryGetValue(c, text)
            balloon = New Form With {.FormBorderStyle = FormBorderStyle.FixedSingle, .ControlBox = False, .ShowInTaskbar = False,
                .StartPosition = FormStartPosition.Manual, .BackColor = SystemColors.Info, .ForeColor = SystemColors.InfoText, .Text = ""}
            Dim limit As New Size(360, 0)
            Dim head As New Label With {.Text = caption, .AutoSize = True, .MaximumSize = limit, .Location = New Point(8, 6), .Font = New Font(c.Font, FontStyle.Bold)}
            balloon.Controls.Add(head)
            Dim body As New Label With {.Text = text, .AutoSize = True, .MaximumSize = limit, .Location = New Point(8, head.Bottom + 4)}
            balloon.Controls.Add(body)
            balloon.ClientSize = New Size(Math.Max(head.Right, body.Right) + 8, body.Bottom + 8)
            balloon.Location = c.PointToScreen(New Point(c.Width \ 2, c.Height))
            RaiseEvent BalloonDisplaying(balloon, EventArgs.Empty)
            balloon.Show(c.FindForm())
        End Sub

        Private Sub CloseBalloon()
            balloon?.Dispose()
            balloon = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then CloseBalloon()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
