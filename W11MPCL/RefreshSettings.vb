Namespace W11MPCL
    Public Class RefreshSettings
        ''' <summary>
        ''' Explorer reads the shell policies when it starts: asks to restart it, and on Yes ends
        ''' every Explorer process and starts the shell again.
        ''' </summary>
        Public Shared Sub AskToRestartExplorer()
            If MessageBox.Show("Restart Windows Explorer now to apply the changes?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
            Try
                For Each explorer As Process In Process.GetProcessesByName("explorer")
                    explorer.Kill()
                    explorer.WaitForExit()
                Next
                Process.Start(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "explorer.exe"))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Sub
    End Class
End Namespace
