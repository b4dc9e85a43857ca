' On load, the form runs its language, DPI and setup calls in a fixed order. It then gives each
' help button a balloon caption from its matching group's title and body text from one of str1 to
' str6. Finally it routes balloon display through a shared handler.
#Region "Imports"

Imports System.Security.Principal
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Management

#End Region


Partial Public Class frmSecurityDeviceProgram
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to these USB access-mode
    ''' controls.
    ''' </summary>
    Private WithEvents gbUSBAccessMode As System.Windows.Forms.GroupBox
    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents rbUSBDisabled As System.Windows.Forms.RadioButton
    Private WithEvents rbUSBFullAccess As System.Windows.Forms.RadioButton
    Private WithEvents rbUSBReadOnly As System.Windows.Forms.RadioButton

#Region "Form Events"

    Private Sub frmSecurityDeviceProgram_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MultiLanguage()
        SetDPIScale()
        InitPartition()
        InitStorageDevices()
        initRestrictExe()
        initCanRun()
        InitImmunization()

        ' Captions are read from group titles only after the setup calls above, so they show
        ' whatever text those calls left in place.
        BalloonTip1.SetBalloonCaption(sbHidePartitionHelp, gbHideDrive.Text)
        BalloonTip1.SetBalloonText(sbHidePartitionHelp, str2)

        BalloonTip1.SetBalloonCaption(sbUnmountPartitionHelp, gbUnmount.Text)
        BalloonTip1.SetBalloonText(sbUnmountPartitionHelp, str1)

        BalloonTip1.SetBalloonCaption(sbDiskWriteProtection, gbDiskWriteProtection.Text)
        BalloonTip1.SetBalloonText(sbDiskWriteProtection, str3)

        BalloonTip1.SetBalloonCaption(sbRestrictAppHelp, gbRestrictEXE.Text)
        BalloonTip1.SetBalloonText(sbRestrictAppHelp, str4)

        BalloonTip1.SetBalloonCaption(sbAppCanRunHelp, gbRunEXE.Text)
        BalloonTip1.SetBalloonText(sbAppCanRunHelp, str5)

        BalloonTip1.SetBalloonCaption(sbImmunityHelp, stiDiskImmunity.Text)
        BalloonTip1.SetBalloonText(sbImmunityHelp, str6)

        ' The handler is attached once per Load, after every caption and text has been set.
        AddHandler BalloonTip1.BalloonDisplaying, AddressOf W11MPCL.ShowHelpTip.BalloonTip_BalloonDisplaying

    End Sub

#End Region

End Class
