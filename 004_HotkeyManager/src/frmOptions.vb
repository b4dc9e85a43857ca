Imports W11MPCL
Public Class frmOptions

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSetting.SetFormAllControlsFontSize(Me)
        ' The box shows the stored setting, which reads as off unless the registry value is
        ' exactly 1.
        chkMinToTray.Checked = MinToTray
    End Sub

    Private Sub btnXOK_Click(sender As Object, e As EventArgs) Handles btnXOK.Click
        ' Only OK writes the setting, so Cancel or closing the window keeps the stored value.
        MinToTray = chkMinToTray.Checked
        Me.Close()
    End Sub

    Private Sub btnXCancel_Click(sender As Object, e As EventArgs) Handles btnXCancel.Click
        Me.Close()
    End Sub
End Class
