' Shared application title and a file-or-folder item kind used elsewhere.
Imports System.Windows.Forms
Module Module_Public
    ''' <summary>
    ''' Taken from the assembly's title information.
    ''' </summary>
    Public AppTitle As String = My.Application.Info.Title

    Public Enum EnumItemType
        File
        Folder
    End Enum
End Module
