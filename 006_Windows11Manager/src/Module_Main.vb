Imports W11MPCL
Module Module_Main
    Sub Main()
        ' Startup is handed to the shared helper with frmSecurityDeviceProgram as the form.
        FormSetting.SubMainStart(Of frmSecurityDeviceProgram)()
    End Sub
End Module
