' Stand-in for the ZipLine link's four devices, which this machine has not got: the line and the
' phone telephone adapter (HT503, telnet on port 23) and the line and the phone radio (web admin on
' port 80; the line radio is the access point). Run it as root inside the start command's network
' namespace: a unit is up while it holds its address on lo and listens there.
'
' Its state comes from a plain file (units.txt in the working folder, or the file named as the
' first argument), read again whenever its text changes:
'     BaseIP=127.0.0.        the device network; GSIP and CompexIP the new units' addresses
'     [Tel Line]             also [Tel Phone], [Radio Line], [Radio Phone]
'     Up=True                False: the unit does not answer
'     Version=1.0.1.41       Phone=On Hook or Off Hook, Line=Idle or In Use (the ports' states)
'     12=11                  a telephone adapter's configuration keys; key 12 gives its address
'     IP=127.0.0.111         a radio's address (none: a new radio, at CompexIP); also ESSID,
'                            Channel, MAC, Signal and Password
' It prints what it receives and does.

Module Units

    Public Settings As New Dictionary(Of String, String)
    Public Devices As New List(Of Unit)

    Sub Main(ByVal Args() As String)
        Dim FileName As String = If(Args.Length > 0, Args(0), "units.txt")
        Dim Read As String = Nothing
        Do
            If IO.File.Exists(FileName) AndAlso IO.File.ReadAllText(FileName) <> Read Then
                Read = IO.File.ReadAllText(FileName)
                For Each Device As Unit In Devices
                    Device.GoDown()
                Next
                Load(Read.Split(New Char() {vbLf}))
                Say("units: state read from " & FileName)
                For Each Device As Unit In Devices
                    If Device("Up") <> "False" Then Device.GoUp()
                Next
            End If
            Thread.Sleep(300)
        Loop
    End Sub

    Public Sub Say(ByVal Text As String)
        SyncLock Devices
            Console.WriteLine(Now.ToString("HH:mm:ss") & " " & Text)
        End SyncLock
    End Sub

    Sub Load(ByVal Lines() As String)
        Devices.Clear()
        Settings = New Dictionary(Of String, String)
        Dim Target As Dictionary(Of String, String) = Settings
        For Each Line As String In Lines
            Line = Line.Trim
            If Line.StartsWith("[") Then
                Dim Name As String = Line.Trim("["c, "]"c)
                Dim Device As Unit = If(Name.StartsWith("Tel"), New TelUnit, New RadioUnit)
                Device.Name = Name
                Devices.Add(Device)
                Target = Device.State
            ElseIf Line.Contains("=") Then
                Target(Line.Substring(0, Line.IndexOf("=")).Trim) = Line.Substring(Line.IndexOf("=") + 1).Trim
            End If
        Next
    End Sub

    Public Function Setting(ByVal Name As String) As String
        Return If(Settings.ContainsKey(Name), Settings(Name), "")
    End Function

    Public Function Find(ByVal Name As String) As Unit
        Return Devices.FirstOrDefault(Function(Device) Device.Name = Name)
    End Function
End Module

''' <summary>
''' One device: its state, its address while up, and the server that answers there.
''' </summary>
Public MustInherit Class Unit
    Public Name As String
    Public State As New Dictionary(Of String, String)
    Public Address As String
    Public IsUp As Boolean
    Private Listener As TcpListener
    Private Clients As New List(Of TcpClient)

    Protected MustOverride ReadOnly Property Port As Integer
    Protected MustOverride Function BootAddress() As String
    Protected MustOverride Sub Serve(ByVal Stream As NetworkStream)

    Default Public Property Item(ByVal Key As String) As String
        Get
            Return If(State.ContainsKey(Key), State(Key), "")
        End Get
        Set(ByVal value As String)
            State(Key) = value
        End Set
    End Property

    Public Sub GoUp()
        Address = BootAddress()
        Ip("addr add " & Address & "/32 dev lo")
        Listener = New TcpListener(IPAddress.Parse(Address), Port)
        Listener.Start()
        IsUp = True
        Say(Name & ": up at " & Address & ":" & Port)
        Dim Accepting As New Thread(AddressOf Accept)
        Accepting.IsBackground = True
        Accepting.Start(Listener)
    End Sub

    Public Sub GoDown()
        If Not IsUp Then Exit Sub
        IsUp = False
        Listener.Stop()
        SyncLock Clients
            For Each Client As TcpClient In Clients
                Client.Close()
            Next
            Clients.Clear()
        End SyncLock
        Ip("addr del " & Address & "/32 dev lo")
        Say(Name & ": down")
    End Sub

    ''' <summary>
    ''' Down at once, and up again a few seconds later at the address its configuration gives.
    ''' </summary>
    Public Sub Restart(ByVal Boot As Action)
        Dim Restarting As New Thread(Sub()
                                         Thread.Sleep(300)
                                         GoDown()
                                         Thread.Sleep(3000)
                                         Boot()
                                         GoUp()
                                         AfterBoot()
                                     End Sub)
        Restarting.IsBackground = True
        Restarting.Start()
    End Sub

    Protected Overridable Sub AfterBoot()
    End Sub

    Private Sub Ip(ByVal Arguments As String)
        Dim Info As New Diagnostics.ProcessStartInfo("ip", Arguments) With {.UseShellExecute = False}
        Diagnostics.Process.Start(Info).WaitForExit()
    End Sub

    Private Sub Accept(ByVal Server As Object)
        Try
            Do
                Dim Client As TcpClient = CType(Server, TcpListener).AcceptTcpClient()
                SyncLock Clients
                    Clients.Add(Client)
                End SyncLock
                Dim Session As New Thread(Sub()
                                              Try
                                                  Serve(Client.GetStream())
                                              Catch ex As Exception
                                              End Try
                                              Client.Close()
                                          End Sub)
                Session.IsBackground = True
                Session.Start()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub Send(ByVal Stream As NetworkStream, ByVal Text As String)
        Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Text)
        Stream.Write(Bytes, 0, Bytes.Length)
    End Sub
End Class
