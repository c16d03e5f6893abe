''' <summary>
''' Form whose button handlers each forward one action to the single shared GS object, with no logic
''' of their own. GetIP copies GS.IP into PingedIP. Connect, Reset and Reboot then pass that stored
''' address on, so GetIP has to run before them. Configure enters configuration and sets Device,
''' after which Commit or ExitConfig can be clicked.
''' </summary>
Public Class TTGSZipline
    ''' <summary>
    ''' Filled only by GetIP_Click, so until then it is Nothing, and Connect, Reset and Reboot pass
    ''' it along unchanged.
    ''' </summary>
    Public PingedIP As String
    ''' <summary>
    ''' Created with the form and shared by every handler, so state left by one button carries over
    ''' to the next.
    ''' </summary>
    Public GS As New TZipLineGrandstreamHT503Telnet

    Public Sub GetIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetIP.Click
        PingedIP = GS.IP
    End Sub

    Public Sub Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect.Click
        GS.Connect(PingedIP)
    End Sub

    Public Sub Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Status.Click
        TB.AppendText(GS.Status)
    End Sub

    Public Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        GS.Reset(PingedIP)
    End Sub

    Public Sub Configure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Configure.Click
        ' Device is assigned only after Enter has run.
        GS.Config.Enter()
        GS.Config.Device = 11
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
        TLog.Show()
    End Sub

    Private Sub ConnectLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConnectLine.Click
        GS.ConnectLine()
    End Sub

    Private Sub StatusLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStatusLine.Click
        ' The line and phone status text goes to the shared log with a trailing line break, unlike
        ' Status_Click.
        TUtilZipLine24.Log.Add(GS.StatusLine + vbCrLf)
    End Sub

    Private Sub ConnectPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConnectPhone.Click
        GS.ConnectPhone()
    End Sub

    Private Sub StatusPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStatusPhone.Click
        TUtilZipLine24.Log.Add(GS.StatusPhone + vbCrLf)
    End Sub

End Class
