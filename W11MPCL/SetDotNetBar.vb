Namespace W11MPCL
    Public Class SetDotNetBar
        ''' <summary>
        ''' Gives every symbol button on the form the same symbol color.
        ''' </summary>
        Public Shared Sub SetSymbolIconColor(parent As Control)
            For Each child As Control In parent.Controls
                If TypeOf child Is DevComponents.DotNetBar.ButtonX Then CType(child, DevComponents.DotNetBar.ButtonX).SymbolColor = SystemColors.HotTrack
                SetSymbolIconColor(child)
            Next
        End Sub
    End Class
End Namespace
