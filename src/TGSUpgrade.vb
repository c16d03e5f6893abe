' Checks and updates firmware on two devices, each reached at an address built from the BaseIP
' setting, when their version text differs from a fixed target. A scan runs on load and again
' after each upgrade, filling the two version boxes that the upgrade handlers compare against. An
' upgrade pings the device and runs a GS call sequence that receives the server address and ends
' in a reboot. It then blocks for ten minutes while pumping UI messages, reconnects for a second
' sequence and reboots again. The shared Progress form, cursor and log markers are opened at the
' start of each handler and closed on each normal return path.
Imports System.IO.Ports
Public Class TGSUpgrade

    ''' <summary>
    ''' Each address is the BaseIP setting with a suffix appended as plain text, so BaseIP must
    ''' already end in whatever separator makes the joined string a valid address.
    ''' </summary>
    ReadOnly ServerIP As String = My.Settings.Default.BaseIP & "250"
    ReadOnly PhoneIP As String = My.Settings.Default.BaseIP & "12"
    ReadOnly LineIP As String = My.Settings.Default.BaseIP & "11"
    Const UpgradeVersion As String = "1.0.3.10"

    ''' <summary>
    ''' One instance is reused by every handler, shown at the start of an operation and hidden
    ''' before the handler returns.
    ''' </summary>
    Private Progress As New TProgress
    ''' <summary>
    ''' One instance serves both devices; each use connects, makes its calls and disconnects before
    ''' the other device is contacted.
    ''' </summary>
    Private GS As New T503Telnet
    Private HTTPServer As New THTTPServer

    ''' <summary>
    ''' Scanning at once fills the version boxes before either upgrade button compares them.
    ''' </summary>
    Private Sub TGSUpgrade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ButtonScan.PerformClick()

    End Sub

    Private Sub TGSUpgrade_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    Private Sub UpgradePhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpgradePhone.Click
        'upgrade via server
        TUtilZipLine24.Log.Add(">Upgrade Phone Firmware" & vbCrLf)

        Cursor.Current = Cursors.AppStarting
        Progress.ShowForm()
        Progress.Status("Upgrade Phone Firmware...")
        Progress.StartMarquee()

        ' A box left empty by a failed scan also differs from the target, so the handler goes on
        ' to the ping check.
        If PhoneVersion.Text <> UpgradeVersion Then


            ' This ping uses a 100 ms timeout. A miss here ends the handler early with its own
            ' cleanup, whereas a miss at the second ping falls through to the shared "Done!" path.
            If My.Computer.Network.Ping(PhoneIP, 100) Then

                'Start Local Server to host fw file
                THTTPServer.Start()

                ' Telnet to Phone
                GS.Connect(PhoneIP)

                'Enter config mode
                GS.Config.Config()

                'Tell The Phone to Go online and download the fw from the server
                GS.Config.StartUpdate(ServerIP)

                GS.Config.Commit()
                GS.Config.ExitConfig()


                ' Reboot follows Commit and ExitConfig in that order, and the second pass repeats
                ' the same order.
                GS.Reboot(PhoneIP)

                GS.Disconnect()
            Else
                Beep()

                Progress.Status("...failed")
                Cursor.Current = Cursors.Default
                Progress.StopMarquee()
                Beep()
                MsgBox("No Phone Found!", vbOKOnly, "Error")
                TUtilZipLine24.Log.Add("<Upgrade Phone Firmware" & vbCrLf)
                Progress.HideForm()
                Exit Sub

            End If
            TUtilZipLine24.Log.Add("Download Phone " & vbCrLf)

            TUtilZipLine24.Log.Add(Now)
            ' This is a fixed hold with no completion check. Each pass calls Wait(1), which pumps
            ' messages for one second, so the loop runs about 600 times and the form keeps
            ' repainting. Other event handlers can run during the hold.
            Dim wait As Integer = 10  '10 minutes
            Dim ts As DateTime = Now.AddMinutes(wait)
            Do Until Now >= ts
                Me.Wait(1)
                Application.DoEvents()
            Loop

            'upgrade is complete by now
            TUtilZipLine24.Log.Add(Now & vbCrLf)
            TUtilZipLine24.Log.Add("Finish update" & vbCrLf)

            ' The device is pinged again after the hold. If it does not answer, FinishUpdate is
            ' skipped and the user sees the error box followed by "Done!".
            If My.Computer.Network.Ping(PhoneIP, 100) Then
                'Telnet to Phone
                GS.Connect(PhoneIP)

                'Enter config mode
                GS.Config.Config()

                'Tell the Phone to restore the default params (like CLI)
                GS.Config.FinishUpdate()

                GS.Config.Commit()
                GS.Config.ExitConfig()


                GS.Reboot(PhoneIP)

                GS.Disconnect()
            Else
                Beep()
                MsgBox("No Phone Found!", vbOKOnly, "Error")
            End If

        Else
            MsgBox("Phone is at current version: " & PhoneVersion.Text, vbOKOnly, "Version")
            TUtilZipLine24.Log.Add("Phone is at current version: " & PhoneVersion.Text & vbCrLf)
        End If

        Progress.Status("...done")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        MsgBox("Done!", vbOKOnly, "Setting")
        TUtilZipLine24.Log.Add("<Upgrade Phone Firmware" & vbCrLf)
        Progress.HideForm()

        ' A rescan refreshes both boxes with what the devices now report. A device that misses the
        ' ping is left with an empty box.
        ButtonScan.PerformClick()

    End Sub


    ''' <summary>
    ''' Follows the same steps as the phone upgrade, but uses LineIP, the LineVersion box and
    ''' line-specific messages and log text.
    ''' </summary>
    Private Sub UpgradeLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpgradeLine.Click

        'upgrade via server

        TUtilZipLine24.Log.Add(">Upgrade Line Firmware" & vbCrLf)

        Cursor.Current = Cursors.AppStarting
        Progress.ShowForm()
        Progress.Status("Upgrade Line Firmware...")
        Progress.StartMarquee()

        If LineVersion.Text <> UpgradeVersion Then

            If My.Computer.Network.Ping(LineIP, 100) Then

                'Start Local Server to host fw file
                THTTPServer.Start()

                ' Telnet to Line
                GS.Connect(LineIP)

                'Enter config mode
                GS.Config.Config()

                'Tell the Line to go online and download the fw from the server
                GS.Config.StartUpdate(ServerIP)

                GS.Config.Commit()
                GS.Config.ExitConfig()


                GS.Reboot(LineIP)


                GS.Disconnect()
            Else
                Beep()
                Progress.Status("...failed")
                Cursor.Current = Cursors.Default
                Progress.StopMarquee()
                Beep()
                MsgBox("No Line Found!", vbOKOnly, "Error")
                TUtilZipLine24.Log.Add("<Upgrade Line Firmware" & vbCrLf)
                Progress.HideForm()
                Exit Sub

            End If
            TUtilZipLine24.Log.Add("Download Line ")
            TUtilZipLine24.Log.Add(Now)
            Dim wait As Integer = 10  '10 minutes
            Dim ts As DateTime = Now.AddMinutes(wait)
            Do Until Now >= ts
                Me.Wait(1)
                Application.DoEvents()
            Loop

            'upgrade is complete by now
            TUtilZipLine24.Log.Add(Now & vbCrLf)
            TUtilZipLine24.Log.Add("Finish update" & vbCrLf)

            ' If the line is unreachable after the hold, FinishUpdate is skipped and the handler
            ' still reaches the "Done!" path.
            If My.Computer.Network.Ping(LineIP, 100) Then
                'Telnet to Line
                GS.Connect(LineIP)

                'Enter config mode
                GS.Config.Config()

                'Tell the Line to restore the default params (like CLI)
                GS.Config.FinishUpdate()

                GS.Config.Commit()
                GS.Config.ExitConfig()


                GS.Reboot(LineIP)

                GS.Disconnect()

            Else
                Beep()
                MsgBox("No Line Found!", vbOKOnly, "Error")
            End If


        Else
            MsgBox("Line is at current version: " & LineVersion.Text, vbOKOnly, "Version")
            TUtilZipLine24.Log.Add("Line is at current version: " & LineVersion.Text & vbCrLf)
        End If


        Progress.Status("...done")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        MsgBox("Done!", vbOKOnly, "Setting")
        TUtilZipLine24.Log.Add("<Upgrade Line Firmware" & vbCrLf)
        Progress.HideForm()

        ButtonScan.PerformClick()
    End Sub

    ''' <summary>
    ''' Busy-waits on the wall clock while pumping messages. sec must convert to a number, or this
    ''' throws.
    ''' </summary>
    Private Sub Wait(ByVal sec As Object)
        Dim TimeA As Date
        TimeA = Now
        Dim TimeB As Date

        ' The deadline is fixed once from the start time while Now is re-read on every pass. A
        ' change to the system clock during the wait therefore shortens or lengthens it.
        TimeB = TimeA.AddSeconds(sec)
        Do Until Now >= TimeB
            Application.DoEvents()
        Loop


    End Sub

    Private Sub Scan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonScan.Click
        TUtilZipLine24.Log.Add(">Get Version" & vbCrLf)
        ' Clearing both boxes first means a device that misses its ping keeps an empty version,
        ' which the upgrade handlers then treat as differing from the target.
        PhoneVersion.Text = Nothing
        LineVersion.Text = Nothing
        Progress.ShowForm()
        Progress.Status("Getting Phone Version...")
        Progress.StartMarquee()
        Cursor.Current = Cursors.AppStarting
        ' The two devices are checked independently, so a missing phone shows its error box but
        ' the line is still read.
        If My.Computer.Network.Ping(PhoneIP, 100) Then

            ' Telnet to Phone
            GS.Connect(PhoneIP)
            PhoneVersion.Text = GS.Status.Version
            GS.Config.ExitConfig()
            GS.Disconnect()
        Else
            Beep()
            MsgBox("No Tel Found!", vbOKOnly, "Error")
        End If

        Progress.Status("Getting Line Version...")
        If My.Computer.Network.Ping(LineIP, 100) Then

            ' Telnet to Line
            GS.Connect(LineIP)
            LineVersion.Text = GS.Status.Version
            GS.Config.ExitConfig()
            GS.Disconnect()
        Else
            Beep()
            MsgBox("No Tel Found!", vbOKOnly, "Error")
        End If

        ' Cleanup mirrors the upgrade handlers, except that no "Done!" box is shown, so a scan
        ' triggered after an upgrade adds no extra prompt.
        Progress.Status("Done ...")
        Cursor.Current = Cursors.Default
        Progress.StopMarquee()
        Beep()
        TUtilZipLine24.Log.Add("<Get Version" & vbCrLf)
        Progress.HideForm()
    End Sub
End Class
