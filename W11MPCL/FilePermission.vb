Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace W11MPCL
    Public Class FilePermission
        ''' <summary>
        ''' Adds (deny True) or removes the rule that denies Everyone all access to a file or
        ''' folder. False when the rules can't be changed, e.g. on a file system without them.
        ''' </summary>
        Public Shared Function ChangeFileDirPermission(fileDirPath As String, deny As Boolean, isFile As Boolean) As Boolean
            Try
                Dim rule As New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing), FileSystemRights.FullControl, AccessControlType.Deny)
                Dim security As FileSystemSecurity = If(isFile, CType(File.GetAccessControl(fileDirPath), FileSystemSecurity), Directory.GetAccessControl(fileDirPath))
                If deny Then
                    security.AddAccessRule(rule)
                Else
                    security.RemoveAccessRule(rule)
                End If
                If isFile Then
                    File.SetAccessControl(fileDirPath, CType(security, FileSecurity))
                Else
                    Directory.SetAccessControl(fileDirPath, CType(security, DirectorySecurity))
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace
