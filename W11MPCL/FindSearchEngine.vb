Namespace W11MPCL
    Public Class FindSearchEngine
        ''' <summary>
        ''' Opens a Google search for text in the default browser.
        ''' </summary>
        Public Shared Sub FindByGoogle(text As String)
            Process.Start("https://www.google.com/search?q=" & Uri.EscapeDataString(text))
        End Sub
    End Class
End Namespace
