' Opens Telnet sessions on TCP port 23 to a device at up to three addresses and sends it text
' commands. Connect, ConnectLine and ConnectPhone each open a socket, read the greeting and send a
' password. Later calls send their commands through SendCommand, which picks the "tn", "Line" or
' "Phone" socket by a text tag. The sockets, the buffers and Command/RecvString are Shared, so
' every instance and the nested Configure class use the same sessions, and each connect replaces
' the earlier socket of that kind. Every wait is a busy loop that keeps pumping window messages
' instead of blocking.
Option Strict Off
Imports System
Imports System.Text
Imports System.IO
Imports System.IO.Path
Imports System.Net
Imports System.Net.Sockets


Public Class TZipLineGrandstreamHT503Telnet

    Dim remoteIPAddress As IPAddress
    Dim ep As IPEndPoint
    Dim LineEP As IPEndPoint
    Dim PhoneEP As IPEndPoint
    ''' <summary>
    ''' Shared, so the one "tn" session opened by Connect is the one SendCommand and Configure use,
    ''' whichever instance opened it.
    ''' </summary>
    Shared tnSocket As Socket
    Shared LineSocket As Socket
    Shared PhoneSocket As Socket

    Dim DefaultIP As String = My.Settings.Default.GSIP
    ''' <summary>
    ''' The line and phone addresses are built by appending "11" and "12" to BaseIP as text, so
    ''' BaseIP must hold everything before the last octet. For example, a BaseIP ending in a dot
    ''' gives last octets 11 and 12.
    ''' </summary>
    Dim LineIP As String = My.Settings.Default.BaseIP & "11"
    Dim PhoneIP As String = My.Settings.Default.BaseIP & "12"

    Dim DefaultPass As String = "admin"
    Dim PgmPass As String = "<device-password>"
    ''' <summary>
    ''' Scratch state that each connect and each SendCommand overwrites; results reach callers
    ''' through return values, not by reading these fields later.
    ''' </summary>
    Shared Command As String = String.Empty
    Shared RecvString As String = String.Empty
    ''' <summary>
    ''' Milliseconds. The code also passes it to Poll as TelnetWait * 1000, because Poll takes
    ''' microseconds, so both the pause and the poll last 500 ms.
    ''' </summary>
    Shared TelnetWait As Integer = 500
    Shared NumBytes As Integer = 0
    ''' <summary>
    ''' New Byte(255) holds indices 0 to 255, so it is 256 bytes. Every receive loop treats a read
    ''' of exactly 256 bytes as "more to come", waiting at most TelnetWait for it, and a shorter
    ''' read as the end of the reply.
    ''' </summary>
    Shared RecvBytes As Byte() = New [Byte](255) {}
    Shared SendBytes() As Byte

    ''' <summary>
    ''' Pings all three addresses with a 100 ms timeout each and returns the one that answered only
    ''' when exactly one did. For example, if only the line address answers, IPCount is 1 and LineIP
    ''' is returned; if the line and phone addresses both answer, IPCount is 2 and 0 is returned, as
    ''' it is when none answer. Writes to this property are ignored.
    ''' </summary>
    Public Property IP() As Object
        Get
            Dim ReturnIP As String = 0
            Dim IPCount As Integer = 0
            TUtilZipLine24.Log.Add(">Tel IP" & vbNewLine)
            If My.Computer.Network.Ping(DefaultIP, 100) Then
                ReturnIP = DefaultIP
                TUtilZipLine24.Log.Add("Default IP Returned" & vbNewLine)
                IPCount += 1
            Else
                TUtilZipLine24.Log.Add("Default IP Timed Out." & vbNewLine)
            End If
            If My.Computer.Network.Ping(LineIP, 100) Then
                ReturnIP = LineIP
                TUtilZipLine24.Log.Add("Line IP Returned" & vbNewLine)
                IPCount += 1
            Else
                TUtilZipLine24.Log.Add("Line IP Timed Out." & vbNewLine)
            End If
            If My.Computer.Network.Ping(PhoneIP, 100) Then
                ReturnIP = PhoneIP
                TUtilZipLine24.Log.Add("Phone IP Returned" & vbNewLine)
                IPCount += 1
            Else
                TUtilZipLine24.Log.Add("Phone IP Timed Out." & vbNewLine)
            End If

            TUtilZipLine24.Log.Add("IPCount is " & IPCount.ToString & vbNewLine)

            If IPCount = 1 Then
                TUtilZipLine24.Log.Add(ReturnIP & " returned" & vbNewLine)
                Return ReturnIP
            Else
                TUtilZipLine24.Log.Add("0 returned" & vbNewLine)
                Return 0
            End If
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Opens the "tn" session, logs any greeting that arrives in time, then logs in. If the connect
    ''' throws a SocketException, the method returns at once with tnSocket unconnected;
    ''' SendCommand("tn") then skips sending and returns an empty string.
    ''' </summary>
    Public Sub Connect(ByVal PIPAddress As Object)

        Dim PortNumber As String = "23"
        Dim Pass As String
        remoteIPAddress = System.Net.IPAddress.Parse(PIPAddress.Trim())
        ' PortNumber is text; with Option Strict Off, VB converts it to the Integer port.
        ep = New IPEndPoint(remoteIPAddress, PortNumber.Trim())
        Command = ""
        RecvString = String.Empty
        NumBytes = 0
        SendBytes = System.Text.Encoding.ASCII.GetBytes(Command & vbCrLf)

        tnSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

        Try
            tnSocket.Connect(ep)
        Catch e As SocketException
            Exit Sub
        End Try

        ' Errors while reading the greeting are swallowed, so the password below is still sent.
        Try
            ' The pause lets the greeting arrive before the first Receive, which would otherwise
            ' block until data comes.
            msWait(TelnetWait)
            If tnSocket.Connected = True Then
                ' For example, a 300-byte greeting read all at once comes back as 256 bytes, then
                ' Poll sees the rest and 44 more are read, and the loop stops. A greeting of
                ' exactly 256 bytes costs one full TelnetWait of polling before the loop ends.
                Do
                    NumBytes = tnSocket.Receive(RecvBytes, RecvBytes.Length, SocketFlags.None)
                    RecvString += Encoding.ASCII.GetString(RecvBytes, 0, NumBytes)
                Loop While NumBytes = 256 AndAlso tnSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
                TUtilZipLine24.Log.Add(RecvString)
            End If

        Catch ex As Exception

        End Try

        msWait(TelnetWait)

        ' Only the DefaultIP address logs in with DefaultPass. The line and phone addresses use
        ' PgmPass. The address is compared trimmed, as it was parsed.
        If PIPAddress.Trim() = DefaultIP Then
            Pass = DefaultPass
        Else
            Pass = PgmPass
        End If

        Command = Pass
        ' The reply to the password is thrown away; success is not checked.
        SendCommand("tn", Command)
        msWait(TelnetWait)

    End Sub

    ''' <summary>
    ''' Follows the same steps as Connect, but for LineIP on LineSocket, always logs in with
    ''' PgmPass, and does not log the greeting. If this never runs, LineSocket is Nothing and
    ''' SendCommand("Line") goes to its catch and returns "0".
    ''' </summary>
    Public Sub ConnectLine()

        Dim LinePortNumber As String = "23"

        remoteIPAddress = System.Net.IPAddress.Parse(LineIP.Trim())
        LineEP = New IPEndPoint(remoteIPAddress, LinePortNumber.Trim())

        Command = ""
        RecvString = String.Empty
        NumBytes = 0
        SendBytes = System.Text.Encoding.ASCII.GetBytes(Command & vbCrLf)
        LineSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Try
            LineSocket.Connect(LineEP)
        Catch e As SocketException
            Exit Sub
        End Try

        Try
            msWait(TelnetWait)
            If LineSocket.Connected = True Then
                Do
                    NumBytes = LineSocket.Receive(RecvBytes, RecvBytes.Length, SocketFlags.None)
                    RecvString += Encoding.ASCII.GetString(RecvBytes, 0, NumBytes)
                Loop While NumBytes = 256 AndAlso LineSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
            End If
        Catch ex As Exception

        End Try

        msWait(TelnetWait)
        Command = PgmPass
        SendCommand("Line", Command)
        msWait(TelnetWait)

    End Sub

    ''' <summary>
    ''' Mirrors ConnectLine for PhoneIP on PhoneSocket.
    ''' </summary>
    Public Sub ConnectPhone()

        Dim PhonePortNumber As String = "23"

        remoteIPAddress = System.Net.IPAddress.Parse(PhoneIP.Trim())
        PhoneEP = New IPEndPoint(remoteIPAddress, PhonePortNumber.Trim())
        Command = ""
        RecvString = String.Empty
        NumBytes = 0
        SendBytes = System.Text.Encoding.ASCII.GetBytes(Command & vbCrLf)
        PhoneSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Try
            PhoneSocket.Connect(PhoneEP)
        Catch e As SocketException
            Exit Sub
        End Try


        Try
            msWait(TelnetWait)
            If PhoneSocket.Connected = True Then
                Do
                    NumBytes = PhoneSocket.Receive(RecvBytes, RecvBytes.Length, SocketFlags.None)
                    RecvString += Encoding.ASCII.GetString(RecvBytes, 0, NumBytes)
                Loop While NumBytes = 256 AndAlso PhoneSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
            End If
        Catch ex As Exception

        End Try


        msWait(TelnetWait)
        Command = PgmPass
        SendCommand("Phone", Command)
        msWait(TelnetWait)

    End Sub

    ''' <summary>
    ''' Sends reset, then y as the confirming answer, both on the "tn" session. After a 2 s pause it
    ''' pings DefaultIP once a second until it answers, logging a timestamp, one dot per failed ping
    ''' and a closing timestamp. It then waits another 5 s.
    ''' </summary>
    Public Sub Reset(ByVal IPAddress As Object)
        TUtilZipLine24.Log.Add(">Tel Reset" & vbNewLine)
        Command = "reset"
        SendCommand("tn", Command)
        Command = "y"
        SendCommand("tn", Command)

        Try
            TUtilZipLine24.Log.Add(Now)
            msWait(2000)
            While My.Computer.Network.Ping(DefaultIP, 100) = False
                msWait(1000)
                TUtilZipLine24.Log.Add(".")
            End While
            TUtilZipLine24.Log.Add(Now & vbNewLine)
        Catch ex As Exception
        End Try

        msWait(5000)
        TUtilZipLine24.Log.Add("<Tel Reset" & vbNewLine)
    End Sub

    ''' <summary>
    ''' Returns the raw reply to status on the "tn" session, an empty string if that socket is not
    ''' connected, or "0" if the send fails.
    ''' </summary>
    Public Property Status() As Object
        Get
            Command = "status"
            RecvString = SendCommand("tn", Command)
            Return RecvString
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Mid is 1-based, so this takes seven characters starting at character 396 of the status reply
    ''' and trims trailing spaces. Only exactly "Idle" gives "Idle"; anything else, including a
    ''' short, empty or "0" reply, gives "In Use".
    ''' </summary>
    Public Property StatusLine() As Object
        Get
            Dim RS As String
            Command = "status"
            RecvString = SendCommand("Line", Command)
            RS = RTrim(Mid(RecvString, 396, 7))
            If RS = "Idle" Then
                Return "Idle"
            Else
                Return "In Use"
            End If
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Takes eight characters from position 356. "On Hook" is seven characters, so a trailing
    ''' eighth space is trimmed away before the match; any other text gives "Off Hook".
    ''' </summary>
    Public Property StatusPhone() As Object
        Get
            Dim RS As String
            Command = "status"
            RecvString = SendCommand("Phone", Command)
            RS = RTrim(Mid(RecvString, 356, 8))
            If RS = "On Hook" Then
                Return "On Hook"
            Else
                Return "Off Hook"
            End If
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Unlike Reset, this pings the address passed in rather than DefaultIP, and after the device
    ''' answers it waits only TelnetWait.
    ''' </summary>
    Public Sub Reboot(ByVal IPAddress As Object)
        TUtilZipLine24.Log.Add(">Tel Reboot" & vbNewLine)
        Command = "reboot"
        SendCommand("tn", Command)

        Try
            TUtilZipLine24.Log.Add(Now)
            msWait(2000)
            While My.Computer.Network.Ping(IPAddress, 100) = False
                msWait(1000)
                TUtilZipLine24.Log.Add(".")
            End While
            TUtilZipLine24.Log.Add(Now & vbNewLine)
        Catch ex As Exception
        End Try
        msWait(TelnetWait)
        TUtilZipLine24.Log.Add("<Tel Reboot" & vbNewLine)
    End Sub


    ''' <summary>
    ''' Compares Now against a deadline and calls Application.DoEvents on every pass. The window
    ''' keeps handling messages during each wait, and those messages can run other code, including
    ''' these methods, while a wait is in progress. The CPU stays busy for the whole wait.
    ''' </summary>
    Shared Sub msWait(ByVal PMillseconds As Integer)
        Dim Wait As Boolean
        Dim BreakTime, Time As Date
        BreakTime = Now
        BreakTime = BreakTime.AddMilliseconds(PMillseconds)
        Wait = False
        Do While Not Wait
            Time = Now
            If Time > BreakTime Then Wait = True
            Application.DoEvents()
        Loop
        Time = Nothing
        BreakTime = Nothing
    End Sub

    ''' <summary>
    ''' Adds CR LF to the command, sends it on the socket named by device, waits TelnetWait, then
    ''' reads the reply with the same loop as Connect. It returns the reply; an empty string if that
    ''' socket is not connected; and "0" (Option Strict Off turns 0 into text) for an unknown tag, a
    ''' socket that is Nothing, or any send or receive error.
    ''' </summary>
    Shared Function SendCommand(ByVal device As Object, ByVal command As Object) As String

        RecvString = String.Empty
        NumBytes = 0
        ' The whole command is encoded at once, so a multi-line block from Configure.Device goes
        ' out in one Send, with CR LF after the last line only.
        SendBytes = System.Text.Encoding.ASCII.GetBytes(command & vbCrLf)

        If device = "tn" Then
            Try
                If tnSocket.Connected = True Then
                    tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
                    msWait(TelnetWait)

                    Do
                        NumBytes = tnSocket.Receive(RecvBytes, RecvBytes.Length, SocketFlags.None)
                        RecvString += Encoding.ASCII.GetString(RecvBytes, 0, NumBytes)
                    Loop While NumBytes = 256 AndAlso tnSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
                End If
                Return RecvString
            Catch ex As Exception
                TUtilZipLine24.Log.Add("Send Failed")
                Return 0

            End Try
        ElseIf device = "Line" Then
            Try
                If LineSocket.Connected = True Then
                    LineSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
                    msWait(TelnetWait)

                    Do
                        NumBytes = LineSocket.Receive(RecvBytes, RecvBytes.Length, SocketFlags.None)
                        RecvString += Encoding.ASCII.GetString(RecvBytes, 0, NumBytes)
                    Loop While NumBytes = 256 AndAlso LineSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
                End If
                Return RecvString
            Catch ex As Exception
                TUtilZipLine24.Log.Add("Send Failed")
                Return 0

            End Try
        ElseIf device = "Phone" Then
            Try
                If PhoneSocket.Connected = True Then

                    PhoneSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
                    msWait(TelnetWait)

                    Do
                        NumBytes = PhoneSocket.Receive(RecvBytes, RecvBytes.Length, SocketFlags.None)
                        RecvString += Encoding.ASCII.GetString(RecvBytes, 0, NumBytes)
                    Loop While NumBytes = 256 AndAlso PhoneSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
                End If
                Return RecvString
            Catch ex As Exception
                TUtilZipLine24.Log.Add("Send Failed")
                Return 0

            End Try
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Keeps no state of its own: it uses the outer class's Shared Command and SendCommand, so it
    ''' works on whichever "tn" session Connect opened last. Each config, set, commit and exit step
    ''' is a separate call, and the caller decides the order.
    ''' </summary>
    Public Class Configure

        ''' <summary>
        ''' Sends config, ignores the reply, then pauses 3 s.
        ''' </summary>
        Public Sub Enter()
            TUtilZipLine24.Log.Add(">Tel Config/Enter" & vbNewLine)
            Command = "config"
            SendCommand("tn", Command)
            msWait(3000)
            TUtilZipLine24.Log.Add("<Tel Config/Enter" & vbNewLine)
        End Sub

        ''' <summary>
        ''' The getter always returns 0. Setting 11 sends the line table and setting 12 the phone
        ''' table, each as one block of set lines. Any other value leaves Command unchanged, so
        ''' whatever it last held is sent again.
        ''' </summary>
        Public Property Device() As Object
            Get
                Return 0
            End Get
            Set(ByVal value As Object)
                TUtilZipLine24.Log.Add(">Tel Config/Device" & vbNewLine)
                Dim LineConfig As New System.Collections.Specialized.NameValueCollection
                Dim PhoneConfig As New System.Collections.Specialized.NameValueCollection

                ' Keys and values are sent exactly as written here. An empty value gives a line
                ' that ends with a space after the key.
                LineConfig.Clear()
                LineConfig.Add("2", "<device-password>")
                LineConfig.Add("8", "1")
                LineConfig.Add("9", "1")
                LineConfig.Add("10", "1")
                LineConfig.Add("11", "1")
                LineConfig.Add("12", "11")
                LineConfig.Add("15", "255")
                LineConfig.Add("189", "1")
                LineConfig.Add("190", "1")
                LineConfig.Add("192", "203.0.113.10")
                LineConfig.Add("231", "1")
                LineConfig.Add("237", "")
                LineConfig.Add("238", "2")
                LineConfig.Add("271", "0")
                LineConfig.Add("292", "3")
                LineConfig.Add("731", "0")
                LineConfig.Add("735", "11")
                LineConfig.Add("736", "11")
                LineConfig.Add("747", "1.1.1.12:5060")
                LineConfig.Add("763", "1")
                LineConfig.Add("798", "1")
                LineConfig.Add("842", "0")
                LineConfig.Add("849", "30")
                LineConfig.Add("891", "1")
                LineConfig.Add("3304", "1")
                LineConfig.Add("3305", "12")
                LineConfig.Add("3306", "1.1.1.12")
                LineConfig.Add("4201", "{[x*]+}")
                LineConfig.Add("5001", "0")

                PhoneConfig.Clear()
                PhoneConfig.Add("2", "<device-password>")
                PhoneConfig.Add("8", "1")
                PhoneConfig.Add("9", "1")
                PhoneConfig.Add("10", "1")
                PhoneConfig.Add("11", "1")
                PhoneConfig.Add("12", "12")
                PhoneConfig.Add("15", "255")
                PhoneConfig.Add("31", "0")
                PhoneConfig.Add("35", "12")
                PhoneConfig.Add("36", "12")
                PhoneConfig.Add("46", "103")
                PhoneConfig.Add("47", "1.1.1.11:5062")
                PhoneConfig.Add("63", "1")
                PhoneConfig.Add("91", "1")
                PhoneConfig.Add("98", "99")
                PhoneConfig.Add("186", "1")
                PhoneConfig.Add("189", "1")
                PhoneConfig.Add("190", "1")
                PhoneConfig.Add("191", "0")
                PhoneConfig.Add("192", "")
                PhoneConfig.Add("231", "1")
                PhoneConfig.Add("237", "")
                PhoneConfig.Add("238", "2")
                PhoneConfig.Add("401", "0")
                PhoneConfig.Add("714", "1")
                PhoneConfig.Add("811", "300")
                PhoneConfig.Add("812", "1100")
                PhoneConfig.Add("814", "103")
                PhoneConfig.Add("815", "99")
                PhoneConfig.Add("845", "-30")
                PhoneConfig.Add("849", "30")
                PhoneConfig.Add("855", "1")
                PhoneConfig.Add("891", "1")
                PhoneConfig.Add("4200", "{[x*]+}")
                PhoneConfig.Add("5001", "0")

                If value = 11 Then
                    Command = ""
                    ' NameValueCollection lists its keys in the order they were added, so the set
                    ' lines go out in that order. For example, key "8" with value "1" becomes the
                    ' line "set 8 1".
                    For Each Key As String In LineConfig
                        Command += "set " & Key.ToString & " " & LineConfig(Key) & vbNewLine

                    Next
                End If
                If value = 12 Then
                    Command = ""
                    For Each Key As String In PhoneConfig
                        Command += "set " & Key.ToString & " " & PhoneConfig(Key) & vbNewLine
                    Next
                End If

                ' Sent as one command, then a fixed 3 s pause follows; the reply is not checked.
                SendCommand("tn", Command)

                msWait(3000)
                TUtilZipLine24.Log.Add("<Tel Config/Device" & vbNewLine)
            End Set
        End Property


        ''' <summary>
        ''' Sends commit on the "tn" session and pauses 3 s; the reply is ignored.
        ''' </summary>
        Public Sub Commit()
            TUtilZipLine24.Log.Add(">Tel Config/Commit" & vbNewLine)
            Command = "commit"
            SendCommand("tn", Command)
            msWait(3000)
            TUtilZipLine24.Log.Add("<Tel Config/Commit" & vbNewLine)
        End Sub

        ''' <summary>
        ''' Sends exit on the "tn" session and pauses 3 s; the reply is ignored.
        ''' </summary>
        Public Sub ExitConfig()
            TUtilZipLine24.Log.Add(">Tel Config/Exit" & vbNewLine)
            Command = "exit"
            SendCommand("tn", Command)
            msWait(3000)
            TUtilZipLine24.Log.Add("<Tel Config/Exit" & vbNewLine)
        End Sub

    End Class

    ''' <summary>
    ''' Each instance gets its own Configure, but they all act on the same Shared "tn" socket.
    ''' </summary>
    Public Config As New Configure

End Class
