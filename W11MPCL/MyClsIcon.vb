Imports System.IO

Namespace W11MPCL
    ''' <summary>
    ''' Icons of files and of the Windows system libraries. A file whose icon can't be read here
    ''' gives Nothing, which the callers handle.
    ''' </summary>
    Public Class MyClsIcon
        Public Enum IconSize
            Small
            Large
        End Enum

        ''' <summary>
        ''' Icon number index of imageres.dll, which exists only on Windows.
        ''' </summary>
        Public Shared Function GetSystemImageresDLLImageByDPI(index As Integer, size As Integer) As Image
            Dim imageres As String = Path.Combine(Environment.SystemDirectory, "imageres.dll")
            If Environment.SystemDirectory = "" OrElse Not File.Exists(imageres) Then Return Nothing
            Return ExtractSpecifiedSizeImageByDPI(imageres, index, size)
        End Function

        ''' <summary>
        ''' The file's own icon at size scaled to the screen; only the first icon can be read
        ''' without the Windows shell, so another index gives Nothing.
        ''' </summary>
        Public Shared Function ExtractSpecifiedSizeImageByDPI(file As String, index As Integer, size As Integer) As Image
            If index <> 0 Then Return Nothing
            Return FileIcon(file, CInt(size * DPI.Factor))
        End Function

        Public Shared Function GetFileFolderDefaultImage(path As String, size As IconSize) As Image
            Return FileIcon(path, CInt(If(size = IconSize.Small, 16, 32) * DPI.Factor))
        End Function

        Public Shared Function GetSystemNullImageByDPI(size As Integer) As Image
            Dim pixels As Integer = CInt(size * DPI.Factor)
            Return New Bitmap(pixels, pixels)
        End Function

        Public Shared Function ResizeIconByDPI(icon As Icon, width As Integer, height As Integer) As Icon
            Return New Icon(icon, CInt(width * DPI.Factor), CInt(height * DPI.Factor))
        End Function

        Private Shared Function FileIcon(file As String, pixels As Integer) As Image
            Try
                If Not IO.File.Exists(file) Then Return Nothing
                Using icon As Icon = Icon.ExtractAssociatedIcon(file)
                    Return New Bitmap(icon.ToBitmap(), pixels, pixels)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
