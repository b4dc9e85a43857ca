Namespace W11MPCL
    Public Class KnownFolder
        ''' <summary>
        ''' The user's temporary folder, ending with its separator so a file name can follow.
        ''' </summary>
        Public Shared ReadOnly Property Folder_UserTemp As String
            Get
                Return IO.Path.GetTempPath()
            End Get
        End Property

        ''' <summary>
        ''' The drive Windows runs from, with its colon (e.g. "C:"), as WMI's operating system
        ''' reports it.
        ''' </summary>
        Public Shared ReadOnly Property Folder_SystemPartitionWithColon As String
            Get
                For Each os As Object In GetObject("winmgmts:").ExecQuery("SELECT SystemDrive FROM Win32_OperatingSystem")
                    Return os.SystemDrive.ToString.ToUpper
                Next
                Return ""
            End Get
        End Property
    End Class
End Namespace
