Namespace W11MPCL
    Public Class DetectWindowsVersion
        ''' <summary>
        ''' Windows before 10 is refused with a message; other hosts are accepted.
        ''' </summary>
        Public Shared Function WindowsVersionOK() As Boolean
            Dim os As OperatingSystem = Environment.OSVersion
            If os.Platform = PlatformID.Win32NT AndAlso os.Version.Major < 10 Then
                MessageBox.Show("This program needs Windows 10 or later.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
            Return True
        End Function
    End Class
End Namespace
