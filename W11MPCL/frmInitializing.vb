Namespace W11MPCL
    ''' <summary>
    ''' A small borderless window shown while a program loads.
    ''' </summary>
    Public Class frmInitializing
        Inherits Form

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            Size = New Size(240, 60)
            Controls.Add(New Label With {.Text = "Initializing...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        End Sub
    End Class
End Namespace
