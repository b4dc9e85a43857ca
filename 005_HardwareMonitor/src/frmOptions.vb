Imports W11MPCL
Public Class frmOptions

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MultiLanguage()
        SetDPIScale()

        chkMinToTray.Checked = MinToTray
        chkAlarm.Checked = AlarmWhenTemperatureHigh
        Try
            ' A stored value outside the control's range keeps the designer value.
            nudAlarmTemperature.Value = AlarmTemperatureCEL
        Catch ex As Exception
        End Try
        chkPlaySound.Checked = PlayWarningSound
    End Sub

    Private Sub MultiLanguage()
        ' Lookups are skipped for LanguageType.基本, so the designer texts stay as they are.
        If W11MPCL.MultiLanguage.CurrentLanguage <> W11MPCL.MultiLanguage.LanguageType.基本.ToString Then
            W11MPCL.MultiLanguage.ComponentUpdateLangText_dotNETFramework(Me, 136) 'Options
            W11MPCL.MultiLanguage.ComponentUpdateLangText_dotNETFramework(btnXOK, 53) 'OK
            W11MPCL.MultiLanguage.ComponentUpdateLangText_dotNETFramework(btnXCancel, 54) 'Cancel
        End If
    End Sub

    Private Sub SetDPIScale()
        FormSetting.SetFormAllControlsFontSize(Me)
        ' Each call places the second control 5 after the first; the order matters because the
        ' label is placed after the spin box has moved.
        FormSetting.ControlLocationFollowFront(chkAlarm, nudAlarmTemperature, 5)
        FormSetting.ControlLocationFollowFront(nudAlarmTemperature, lblCEL, 5)
    End Sub

    Private Sub btnXOK_Click(sender As Object, e As EventArgs) Handles btnXOK.Click
        MinToTray = chkMinToTray.Checked
        AlarmWhenTemperatureHigh = chkAlarm.Checked
        ' The spin box's Decimal value becomes an Integer on assignment, and VB rounds a fraction
        ' half to even, so 80.5 gives 80.
        AlarmTemperatureCEL = nudAlarmTemperature.Value
        PlayWarningSound = chkPlaySound.Checked
        Close()
    End Sub

    Private Sub btnXCancel_Click(sender As Object, e As EventArgs) Handles btnXCancel.Click
        ' Closes without writing anything, so the stored options stay as they were loaded.
        Close()
    End Sub
End Class
