Namespace W11MPCL
    ''' <summary>
    ''' Names the parts use unqualified.
    ''' </summary>
    Public Module PublicConst
        ''' <summary>
        ''' The suite's own folder name (its settings key has the same name); volumes mounted into
        ''' a folder of that name are the program's own and are not listed.
        ''' </summary>
        Public Const WIN11_DIRECTORY_NAME As String = "W11MP"
    End Module
End Namespace
