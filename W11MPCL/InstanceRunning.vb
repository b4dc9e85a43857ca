Namespace W11MPCL
    Public Class InstanceRunning
        ''' <summary>
        ''' True when another process of the same program is running.
        ''' </summary>
        Public Shared Function InstanceRunning() As Boolean
            Dim current As Process = Process.GetCurrentProcess()
            Return Process.GetProcessesByName(current.ProcessName).Any(Function(p) p.Id <> current.Id)
        End Function
    End Class
End Namespace
