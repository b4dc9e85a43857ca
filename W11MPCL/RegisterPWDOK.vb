Namespace W11MPCL
    ''' <summary>
    ''' The licence check. No registration data can be had here, so every copy is unregistered:
    ''' the user is told so and the check fails.
    ''' </summary>
    Public Class RegisterPWDOK
        Public Shared Function RegisteredAndPasswordOK(owner As Form) As Boolean
            MessageBox.Show(owner, "This copy is not registered.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Function
    End Class
End Namespace
