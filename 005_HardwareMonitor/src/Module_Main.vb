Imports W11MPCL
Module Module_Main
    Public appTitle As String = My.Application.Info.Title

    ''' <summary>
    ''' True when the scheduled task started the program, which passes the StartByTask argument.
    ''' </summary>
    Public blnStartByTask As Boolean = My.Application.CommandLineArgs.Contains(PublicEnum.EnumBootArg.StartByTask.ToString)

    Sub Main()
        ' Startup is handed to the shared helper with frmMain as the form.
        FormSetting.SubMainStart(Of frmMain)()
    End Sub
End Module
