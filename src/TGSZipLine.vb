''' <summary>
''' Windows form whose buttons drive one shared T503Telnet object, GS. The GetIP button copies GS.IP
''' into PingedIP, which Connect, Reset and Reboot then pass to GS. Configure, Commit and ExitConfig
''' act through GS.Config and take no address. Status and Load do nothing, and Log opens another
''' form's log.
''' </summary>
Public Class TGSZipLine
    ''' <summary>
    ''' Stays Nothing until GetIP is clicked, so Connect, Reset or Reboot clicked earlier pass
    ''' Nothing to GS.
    ''' </summary>
    Public PingedIP As String
    Public GS As New T503Telnet
    Public Sub GetIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetIP.Click
        PingedIP = GS.IP
    End Sub

    Public Sub Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect.Click
        GS.Connect(PingedIP)
    End Sub

    Public Sub Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Status.Click

    End Sub

    Public Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        GS.Reset(PingedIP)
    End Sub

    Public Sub Configure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Configure.Click
        GS.Config.Config()
        GS.Config.Device(11, "Voice/Fax")
    End Sub

    Public Sub Commit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Commit.Click
        GS.Config.Commit()
    End Sub
    Private Sub Leave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitConfig.Click
        GS.Config.ExitConfig()
    End Sub
    Public Sub Reboot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reboot.Click
        GS.Reboot(PingedIP)
    End Sub

    Private Sub TGSZipLine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLog.Click
        ' Shows Log through the My.Forms default instance of TUtilZipLine24, not through an object
        ' held by this form.
        My.Forms.TUtilZipLine24.Log.Show()
    End Sub
End Class
