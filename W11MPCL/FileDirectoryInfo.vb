Imports System.IO

Namespace W11MPCL
    Public Class FileDirectoryInfo
        ''' <summary>
        ''' True when the path is an existing folder, not a file.
        ''' </summary>
        Public Shared Function IsFolderNoFile(path As String) As Boolean
            Return Directory.Exists(path)
        End Function

        ''' <summary>
        ''' The name shown for a file or folder: its last part, or the whole path for a drive root.
        ''' </summary>
        Public Shared Function GetFileFolderDisplayName(path As String) As String
            Dim name As String = IO.Path.GetFileName(path.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar))
            Return If(name = "", path, name)
        End Function

        ''' <summary>
        ''' The file's description from its version information, or its name without the extension
        ''' when it has none.
        ''' </summary>
        Public Shared Function GetFileDescription(path As String) As String
            Dim description As String = ""
            Try
                description = FileVersionInfo.GetVersionInfo(path).FileDescription
            Catch ex As Exception
            End Try
            Return If(String.IsNullOrWhiteSpace(description), IO.Path.GetFileNameWithoutExtension(path), description.Trim)
        End Function
    End Class
End Namespace
