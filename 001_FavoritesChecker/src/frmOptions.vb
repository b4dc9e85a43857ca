' Options dialog for the favorites checker. On load it updates captions when the language isn't
' Chinese, calls FormSetting helpers for font size and control placement, then shows the stored
' timeout and thread count. OK writes both values back to the Module_Options settings and closes;
' Cancel closes without saving. Default only resets the spin boxes, so it takes effect only if OK
' follows.
Imports W11MPCL.MultiLanguage
Imports W11MPCL
Public Class frmOptions

    Private Sub frmFavoritesCheckerOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MultiLanguage()
        SetDPIScale()

        Try
            ' If assigning the stored value throws, for example because it is outside the spin
            ' box's range, the empty Catch keeps the designer value.
            nudTimeOut.Value = Module_Options.FCTimeout
        Catch ex As Exception
        End Try

        Try
            nudThreadNumber.Value = Module_Options.FCThreadNumber
        Catch ex As Exception
        End Try

    End Sub

    Private Sub MultiLanguage()

        ' For Chinese the designer captions stay unchanged.
        If Not W11MPCL.MultiLanguage.CurrentLanguage = LanguageType.中文.ToString Then

            ComponentUpdateLangText_dotNETFramework(Me, 136)
            ComponentUpdateLangText_dotNETFramework(btnXDefault, 150)
            ComponentUpdateLangText_dotNETFramework(btnXOK, 53)
            ComponentUpdateLangText_dotNETFramework(btnXCancel, 54)
            ComponentUpdateLangText_dotNETFramework(lblTimeout, 2503)
            ComponentUpdateLangText_dotNETFramework(lblSeconds, 441)
            ComponentUpdateLangText_dotNETFramework(lblThreadNum, 667)

        End If

    End Sub


    Private Sub SetDPIScale()

        FormSetting.SetFormAllControlsFontSize(Me)

        FormSetting.ControlLocationFollowFront(lblTimeout, nudTimeOut, 5)
        FormSetting.ControlLocationFollowFront(nudTimeOut, lblSeconds, 5)

        FormSetting.ControlLocationFollowFront(lblThreadNum, nudThreadNumber, 5)

    End Sub

    Private Sub btnXOK_Click(sender As Object, e As EventArgs) Handles btnXOK.Click

        FCTimeout = CType(nudTimeOut.Value, Byte)
        FCThreadNumber = CType(nudThreadNumber.Value, Integer)

        Me.Close()

    End Sub

    Private Sub btnXCancel_Click(sender As Object, e As EventArgs) Handles btnXCancel.Click

        Me.Close()

    End Sub

    Private Sub btnXDefault_Click(sender As Object, e As EventArgs) Handles btnXDefault.Click

        nudThreadNumber.Value = 5
        nudTimeOut.Value = 30

    End Sub
End Class
