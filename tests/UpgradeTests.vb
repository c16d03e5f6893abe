Imports System.Net.Sockets

''' <summary>
''' Firmware upgrade: the local web server (THTTPServer, HTTPSession) and a unit that fetches from it.
''' </summary>
Public Class UpgradeTests

    Public Sub New()
        Loopback()
        ' A main window made on this thread, whose log the server's thread writes to.
        MainForm().Dispose()
        Directory.CreateDirectory("Data")
        File.WriteAllText("Data\ht503base.bin", "1.0.3.10" & vbLf & "firmware")
        File.WriteAllText("Data\index.htm", "index page")
        ElleFen.THTTPServer.Start()
    End Sub

    ''' <summary>
    ''' Sends Request to this PC's web server, on a new connection or on Connected, and returns what
    ''' comes back before it closes, or Nothing when it keeps silent. The session logs through the
    ''' main window's log, so this thread keeps pumping messages meanwhile, as the program's waits do.
    ''' </summary>
    Private Function Serve(ByVal Request As String, Optional ByVal Connected As TcpClient = Nothing) As String
        Dim Reply = Threading.Tasks.Task.Run(Function()
                                                 Using Client As TcpClient = If(Connected, New TcpClient("127.0.0.250", 80))
                                                     Client.ReceiveTimeout = 3000
                                                     Dim Bytes As Byte() = Text.Encoding.ASCII.GetBytes(Request)
                                                     Client.GetStream().Write(Bytes, 0, Bytes.Length)
                                                     Client.Client.Shutdown(SocketShutdown.Send)
                                                     Try
                                                         Return New StreamReader(Client.GetStream()).ReadToEnd()
                                                     Catch ex As IOException
                                                         Return Nothing
                                                     End Try
                                                 End Using
                                             End Function)
        While Not Reply.IsCompleted
            Application.DoEvents()
        End While
        Return Reply.Result
    End Function

    <Fact>
    Public Sub UnitFetchesTheFirmwareAfterStartUpdateAndReboot()
        Devices(PhoneTel)
        Dim Telnet As New ElleFen.T503Telnet
        Telnet.Connect("127.0.0.12")
        Telnet.Config.Config()
        Telnet.Config.StartUpdate("127.0.0.250")
        Telnet.Config.Commit()
        Telnet.Config.ExitConfig()
        Telnet.Reboot("127.0.0.12")
        Telnet.Connect("127.0.0.12")
        Assert.Equal("1.0.3.10", Telnet.Status.Version)
        Telnet.Disconnect()
    End Sub

    <Fact>
    Public Sub UpgradeStopsAtTheCurrentVersionAndWithoutAUnit()
        Devices(LineTel)
        Dim Upgrade As New ElleFen.TGSUpgrade
        Part(Upgrade, "PhoneVersion").Text = "1.0.3.10"
        Assert.Contains("Phone is at current version: 1.0.3.10", Answering(Sub() Click(Upgrade, "UpgradePhone_Click")))
        Part(Upgrade, "PhoneVersion").Text = ""
        Assert.Contains("No Phone Found!", Answering(Sub() Click(Upgrade, "UpgradePhone_Click")))
    End Sub

    <Fact>
    Public Sub SessionServesTheDataFolderOnly()
        Assert.EndsWith(vbCrLf & vbCrLf & "index page", Serve("GET / HTTP/1.0" & vbCrLf & vbCrLf))
        Assert.EndsWith("firmware", Serve("GET /ht503base.bin HTTP/1.0" & vbCrLf & vbCrLf))
        ' Not GET: the default page.
        Assert.EndsWith("index page", Serve("POST /ht503base.bin HTTP/1.0" & vbCrLf & vbCrLf))
        ' Outside the data folder: closed without an answer.
        File.WriteAllText("secret.txt", "secret")
        Assert.Equal("", Serve("GET /../../secret.txt HTTP/1.0" & vbCrLf & vbCrLf))
        ' Blank: closed without an answer.
        Assert.Equal("", Serve(""))
        ' Binary files go out byte for byte.
        File.WriteAllBytes("Data\fw.bin", {&H31, &H80, &HFF, &HA})
        Assert.Contains("Content-Length: 4" & vbCrLf, Serve("GET /fw.bin HTTP/1.0" & vbCrLf & vbCrLf))
        ' A client that connected first and asks after another one is answered on its own connection.
        Dim Early As New TcpClient("127.0.0.250", 80)
        Dim Accepted As DateTime = Now.AddSeconds(1)
        While Now < Accepted
            Application.DoEvents()
        End While
        Assert.EndsWith("index page", Serve("GET / HTTP/1.0" & vbCrLf & vbCrLf))
        Assert.EndsWith("firmware", Serve("GET /ht503base.bin HTTP/1.0" & vbCrLf & vbCrLf, Early))
    End Sub
End Class
