Namespace W11MPCL
    Public Class SetCheckBox
        ''' <summary>
        ''' Unchecks every check box inside parent, at every level; with skipDisabled, those that
        ''' are disabled keep their state.
        ''' </summary>
        Public Shared Sub UncheckAllCheckbox(parent As Control, skipDisabled As Boolean)
            For Each child As Control In parent.Controls
                If TypeOf child Is CheckBox AndAlso (child.Enabled OrElse Not skipDisabled) Then CType(child, CheckBox).Checked = False
                UncheckAllCheckbox(child, skipDisabled)
            Next
        End Sub
    End Class
End Namespace
