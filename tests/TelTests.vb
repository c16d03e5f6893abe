''' <summary>
''' The jobs that talk telnet to the telephone adapters, against the device stand-in.
''' </summary>
Public Class TelTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so Loopback runs again before every test.
    ''' </summary>
    Public Sub New()
        Loopback()
    End Sub

    ''' <summary>
    ''' Reads one setting through the shared SendCommand, on whatever unit a T503Telnet instance is
    ''' connected to. It keeps the text between the first "=" and the first vbCrLf, trimmed, so a
    ''' reply of "283 = 0", vbCrLf, "HT503&gt; " gives "0". The reply must hold an "=" before its
    ''' first vbCrLf, or Substring throws.
    ''' </summary>
    Private Function Key(ByVal Number As String) As String
        Dim Reply As String = ElleFen.T503Telnet.SendCommand("get " & Number & vbCrLf)
        Return Reply.Substring(Reply.IndexOf("=") + 1, Reply.IndexOf(vbCrLf) - Reply.IndexOf("=") - 1).Trim
    End Function

    <Fact>
    Public Sub SettingsGetAndSetThePhone()
        Devices(PhoneTel & "249=3" & vbLf & "247=0" & vbLf & "824=0" & vbLf & "208=0")
        Dim Settings As New ElleFen.TSettings
        Settings.GetPhone_Click(Nothing, Nothing)
        Assert.Equal({"+2 dB", "0 dB", "No", "No", "No"}, {Label(Settings, "PhoneRXGainGet"), Label(Settings, "PhoneTXGainGet"),
                     Label(Settings, "PhoneEchoCancelGet"), Label(Settings, "PhoneHotLineGet"), Label(Settings, "PhoneSyslogGet")})
        Part(Settings, "PhoneRXGain").Text = "-4 dB"
        Part(Settings, "PhoneTXGain").Text = "+6 dB"
        Part(Settings, "PhoneDisableEchoCancel").Text = "Yes"
        Part(Settings, "PhoneHotLine").Text = "Yes"
        Part(Settings, "PhoneSyslog").Text = "Yes"
        ' The written values are then read back from the unit by a second Get, so the labels show
        ' what the unit holds and not what was typed.
        Assert.Contains("Done!", Answering(Sub() Click(Settings, "SetPhone_Click")))
        Settings.GetPhone_Click(Nothing, Nothing)
        Assert.Equal({"-4 dB", "+6 dB", "Yes", "Yes", "Yes"}, {Label(Settings, "PhoneRXGainGet"), Label(Settings, "PhoneTXGainGet"),
                     Label(Settings, "PhoneEchoCancelGet"), Label(Settings, "PhoneHotLineGet"), Label(Settings, "PhoneSyslogGet")})
    End Sub

    <Fact>
    Public Sub SettingsGetAndSetTheLine()
        ' The Get is checked against these seeded line keys before anything is written.
        Devices(LineTel & "283=0" & vbLf & "248=6" & vbLf & "893=1" & vbLf & "3303=0" & vbLf & "825=1" & vbLf & "208=1")
        Dim Settings As New ElleFen.TSettings
        Dim Labels As Func(Of String()) = Function() {Label(Settings, "LineRXGainGet"), Label(Settings, "LineTXGainGet"), Label(Settings, "LineCurrentDisconnectGet"),
                                                        Label(Settings, "LineWaitDialToneGet"), Label(Settings, "LineEchoCancelGet"), Label(Settings, "LineSyslogGet")}
        Click(Settings, "GetLine_Click")
        Assert.Equal({"0 dB", "-6 dB", "Yes", "No", "Yes", "Yes"}, Labels())
        Part(Settings, "LineRXGain").Text = "+4 dB"
        Part(Settings, "LineTXGain").Text = "-2 dB"
        Part(Settings, "EnableCurrentDisconnect").Text = "No"
        Part(Settings, "WaitDialTone").Text = "Yes"
        Part(Settings, "LineDisableEchoCancel").Text = "No"
        Part(Settings, "LineSyslog").Text = "No"
        Answering(Sub() Click(Settings, "SetLine_Click"))
        Click(Settings, "GetLine_Click")
        Assert.Equal({"+4 dB", "-2 dB", "No", "Yes", "No", "No"}, Labels())
        ' A unit that does not answer
        Devices()
        ' With no unit answering, Get reports "No Line Found!" and leaves the labels empty.
        ' SetPhone reports "No Tel Found!" on the same form.
        Assert.Contains("No Line Found!", Answering(Sub() Click(Settings, "GetLine_Click")))
        Assert.Equal("", Label(Settings, "LineRXGainGet"))
        Assert.Contains("No Tel Found!", Answering(Sub() Click(Settings, "SetPhone_Click")))
    End Sub

    <Fact>
    Public Sub GainCodeTableBothWays()
        Devices(PhoneTel)
        Dim Telnet As New ElleFen.T503Telnet
        Telnet.Connect("127.0.0.12")
        ' Each text is written to both gains and read back through Config.Phone, so the
        ' text-to-code table and the code-to-text table must agree for every 2 dB step from +6 to
        ' -6.
        For Each Gain As String In {"+6 dB", "+4 dB", "+2 dB", "0 dB", "-2 dB", "-4 dB", "-6 dB"}
            Telnet.Config.SetPhone(Gain, Gain, "No", "No", "No")
            Assert.Equal(Gain, Telnet.Config.Phone.RXGain)
            Assert.Equal(Gain, Telnet.Config.Phone.TXGain)
        Next
        Telnet.Disconnect()
    End Sub

    <Fact>
    Public Sub SetLineDefaultsForUnknownTextAndDeviceKeySets()
        Devices(LineTel)
        Dim Telnet As New ElleFen.T503Telnet
        Telnet.Connect("127.0.0.11")
        ' Text that matches no choice falls back to defaults: every key becomes "0" except 3303,
        ' which becomes "1".
        Telnet.Config.SetLine("?", "?", "?", "?", "?", "?")
        Assert.Equal({"0", "0", "0", "1", "0", "0"}, {Key("283"), Key("248"), Key("893"), Key("3303"), Key("825"), Key("208")})
        Telnet.Config.Device(11, "Voice/Fax")
        ' "Voice/Fax" on device 11 sets key 12 to 11 and 825 to 0, and leaves 710 unset.
        Assert.Equal({"11", "0", "(not set)"}, {Key("12"), Key("825"), Key("710")})
        Telnet.Config.Device(12, "Modem")
        Assert.Equal({"12", "1", "1", "1.1.1.11:5062"}, {Key("12"), Key("824"), Key("228"), Key("47")})
        Telnet.Disconnect()
    End Sub

    <Fact>
    Public Sub IPIsTheOneUnitThatAnswers()
        ' IP is 0 both when two units answer and when none does. It is an address only when
        ' exactly one unit answers.
        Devices(LineTel, PhoneTel)
        Assert.Equal("0", CStr(New ElleFen.T503Telnet().IP))
        Devices(PhoneTel)
        Assert.Equal("127.0.0.12", CStr(New ElleFen.T503Telnet().IP))
        Devices()
        Assert.Equal("0", CStr(New ElleFen.T503Telnet().IP))
    End Sub

    <Fact>
    Public Sub ProgramNeedsAGroupIDBeforeTouchingAUnit()
        Adapter(2, "DHCPEnabled=True")
        Devices(LineTel)
        Dim Program As New ElleFen.TProgram
        Part(Program, "TextBoxGroupID").Text = ""
        ' Only log text written after this length is checked, so earlier tests' entries don't
        ' count.
        Dim Before As Integer = LogText().Length
        Dim Seen As String = Answering(Sub() Click(Program, "Configure"))
        Assert.Contains("Group ID?", Seen)
        Assert.DoesNotContain("No Tel Found!", Seen)
        ' No ">Tel" in the new log text shows that Configure stopped at the Group ID check before
        ' contacting any unit.
        Assert.DoesNotContain(">Tel", LogText().Substring(Before))
    End Sub

    <Fact>
    Public Sub ProgramResetsTheUnitAndConfiguresItAsPhone()
        Adapter(2, "DHCPEnabled=True")
        ' The unit starts on the line address with 249 set, and must come back on the phone
        ' address with 249 cleared.
        Devices(LineTel & "249=5")
        Dim Program As New ElleFen.TProgram
        Part(Program, "TextBoxGroupID").Text = "Link07"
        Part(Program, "ToolStripComboBoxDevice").Text = "Phone"
        Part(Program, "ToolStripComboBoxMode").Text = "Modem"
        Dim Seen As String = Answering(Sub() Click(Program, "Configure"))
        Assert.Contains("No Radio Found!", Seen)
        Assert.Contains("Done!", Seen)
        Dim Telnet As New ElleFen.T503Telnet
        Telnet.Connect("127.0.0.12")
        ' The keys read "(not set)" for 249 because of the reset, and show the phone/modem values
        ' that Configure wrote.
        Assert.Equal({"12", "1", "1", "(not set)"}, {Key("12"), Key("824"), Key("228"), Key("249")})
        Telnet.Disconnect()
        ' The unit restarts while logging in, which drops the connection, and a new unit is up:
        ' the failure is shown.
        Dim Before As Integer = LogText().Length
        ' A forms Timer ticks only while this thread pumps messages. Every 100 ms it checks the
        ' log; once a new ">Connect" appears, it swaps in a new unit, so the login in progress
        ' loses its unit.
        Dim Dropper As New Timer With {.Interval = 100}
        AddHandler Dropper.Tick, Sub()
                                     If LogText().IndexOf(">Connect", Before) >= 0 Then
                                         Dropper.Stop()
                                         Devices(PhoneTel, Unit("Tel New", "Version=1.0.1.41"))
                                     End If
                                 End Sub
        Dropper.Start()
        Assert.Contains("Tel Config failed", Answering(Sub() Click(Program, "Configure")))
    End Sub

    <Fact>
    Public Sub LoaderButtonsComeBackWhenAWriteFails()
        ' Each handler runs against a connection that the reseed below drops. Its error text must
        ' name the handler, and afterwards B501Get must be enabled again and B501Up visible.
        For Each Handler As String In {"B501Get_Click", "B501LoadAll_Click"}
            Devices(LineTel)
            Dim Loader As New ElleFen.T503Telnet
            Loader.Show()
            Loader.Connect("127.0.0.11")
            ' The unit restarts, which drops the connection.
            Devices(LineTel)
            Assert.Contains(Handler.Replace("_Click", ""), Answering(Sub() Click(Loader, Handler)))
            Assert.True(CBool(Part(Loader, "B501Get").Enabled And Part(Loader, "B501Up").Visible), Handler)
            Loader.Close()
        Next
    End Sub

    <Fact>
    Public Sub RepliesOfWholeBuffersAreReadWithoutWaitingForMore()
        ' "get 99" is answered "99 = ", the value, vbCrLf and "HT503> ": 256 and 512 bytes here.
        Devices(LineTel & "99=" & New String("x"c, 242), PhoneTel & "99=" & New String("x"c, 498))
        Dim Telnet As New ElleFen.T503Telnet
        Telnet.Connect("127.0.0.11")
        ' A read that waits for more is ended by closing the connection.
        Using Watchdog As New Threading.Timer(Sub(State) Telnet.Disconnect(), Nothing, 15000, Threading.Timeout.Infinite)
            Assert.Equal(256, ElleFen.T503Telnet.SendCommand("get 99" & vbCrLf).Length)
        End Using
        Telnet.Disconnect()
        Dim Tel As New ElleFen.TZipLineGrandstreamHT503Telnet
        Tel.ConnectPhone()
        ' The same watchdog applies here, but it closes the form's phone socket instead of calling
        ' Disconnect.
        Using Watchdog As New Threading.Timer(Sub(State) Part(Tel, "PhoneSocket").Close(), Nothing, 15000, Threading.Timeout.Infinite)
            Assert.Equal(512, ElleFen.TZipLineGrandstreamHT503Telnet.SendCommand("Phone", "get 99").Length)
        End Using
        Part(Tel, "PhoneSocket").Close()
    End Sub

    <Fact>
    Public Sub TTempShowsTheLineAndPhoneStatusUntilStop()
        For Each Ports As String() In {New String() {"In Use", "Off Hook"}, New String() {"Idle", "On Hook"}}
            Devices(LineTel.Replace("Line=Idle", "Line=" & Ports(0)), PhoneTel.Replace("Phone=On Hook", "Phone=" & Ports(1)))
            Dim Temp As New ElleFen.TTemp
            ' Start_Click returns only after Stop_Click is clicked, which this timer does after 10
            ' s.
            Dim Stopper As New Timer With {.Interval = 10000}
            AddHandler Stopper.Tick, Sub()
                                         Stopper.Stop()
                                         Click(Temp, "Stop_Click")
                                     End Sub
            Stopper.Start()
            Click(Temp, "Start_Click")
            Assert.Equal(Ports(0), Label(Temp, "StatusLineLabel"))
            Assert.Equal(Ports(1), Label(Temp, "StatusPhoneLabel"))
            Dim Log As String = LogText()
            ' Two rows one after the other show that the status was polled at least twice before
            ' the stop.
            Assert.True(Log.Contains(Ports(0) & vbTab & Ports(1) & vbTab & vbCrLf & Ports(0) & vbTab & Ports(1)), Log)
        Next
    End Sub

    <Fact>
    Public Sub UpgradeGetVersionOfBothUnits()
        ' Only the line's version is changed, so the two labels must differ.
        Devices(LineTel.Replace("1.0.1.41", "1.0.2.7"), PhoneTel)
        Dim Upgrade As New ElleFen.TGSUpgrade
        Click(Upgrade, "Scan_Click")
        Assert.Equal({"1.0.1.41", "1.0.2.7"}, {Label(Upgrade, "PhoneVersion"), Label(Upgrade, "LineVersion")})
        Devices(LineTel)
        ' Without the phone, Scan clears its version and reports "No Tel Found!", while the line's
        ' version comes from the fresh line unit.
        Assert.Contains("No Tel Found!", Answering(Sub() Click(Upgrade, "Scan_Click")))
        Assert.Equal({"", "1.0.1.41"}, {Label(Upgrade, "PhoneVersion"), Label(Upgrade, "LineVersion")})
        ' No telnet connection: an empty reply, and no version in it.
        Dim Telnet As New ElleFen.T503Telnet
        Telnet.Connect("127.0.0.1")
        Assert.Equal("", CStr(Telnet.Status.Version))
    End Sub
End Class
