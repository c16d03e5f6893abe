''' <summary>
''' The jobs that talk to the radios' web admin, against the device stand-in.
''' </summary>
Public Class RadioTests

    Public Sub New()
        ' Copies the address settings in this assembly's .config onto the program's settings, so
        ' that every job in these tests reaches the loopback units that Devices brings up.
        Loopback()
    End Sub

    <Fact>
    Public Sub InterrogateTicksTheUnitsAndShowsARowsInfo()
        ' Tel Line's key 12 of 11 boots it at 127.0.0.11. No Tel Phone is listed, so of the four
        ' boxes only T12 stays clear. The phone radio gets channel 11 and ESSID Link02, so rows 11
        ' and 12 show different details.
        Devices(LineTel, LineRadio, PhoneRadio.Replace("Channel=6", "Channel=11").Replace("ESSID=Link01", "ESSID=Link02"))
        ' The scan's pings complete through the Windows Forms context, as in the program.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim Network As New ElleFen.TNetwork
        ' The form is never shown, so its Load handler is run by hand before the scan, in the
        ' order opening the form would give.
        Click(Network, "TPeek_Load")
        Click(Network, "ScanButton_Click")
        Assert.Equal({True, True, False, True}, {Part(Network, "T11").Checked, Part(Network, "R11").Checked, Part(Network, "T12").Checked, Part(Network, "R12").Checked})
        Click(Network, "TRG11_Click")
        ' Channel 6 reads as letter B here, and channel 11 reads as C in row 12.
        Assert.Equal({"Line", "Link01", "B"}, {Label(Network, "Phone"), Label(Network, "GroupID"), Label(Network, "Channel")})
        Click(Network, "TRG12_Click")
        Assert.Equal({"-", "Link02", "C"}, {Label(Network, "Phone"), Label(Network, "GroupID"), Label(Network, "Channel")})
        ' Pings that complete with an error end the scan too, and the boxes come clear.
        Devices()
        Dim Rescued As Boolean
        ' If the scan never ends, after 30 seconds this marks the pings done so Click returns.
        ' Rescued then fails the assertion below instead of the test hanging.
        Using Watchdog As New Threading.Timer(Sub(State)
                                                  Rescued = True
                                                  Network.Ping.Done = True
                                              End Sub, Nothing, 30000, Threading.Timeout.Infinite)
            ' The unreachable route makes every ping fail at once with an error. Answering presses
            ' OK on any dialog the scan opens.
            Unreachable(Sub() Answering(Sub() Click(Network, "ScanButton_Click")))
        End Using
        Assert.False(Rescued, "The scan waited on")
        ' All four boxes must come clear, including the three that the first scan ticked.
        Assert.Equal({False, False, False, False}, {Part(Network, "T11").Checked, Part(Network, "R11").Checked, Part(Network, "T12").Checked, Part(Network, "R12").Checked})
    End Sub

    <Fact>
    Public Sub SignalTablePingsEndWithThePhoneRadiosReplyFailedOrNot()
        Devices(LineRadio, PhoneRadio)
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim Table As New ElleFen.TRadioSignalTable
        Table.SignalTable_Load(Table, EventArgs.Empty)
        Dim Rescued As Boolean
        ' PingRequest gets its own 20-second watchdog. The same request can then run once with
        ' both radios up and once under the unreachable route.
        Dim Request As Action = Sub()
                                    Using Watchdog As New Threading.Timer(Sub(State)
                                                                              Rescued = True
                                                                              Table.AllPingsDone = True
                                                                          End Sub, Nothing, 20000, Threading.Timeout.Infinite)
                                        Table.PingRequest()
                                    End Using
                                End Sub
        Request()
        ' Ping(12) is shared, so the second request must set Returned back to False when it fails.
        Assert.True(ElleFen.TRadioSignalTable.Ping(12).Returned)
        Devices()
        Unreachable(Request)
        Assert.False(Rescued, "PingRequest waited on")
        Assert.False(ElleFen.TRadioSignalTable.Ping(12).Returned)
    End Sub

    <Fact>
    Public Sub TTempPingChecksTheFourUnits()
        Dim Temp As New ElleFen.TTemp
        ' The boxes are read in the order line tel, line radio, phone tel, phone radio, which
        ' differs from the order in units.txt.
        Dim Ticks As Func(Of Boolean()) = Function() {Part(Temp, "LineTel").Checked, Part(Temp, "LineRadio").Checked, Part(Temp, "PhoneTel").Checked, Part(Temp, "PhoneRadio").Checked}
        Devices(LineTel, PhoneTel, LineRadio, PhoneRadio)
        Click(Temp, "Ping_Click")
        Assert.Equal({True, True, True, True}, Ticks())
        Assert.EndsWith("Network OK" & vbCrLf, LogText())
        ' Dropping the phone radio clears only the fourth box, and the log's last line becomes the
        ' failure line.
        Devices(LineTel, PhoneTel, LineRadio)
        Click(Temp, "Ping_Click")
        Assert.Equal({True, True, True, False}, Ticks())
        Assert.EndsWith("Network Ping Failed" & vbCrLf, LogText())
        Devices(LineTel, PhoneTel, LineRadio.Replace("IP=127.0.0.111", "IP="))
        Click(Temp, "Ping_Click")
        Assert.Equal("Default", Label(Temp, "LineTel"))
    End Sub

    <Fact>
    Public Sub TTempShowsTheSignalsAndTheBarsFollowThem()
        Devices(LineTel, PhoneTel, LineRadio, PhoneRadio)
        Dim Temp As New ElleFen.TTemp
        ' Start_Click returns only after Stop_Click runs. This Windows Forms timer can tick only
        ' while Start's loop processes messages.
        Dim Stopper As New Timer With {.Interval = 8000}
        AddHandler Stopper.Tick, Sub() Click(Temp, "Stop_Click")
        Stopper.Start()
        Click(Temp, "Start_Click")
        Stopper.Stop()
        Assert.Equal({"42", "38"}, {Label(Temp, "LineRSSI"), Label(Temp, "PhoneRSSI")})
        Dim LineBar As ElleFen.TBar = Part(Temp, "LineBar")
        Dim Offset As Integer = Part(LineBar, "PBack").Location.X
        ' Taken from PBack's left edge, the level is the signal 42, and the min and max sit 3
        ' below and above it.
        Assert.Equal({42, 39, 45}, {LineBar.Level - Offset, LineBar.Min - Offset, LineBar.Max - Offset})
    End Sub

    <Fact>
    Public Sub TTempStopEndsThePollingWithNoTelephoneAdapter()
        Devices(LineRadio, PhoneRadio)
        Dim Temp As New ElleFen.TTemp
        Dim Stopped As Boolean
        Dim Stopper As New Timer With {.Interval = 3000}
        ' The timer stops itself first, so a tick raised again inside Stop_Click cannot click
        ' twice. Stopped shows that the click reached Start's loop.
        AddHandler Stopper.Tick, Sub()
                                     Stopper.Stop()
                                     Stopped = True
                                     Click(Temp, "Stop_Click")
                                 End Sub
        Stopper.Start()
        ' Ends a loop that lets no Stop click through, so the test fails rather than hangs.
        Using Watchdog As New Threading.Timer(Sub(State) Temp.GetType().GetField("TStop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Temp, True), Nothing, 30000, Threading.Timeout.Infinite)
            ' After 30 seconds the watchdog sets the private TStop field, which ends the loop
            ' without the button.
            Click(Temp, "Start_Click")
        End Using
        Assert.True(Stopped, "Stop never got through")
        Assert.Equal({"42", "38"}, {Label(Temp, "LineRSSI"), Label(Temp, "PhoneRSSI")})
    End Sub

    <Fact>
    Public Sub TTempLogShowsTheMainLogAndClosingTTempHidesIt()
        ' TTemp opened again shows the same log again.
        For Each Temp In {New ElleFen.TTemp, New ElleFen.TTemp}
            Temp.Show()
            Click(Temp, "Log_Click")
            Assert.True(MainForm().Log.Visible)
            Temp.Close()
            Assert.False(MainForm().Log.Visible)
        Next
        MainForm().Log.Add("After TTemp" & vbCrLf)
        Assert.EndsWith("After TTemp" & vbCrLf, LogText())
    End Sub

    <Fact>
    Public Sub SettingsGetAndSetTheRadioChannel()
        Devices(LineRadio)
        Dim Settings As New ElleFen.TSettings
        Click(Settings, "GetRadio_Click")
        Assert.Equal("B", Label(Settings, "RadioChannelGet"))
        Part(Settings, "RadioChannel").Text = "11"
        ' SetRadio_Click opens a dialog, answered with OK.
        Answering(Sub() Click(Settings, "SetRadio_Click"))
        Click(Settings, "GetRadio_Click")
        Assert.Equal("C", Label(Settings, "RadioChannelGet"))
        Devices()
        Assert.Contains("No Radio Found!", Answering(Sub() Click(Settings, "GetRadio_Click")))
    End Sub

    <Fact>
    Public Sub ChannelLettersAndExactFiveGigahertzChannels()
        Dim Radio As New ElleFen.TCompexZipLine
        ' Each row gives the channel in units.txt, the letter expected from Channel24 and the one
        ' expected from Channel58. For example, 165 gives B and C, while 3 and 49 give N/A for
        ' both.
        For Each Channel As String() In {New String() {"1", "A", "N/A"}, New String() {"3", "N/A", "N/A"}, New String() {"149", "A", "A"}, New String() {"165", "B", "C"}, New String() {"49", "N/A", "N/A"}}
            Devices(LineRadio.Replace("Channel=6", "Channel=" & Channel(0)))
            Assert.Equal(Channel(1), Radio.Channel24("127.0.0.111"))
            Assert.Equal(Channel(2), Radio.Channel58("11"))
        Next
    End Sub

    <Fact>
    Public Sub IPIsTheOneRadioThatAnswers()
        Devices(LineRadio, PhoneRadio)
        ' With two radios answering IP gives "0". With one radio at CompexIP it gives that
        ' address.
        Assert.Equal("0", CStr(New ElleFen.TCompexZipLine().IP))
        Devices(PhoneRadio.Replace("IP=127.0.0.112", "IP="))
        Assert.Equal("127.0.168.1", CStr(New ElleFen.TCompexZipLine().IP))
    End Sub

    <Fact>
    Public Sub ProgramSetsUpANewRadio()
        Adapter(2, "DHCPEnabled=True")
        File.WriteAllText("C:\\127.0.0.111.cfg", "IP=127.0.0.111" & vbCrLf & "Channel=6" & vbCrLf)
        ' A radio with no IP line is a new one, answering at CompexIP. It starts with ESSID
        ' default on channel 1.
        Devices(Unit("Radio Line", "ESSID=default", "Channel=1", "MAC=00:0E:8E:00:00:11", "Signal=42"))
        Dim Program As New ElleFen.TProgram
        Part(Program, "TextBoxGroupID").Text = "Link07"
        Part(Program, "ToolStripComboBoxDevice").Text = "Line"
        ' With no telephone adapter up, the job reports that none was found and still reaches its
        ' closing dialog.
        Dim Seen As String = Answering(Sub() Click(Program, "Configure"))
        Assert.Contains("No Tel Found!", Seen)
        Assert.Contains("Done!", Seen)
        Dim Radio As New ElleFen.TCompexZipLine
        ' After Configure the radio answers at the address in the .cfg file, with the typed group
        ' ID, and channel 6 shows as B.
        Assert.Equal({"Link07", "B"}, {CStr(Radio("127.0.0.111")), CStr(Radio.Channel24("127.0.0.111"))})
        Assert.Contains("Radio Line: password set to <radio-password-24>", File.ReadAllText("units.log"))
    End Sub
End Class
