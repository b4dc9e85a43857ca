' Enables visual styles through FormSetting, then runs a new frmMain until it closes.
Imports W11MPCL
Module Module_Main
    Public appTitle As String = My.Application.Info.Title
    Sub Main()
        FormSetting.SubMainStart(Of frmMain)()
    End Sub
End Module
