''' <summary>
''' Start, main window, diagnostics log and close, with the adapter stand-in (wmi.txt).
''' </summary>
Public Class StartTests

    Public Sub New()
        Loopback()
    End Sub

    Private Sub DhcpAdapter(ByVal Status As Integer)
        Adapter(Status, "MACAddress=00:1A:2B:3C:4D:5E", "Description=Ethernet", "DefaultIPGateway=", "DHCPEnabled=True",
                "DNSServerSearchOrder=", "IPAddress=0.0.0.0", "IPSubnet=")
    End Sub

    <Fact>
    Public Sub ProgramStartsToItsMainWindowOnlyWithTheCableIn()
        ' The program runs as its own mono process and reads ElleFen.exe.config, so this
        ' assembly's loopback settings are copied there.
        File.WriteAllText("ElleFen.exe.config", File.ReadAllText("ElleFen.Tests.dll.config"))
        For Each Status As Integer In {7, 2}
            DhcpAdapter(Status)
            Dim Program As Process = Process.Start("mono", "ElleFen.exe")
            Threading.Thread.Sleep(12000)
            ' Loaded shows whether the main window's Load wrote the three static addresses to
            ' wmi.txt within the 12 seconds.
            Dim Loaded As Boolean = WmiText().Contains("IPAddress=127.0.0.250,192.168.2.250,192.168.168.250")
            ' The process is killed before asserting, so a failed check leaves no program running.
            Program.Kill()
            Program.WaitForExit()
            ' Unplugged, it waits at "Connect ethernet port"; plugged in, the main window's Load sets the addresses.
            Assert.Equal(Status = 2, Loaded)
        Next
    End Sub

    <Fact>
    Public Sub MainWindowLoadSetsStaticAddressesAndCloseRestoresDhcp()
        DhcpAdapter(2)
        Dim Main As ElleFen.TUtilZipLine24 = MainForm()
        Main.Show()
        Application.DoEvents()
        ' The log is the failure message, so a failed check shows what the program logged.
        Assert.True(WmiText().Contains("DefaultIPGateway=127.0.0.250"), LogText())
        Assert.Contains("DHCPEnabled=False", WmiText())
        Assert.Contains("-> Display Stored Config", LogText())
        Assert.Contains("-> Display Network Config", LogText())
        Dim Closing As DateTime = Now
        Main.Close()
        Assert.Contains("DHCPEnabled=True", WmiText())
        ' Only a .bin written after the close counts, and Single fails if there is none or more
        ' than one. Its first byte is ">" (62) shifted left once, which is 124.
        Dim Saved As String = Directory.GetFiles(".", "c:\valmezo\log\*.bin").Single(Function(F) File.GetLastWriteTime(F) > Closing)
        Assert.Equal(CByte(Asc(">") << 1), File.ReadAllBytes(Saved)(0))
    End Sub

    <Fact>
    Public Sub CloseWithTheCableOutPromptsThenRestoresTheStaticConfiguration()
        Adapter(2, "DefaultIPGateway=10.0.0.1", "DHCPEnabled=False", "DNSServerSearchOrder=10.0.0.2", "IPAddress=10.0.0.5", "IPSubnet=255.0.0.0")
        Dim Main As ElleFen.TUtilZipLine24 = MainForm()
        Main.Show()
        Application.DoEvents()
        ' The cable is pulled while the window is open, so Close finds it out.
        File.WriteAllText("wmi.txt", WmiText().Replace("NetConnectionStatus=2", "NetConnectionStatus=7"))
        ' The plug-in prompt is cancelled and every other dialog gets OK. The static configuration
        ' must still come back whole.
        Dim Seen As String = Answering(Sub() Main.Close(), "Plug in network", "Cancel")
        Assert.Contains("Plug in network", Seen)
        Assert.Contains("may not be restored", Seen)
        Assert.Contains("IPAddress=10.0.0.5" & vbLf & "IPSubnet=255.0.0.0", WmiText())
        Assert.Contains("DefaultIPGateway=10.0.0.1", WmiText())
        Assert.Contains("DNSServerSearchOrder=10.0.0.2", WmiText())
    End Sub

    <Fact>
    Public Sub DiagnosticsLogShowsOnlyForItsPassword()
        DhcpAdapter(2)
        Dim Main As ElleFen.TUtilZipLine24 = MainForm()
        ' Alt+Shift+E asks for the diagnostics password, and Alt+Shift+C below hides the log
        ' again.
        Dim Expand As New KeyEventArgs(Keys.E Or Keys.Shift Or Keys.Alt)
        ' A wrong password is typed into the dialog's text box. The log must stay hidden and
        ' record the bad attempt.
        Answering(Sub() Main.TUtilZipLine24_KeyDown(Main, Expand), "Valmezo Diagnostics", "wrong")
        Assert.False(Main.Log.Visible)
        Assert.Contains("Expand Screen Password Bad", LogText())
        Answering(Sub() Main.TUtilZipLine24_KeyDown(Main, Expand), "Valmezo Diagnostics", "CHANGE_ME")
        Assert.True(Main.Log.Visible)
        Main.TUtilZipLine24_KeyDown(Main, New KeyEventArgs(Keys.C Or Keys.Shift Or Keys.Alt))
        Assert.False(Main.Log.Visible)
    End Sub

    <Fact>
    Public Sub PickAdapterTakesTheLastEthernetLanAndItsStatus()
        ' Index 1 is not a Local Area Connection, and index 3 is Token Ring. That leaves indexes 2
        ' and 4, and the later one, 4, is picked even with status 7.
        File.WriteAllText("wmi.txt", String.Join(vbLf, {
            "[Win32_NetworkAdapter]", "Index=1", "NetConnectionID=Wireless Network Connection", "AdapterType=Ethernet 802.3", "NetConnectionStatus=2",
            "[Win32_NetworkAdapter]", "Index=2", "NetConnectionID=Local Area Connection", "AdapterType=Ethernet 802.3", "NetConnectionStatus=2",
            "[Win32_NetworkAdapter]", "Index=3", "NetConnectionID=Local Area Connection 2", "AdapterType=Token Ring", "NetConnectionStatus=2",
            "[Win32_NetworkAdapter]", "Index=4", "NetConnectionID=Local Area Connection 3", "AdapterType=Ethernet 802.3", "NetConnectionStatus=7",
            "[Win32_NetworkAdapterConfiguration]", "Index=4", "SettingID={D4}"}))
        ' Passing False means no exception if the key is missing, so the first pick sees no
        ' NameServer.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\{D4}", False)
        Dim NetSet As New ElleFen.TNetSet
        NetSet.PickAdapter()
        Assert.Equal("4", NetSet.NetCfg.Index)
        Assert.Equal("7", NetSet.NetCfg.NetConnectionStatus)
        Assert.Equal("{D4}", NetSet.NetCfg.SettingID)
        ' No NameServer under the adapter's registry key: DNS comes automatically.
        Assert.True(NetSet.NetCfg.DNSAuto)
        ' A NameServer value under the adapter's key makes the next pick take DNS as set by hand.
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\{D4}")
            Key.SetValue("NameServer", "10.0.0.2")
        End Using
        NetSet.PickAdapter()
        Assert.False(NetSet.NetCfg.DNSAuto)
        ' No Ethernet LAN: the adapter at Index 0 keeps its configuration.
        File.WriteAllText("wmi.txt", String.Join(vbLf, {
            "[Win32_NetworkAdapter]", "Index=0", "NetConnectionID=Wireless Network Connection", "AdapterType=Ethernet 802.3", "NetConnectionStatus=2",
            "[Win32_NetworkAdapterConfiguration]", "Index=0", "SettingID={D0}", "DHCPEnabled=True", "IPAddress=10.0.0.5"}))
        ' With no Ethernet LAN the job shows a dialog and leaves the adapter's address as it was.
        Assert.Contains("No Ethernet Adapter Found!", Answering(Sub() NetSet.SetStaticIP({"127.0.0.250"}, {"255.255.255.0"}, "127.0.0.250", {""})))
        Assert.Contains("IPAddress=10.0.0.5", WmiText())
    End Sub

    <Fact>
    Public Sub RestoreAdapterTakesDhcpForAnEmptyAddress()
        ' An address of 0.0.0.0, and DHCP with no address stored at all
        For Each Configuration As String() In {New String() {"DHCPEnabled=False", "IPAddress=0.0.0.0"}, New String() {"DHCPEnabled=True", "IPAddress="}}
            Adapter(2, "DefaultIPGateway=", Configuration(0), "DNSServerSearchOrder=10.0.0.2", Configuration(1), "IPSubnet=")
            Dim NetSet As New ElleFen.TNetSet
            ' Static addresses are set first, so that RestoreAdapter has something to undo.
            NetSet.SetStaticIP({"127.0.0.250"}, {"255.255.255.0"}, "127.0.0.250", {""})
            NetSet.RestoreAdapter()
            Assert.Contains("DHCPEnabled=True", WmiText())
            ' DNS comes back automatic: the stored DNS server list ends up empty.
            Assert.Contains("DNSServerSearchOrder=" & vbLf, WmiText())
        Next
    End Sub

    <Fact>
    Public Sub LogBytesAreShiftedLeft()
        ' The text is encoded as UTF-8 to 41 35 C3 83. Each byte is shifted left once and the top
        ' bit dropped, so 83 becomes 06.
        Assert.Equal(New Byte() {&H82, &H6A, &H86, &H6}, ElleFen.TLog.StrToByteArray("A5" & ChrW(&HC3)))
    End Sub
End Class
