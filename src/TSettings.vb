''' <summary>
''' Lets the user read and write settings on three networked devices: a phone endpoint, a line
''' endpoint and a radio. Each device is addressed by appending a fixed suffix to the configured
''' base address. Every handler follows the same sequence: log an opening marker, show the shared
''' progress form with a marquee, and ping the device for up to 100 ms; only on a reply does it open
''' a session, and it then restores the cursor, stops the marquee and logs a closing marker. Phone
''' and line go through a telnet session that enters configuration mode, reads or commits values and
''' then leaves it, and every write is followed by a reboot. The radio goes through a login and a
''' channel property indexed by address.
''' </summary>
Public Class TSettings
    ''' <summary>
    ''' One progress form instance, created with this form and reused by every handler; each handler
    ''' shows it at the start and hides it at the end.
    ''' </summary>
    Dim Progress As New TProgress

    Private Sub SetPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetPhone.Click
        Dim Telnet As New T503Telnet
        ' Plain string concatenation, so the result is BaseIP followed by "12", and BaseIP must
        ' already end with its separator for a usable address; the line handlers use suffix 11 and
        ' the radio handlers 111.
        Dim IP As String = My.Settings.Default.BaseIP & "12"

        TUtilZipLine24.Log.Add(">Set Phone" & vbCrLf)
        Cursor.Current = Cursors.AppStarting
        Progress.ShowForm()
        Progress.Status("Setting Phone ...")
        Progress.StartMarquee()
        ' Ping waits at most 100 ms; a device that answers more slowly is treated as absent and
        ' nothing is sent to it.
        If My.Computer.Network.Ping(IP, 100) = True Then
            Telnet.Connect(IP)
            ' Configuration mode is entered before SetPhone, and Commit comes before ExitConfig,
            ' so the new values are committed while still in that mode; the reboot is issued only
            ' after config mode has been left.
            Telnet.Config.Config()
            ' The five box texts are passed exactly as typed; nothing here checks or converts
            ' them.
            Telnet.Config.SetPhone(PhoneRXGain.Text, PhoneTXGain.Text, PhoneDisableEchoCancel.Text, PhoneHotLine.Text, PhoneSyslog.Text)
            Telnet.Config.Commit()
            Telnet.Config.ExitConfig()
            Telnet.Reboot(IP)
            Telnet.Disconnect()
        Else
            Beep()
            MsgBox("No Tel Found!", MsgBoxStyle.OkOnly, "Error")
        End If
        ' Reached on both paths, so the status and the "Done!" message appear even after the
        ' not-found message.
        Progress.Status("Done ...")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        MsgBox("Done!", MsgBoxStyle.OkOnly, "Setting")
        TUtilZipLine24.Log.Add("<Set Phone" & vbCrLf)
        Progress.HideForm()
    End Sub
    Public Sub GetPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetPhone.Click
        Dim Telnet As New T503Telnet
        Dim IP As String = My.Settings.Default.BaseIP & "12"

        TUtilZipLine24.Log.Add(">Get Phone" & vbCrLf)
        ' Results are cleared first so that, when the ping fails, the boxes stay empty instead of
        ' showing values from an earlier read.
        PhoneRXGainGet.Text = Nothing
        PhoneTXGainGet.Text = Nothing
        PhoneEchoCancelGet.Text = Nothing
        PhoneHotLineGet.Text = Nothing
        PhoneSyslogGet.Text = Nothing
        Progress.ShowForm()
        Progress.Status("Getting Phone ...")
        Progress.StartMarquee()
        Cursor.Current = Cursors.AppStarting
        If My.Computer.Network.Ping(IP, 100) = True Then
            Telnet.Connect(IP)
            Telnet.Config.Config()
            ' Each value is read through the Phone members of the session opened just above,
            ' before ExitConfig closes configuration mode; nothing is committed and no reboot
            ' follows a read.
            PhoneRXGainGet.Text = Telnet.Config.Phone.RXGain
            PhoneTXGainGet.Text = Telnet.Config.Phone.TXGain
            PhoneEchoCancelGet.Text = Telnet.Config.Phone.EchoCancel
            PhoneHotLineGet.Text = Telnet.Config.Phone.HotLine
            PhoneSyslogGet.Text = Telnet.Config.Phone.Syslog
            Telnet.Config.ExitConfig()
            Telnet.Disconnect()
        Else
            Beep()
            MsgBox("No Tel Found!", MsgBoxStyle.OkOnly, "Error")
        End If
        Progress.Status("Done ...")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        TUtilZipLine24.Log.Add("<Get Phone" & vbCrLf)
        Progress.HideForm()
    End Sub
    Private Sub SetLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLine.Click
        Dim Telnet As New T503Telnet
        Dim IP As String = My.Settings.Default.BaseIP & "11"

        TUtilZipLine24.Log.Add(">Set Line" & vbCrLf)
        Cursor.Current = Cursors.AppStarting
        Progress.ShowForm()
        Progress.Status("Setting Line ...")
        Progress.StartMarquee()
        If My.Computer.Network.Ping(IP, 100) = True Then
            Telnet.Connect(IP)
            Telnet.Config.Config()
            ' Takes six values, two more than the phone: current disconnect and
            ' wait-for-dial-tone, again as raw box text.
            Telnet.Config.SetLine(LineRXGain.Text, LineTXGain.Text, EnableCurrentDisconnect.Text, WaitDialTone.Text, LineDisableEchoCancel.Text, LineSyslog.Text)
            Telnet.Config.Commit()
            Telnet.Config.ExitConfig()
            Telnet.Reboot(IP)
            Telnet.Disconnect()
        Else
            Beep()
            MsgBox("No Line Found!", MsgBoxStyle.OkOnly, "Error")
        End If
        Progress.Status("Done ...")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        MsgBox("Done!", MsgBoxStyle.OkOnly, "Setting")
        TUtilZipLine24.Log.Add("<Set Line" & vbCrLf)
        Progress.HideForm()
    End Sub

    Private Sub GetLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetLine.Click
        Dim Telnet As New T503Telnet
        Dim IP As String = My.Settings.Default.BaseIP & "11"

        TUtilZipLine24.Log.Add(">Get Line" & vbCrLf)
        ' Cleared for the same reason as in GetPhone_Click, so a failed ping leaves all six boxes
        ' empty.
        LineRXGainGet.Text = Nothing
        LineTXGainGet.Text = Nothing
        LineCurrentDisconnectGet.Text = Nothing
        LineWaitDialToneGet.Text = Nothing
        LineEchoCancelGet.Text = Nothing
        LineSyslogGet.Text = Nothing
        Progress.ShowForm()
        Progress.Status("Getting Line ...")
        Progress.StartMarquee()
        Cursor.Current = Cursors.AppStarting
        If My.Computer.Network.Ping(IP, 100) = True Then
            Telnet.Connect(IP)
            Telnet.Config.Config()
            LineRXGainGet.Text = Telnet.Config.Line.RXGain
            LineTXGainGet.Text = Telnet.Config.Line.TXGain
            LineCurrentDisconnectGet.Text = Telnet.Config.Line.CurrentDisconnect
            LineWaitDialToneGet.Text = Telnet.Config.Line.WaitDialTone
            LineEchoCancelGet.Text = Telnet.Config.Line.EchoCancel
            LineSyslogGet.Text = Telnet.Config.Line.Syslog
            Telnet.Config.ExitConfig()
            Telnet.Disconnect()
        Else
            Beep()
            MsgBox("No Line Found!", MsgBoxStyle.OkOnly, "Error")
        End If
        Progress.Status("Done ...")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        TUtilZipLine24.Log.Add("<Get Line" & vbCrLf)
        Progress.HideForm()
    End Sub

    Private Sub SetRadio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetRadio.Click
        Dim ZipLine As New TCompexZipLine
        Dim CChannel As String
        Dim IP As String = My.Settings.Default.BaseIP & "111"

        TUtilZipLine24.Log.Add(">Set Radio/Channel" & vbCrLf)
        Cursor.Current = Cursors.AppStarting
        Progress.ShowForm()
        Progress.Status("Setting Radio Channel ...")
        Progress.StartMarquee()
        ' The channel text is captured before the ping and login, so the value written is what the
        ' box held when the click began.
        CChannel = RadioChannel.Text
        If My.Computer.Network.Ping(IP, 100) = True Then
            ZipLine.Login(IP, "PASSWORD_PLACEHOLDER")
            ' Channel24 is a property indexed by address: assigning it writes the channel, and
            ' reading it, as in GetRadio_Click, fetches it. The reboot that follows passes the
            ' same address for both arguments.
            ZipLine.Channel24(IP) = CChannel
            ZipLine.Reboot(IP, IP)
            TUtilZipLine24.Log.Add("Radio Channel Set " & CChannel)
        Else
            Beep()
            MsgBox("No Radio Found!", MsgBoxStyle.OkOnly, "Error")
        End If
        Progress.Status("Done ...")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        MsgBox("Done!", MsgBoxStyle.OkOnly, "Setting")
        TUtilZipLine24.Log.Add("<Set Radio/Channel" & vbCrLf)
        Progress.HideForm()
    End Sub
    Private Sub GetRadio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetRadio.Click
        Dim ZipLine As New TCompexZipLine
        Dim IP As String = My.Settings.Default.BaseIP & "111"

        TUtilZipLine24.Log.Add(">Get Radio/Channel" & vbCrLf)
        RadioChannelGet.Text = Nothing
        ' Update repaints the form immediately, so the cleared box is visible before the blocking
        ' ping and login run on the UI thread.
        Update()
        Progress.ShowForm()
        Progress.Status("Getting Radio Channel ...")
        Progress.StartMarquee()
        Cursor.Current = Cursors.AppStarting
        If My.Computer.Network.Ping(IP, 100) = True Then
            ZipLine.Login(IP, "PASSWORD_PLACEHOLDER")
            Dim CChannel As String = ZipLine.Channel24(IP)
            RadioChannelGet.Text = CChannel
            TUtilZipLine24.Log.Add("Radio Channel Get " & CChannel)
        Else
            Beep()
            MsgBox("No Radio Found!", MsgBoxStyle.OkOnly, "Error")
        End If
        Progress.Status("Done ...")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        TUtilZipLine24.Log.Add("<Get Radio/Channel" & vbCrLf)
        Progress.HideForm()
    End Sub
    ''' <summary>
    ''' Waits for sec seconds without freezing the form: the end time is now plus sec, and the loop
    ''' calls DoEvents until Now reaches it, so Wait(2) keeps pumping messages for about two
    ''' seconds. sec has no declared type and goes through AddSeconds, which takes a Double, so
    ''' fractional values are accepted.
    ''' </summary>
    Private Sub Wait(ByVal sec)
        Dim sectim As Date = Now
        Dim endtim As Date = sectim.AddSeconds(sec)

        Do While DateTime.Compare(Now, endtim) < 0
            Application.DoEvents()
        Loop
    End Sub
End Class
