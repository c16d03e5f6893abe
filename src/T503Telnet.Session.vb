' Drives a device's text command shell over a raw TCP connection to port 23. Connect opens one
' shared socket, reads the login banner and sends a password, and every later request goes through
' SendCommand, which writes ASCII text and collects the reply. The nested Status and Config
' classes build command strings such as "get N" or a batch of "set N V" lines and pass them to
' SendCommand. They also turn reply text into labels like "+2 dB" or "Yes", and turn such labels
' back into numbers. The socket, receive buffer, reply string and last command are all Shared, so
' every instance and both nested classes use one connection and overwrite the same buffers.
' Connect must run before anything that sends, because SendCommand uses tnSocket without a null
' check.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Partial Public Class T503Telnet

  ''' <summary>
  ''' Only Connect sets this field and ep, each time it runs.
  ''' </summary>
  Private remoteIPAddress As IPAddress
  Private ep As IPEndPoint
  ''' <summary>
  ''' Shared across all instances, so a second Connect replaces the socket seen by every instance
  ''' and by the nested Status and Config classes.
  ''' </summary>
  Private Shared tnSocket As Socket
  Private Shared SendBytes As Byte()
  ''' <summary>
  ''' An upper bound of 255 gives 256 bytes. The receive loops treat a read of exactly 256 bytes as
  ''' a sign that more may follow.
  ''' </summary>
  Private Shared RecvBytes(255) As Byte
  ''' <summary>
  ''' Accumulates the reply being read. SendCommand clears it at the start of each call, so it never
  ''' spans two commands.
  ''' </summary>
  Private Shared RecvString As String = String.Empty
  Private Shared NumBytes As Integer = 0
  ''' <summary>
  ''' Shared scratch text that callers fill before passing it to SendCommand; after a call it simply
  ''' holds the last text built.
  ''' </summary>
  Private Shared Command As String = String.Empty
  ''' <summary>
  ''' Socket.Poll takes microseconds, so the loops multiply this by 1000: 1000 ms becomes 1,000,000
  ''' µs.
  ''' </summary>
  Private Shared TelnetWait As Integer = 1000 'millseconds


  ''' <summary>
  ''' Spins until sec seconds have passed, calling DoEvents so the window keeps repainting and other
  ''' handlers may run during the wait. The parameter is untyped, so fractional values such as 0.5
  ''' work. The deadline comes from DateTime.Now, so a change of system clock shortens or lengthens
  ''' the wait.
  ''' </summary>
  Private Shared Sub Wait(ByVal sec)
    Dim StartTime As DateTime = Now
    Dim EndTime As DateTime = StartTime.AddSeconds(sec)
    While Now < EndTime
      Application.DoEvents()
    End While
  End Sub

  ''' <summary>
  ''' Pings the default, line and phone addresses in turn, with a 100 ms timeout each, and counts
  ''' the replies. A later reply overwrites CurrentIP, but an address is returned only when exactly
  ''' one of the three answered. With none, two or three answering, the numeric 0 is returned, so
  ''' callers must read 0 as no single device found. When nothing answers, the getter takes about
  ''' 300 ms.
  ''' </summary>
  Public Property IP()
    Get
      ' Implicit conversion stores the number 0 as the string "0".
      Dim CurrentIP As String = 0
      Dim IPCount As Integer = 0
      TUtilZipLine24.Log.Add(">Tel IP" & vbCrLf)

      'Test Default IP
      If My.Computer.Network.Ping(DefaultIP, 100) = True Then
        CurrentIP = DefaultIP
        TUtilZipLine24.Log.Add("Default IP Returned" & vbCrLf)
        IPCount += 1
      Else
        TUtilZipLine24.Log.Add("Default IP Timed Out." & vbCrLf)
      End If

      'Test for Line-End IP
      If My.Computer.Network.Ping(LineIP, 100) = True Then
        CurrentIP = LineIP
        TUtilZipLine24.Log.Add("Line IP Returned" & vbCrLf)
        IPCount += 1
      Else
        TUtilZipLine24.Log.Add("Line IP Timed Out." & vbCrLf)
      End If

      'Test for Phone-End IP
      If My.Computer.Network.Ping(PhoneIP, 100) = True Then
        CurrentIP = PhoneIP
        TUtilZipLine24.Log.Add("Phone IP Returned" & vbCrLf)
        IPCount += 1
      Else
        TUtilZipLine24.Log.Add("Phone IP Timed Out." & vbCrLf)
      End If

      TUtilZipLine24.Log.Add("IPCount is " & IPCount.ToString & vbCrLf)
      'Return current IP
      If IPCount = 1 Then
        TUtilZipLine24.Log.Add(CurrentIP & " returned" & vbCrLf)
        TUtilZipLine24.Log.Add("<Tel IP" & vbCrLf)
        Return CurrentIP
      Else
        TUtilZipLine24.Log.Add("0 returned" & vbCrLf)
        TUtilZipLine24.Log.Add("<Tel IP" & vbCrLf)
        Return 0
      End If
    End Get

    Set(ByVal Value)

    End Set
  End Property

  ''' <summary>
  ''' These initialisers read the settings once, when the object is built, so a settings change
  ''' afterwards is not seen by this instance.
  ''' </summary>
  Private DefaultIP As String = My.Settings.Default.GSIP
  ''' <summary>
  ''' The suffix is joined as text, not added as a number.
  ''' </summary>
  Private LineIP As String = My.Settings.Default.BaseIP & "11"
  Private PhoneIP As String = My.Settings.Default.BaseIP & "12"
  Private DefaultPass As String = "admin"
  Private PgmPass As String = "DEVICE_PASSWORD"

  ''' <summary>
  ''' Both nested objects reach the device only through the shared SendCommand, so they work only
  ''' after this or another instance has connected.
  ''' </summary>
  Public Config As New Configure
  Public Status As New GetStatus

  ''' <summary>
  ''' The address arrives untyped and is trimmed before parsing, so surrounding spaces are accepted.
  ''' Text that is not an IP address makes IPAddress.Parse throw before any socket is created.
  ''' </summary>
  Public Sub Connect(ByVal PIPAddress)
    TUtilZipLine24.Log.Add(">Connect" & vbCrLf)

    Dim SendString As String
    Dim TelnetPort As String = "23"

    remoteIPAddress = IPAddress.Parse(PIPAddress.Trim)
    ' The port string is converted to Integer implicitly.
    ep = New IPEndPoint(remoteIPAddress, TelnetPort.Trim)
    'Clear out the strings...
    Command = ""
    RecvString = String.Empty
    NumBytes = 0
    SendBytes = Encoding.ASCII.GetBytes(Command & vbCrLf)

    'connect
    tnSocket = New Socket( _
            AddressFamily.InterNetwork, _
            SocketType.Stream, _
            ProtocolType.Tcp)

    ' When the connect fails, the method returns quietly and leaves tnSocket as a new, unconnected
    ' socket. Later SendCommand calls then return the empty string instead of throwing, and the
    ' closing log line is never written.
    Try
      tnSocket.Connect(ep)
    Catch Exp As SocketException
      Exit Sub
    End Try

    'Send user and pass

    Try
      ' Two seconds lets the login banner arrive before it is read. An exception while reading
      ' is swallowed, and the password is still sent. After a full buffer the next read waits at
      ' most TelnetWait for more, so a banner of exactly 256 bytes does not block.
      Wait(2)
      If tnSocket.Connected Then
        Do
          NumBytes = tnSocket.Receive(RecvBytes, _
                 RecvBytes.Length, _
                 SocketFlags.None)
          RecvString = RecvString & (Encoding.ASCII.GetString(RecvBytes, 0, NumBytes))
        Loop While NumBytes = 256 AndAlso tnSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
        TUtilZipLine24.Log.Add(RecvString)
      End If
    Catch Exc As Exception

    End Try

    ' The default address gets the default password, and any other address gets the programmed
    ' one. Both this and Parse above take the trimmed address.
    If PIPAddress.Trim = DefaultIP Then
      SendString = DefaultPass
    Else
      SendString = PgmPass
    End If

    ' The password goes out like any other command. SendCommand logs its reply, and this method
    ' discards it.
    Command = SendString
    SendCommand(Command & vbCrLf)
    TUtilZipLine24.Log.Add("<Connect" & vbCrLf)
  End Sub

  ''' <summary>
  ''' Closes the socket shared by every instance. Calling this before any Connect throws, because
  ''' tnSocket is still Nothing.
  ''' </summary>
  Public Sub Disconnect()
    tnSocket.Close()
  End Sub

  ''' <summary>
  ''' Sends "reset" and then the "y" answer as two separate commands, each with its own half-second
  ''' wait and read. It then waits 5 s and pings DefaultIP roughly once a second, plus the 100 ms
  ''' timeout, until that address answers. The loop has no limit, so a device that never answers
  ''' there keeps this method running while DoEvents pumps the UI. A ping exception ends the polling
  ''' early, and the fixed 20 s wait still follows.
  ''' </summary>
  Public Sub Reset(ByVal IPAddress)
    TUtilZipLine24.Log.Add(">Tel Reset" & vbCrLf)
    'Send Reset
    Command = "reset"
    SendCommand(Command & vbCrLf)

    Command = "y"
    SendCommand(Command & vbCrLf)

    'Wait for Device Reset
    Try
      ' Logging Now before and after the polling, with one dot per failed ping, shows in the log
      ' how long the device took to come back.
      TUtilZipLine24.Log.Add(Now)
      Wait(5)
      Do While My.Computer.Network.Ping(DefaultIP, 100) = False
        Wait(1)
        TUtilZipLine24.Log.Add(".")
      Loop
      TUtilZipLine24.Log.Add(Now & vbCrLf)
    Catch Exc As Exception

    End Try
    Wait(20)
    TUtilZipLine24.Log.Add("<Tel Reset" & vbCrLf)
  End Sub

  ''' <summary>
  ''' Follows the same pattern as Reset, with one difference in the wait: it pings the address
  ''' passed in instead of DefaultIP, and starts polling after 2 s rather than 5 s.
  ''' </summary>
  Public Sub Reboot(ByVal IPAddress)
    TUtilZipLine24.Log.Add(">Tel Reboot" & vbCrLf)
    'Send Reboot
    Command = "reboot"
    SendCommand(Command & vbCrLf)

    'Wait for Device Reset
    Try
      TUtilZipLine24.Log.Add(Now)
      Wait(2)
      Do While Not My.Computer.Network.Ping(IPAddress, 100)
        Wait(1)
        TUtilZipLine24.Log.Add(".")
      Loop
      TUtilZipLine24.Log.Add(Now & vbCrLf)
    Catch Exc As Exception

    End Try
    Wait(20)
    TUtilZipLine24.Log.Add("<Tel Reboot" & vbCrLf)
  End Sub

  ''' <summary>
  ''' The same busy wait as Wait, but in milliseconds and publicly shared. It ends only on the first
  ''' check that finds the clock past the deadline, so it always lasts at least PMillseconds.
  ''' </summary>
  Public Shared Sub msWait(ByVal PMillseconds As Integer)
    Dim lvDate As DateTime = Now()
    lvDate = lvDate.AddMilliseconds(PMillseconds)
    Dim lvExitFlag As Boolean = False
    Dim lvCheckDate As DateTime
    Do Until lvExitFlag
      lvCheckDate = Now()

      If lvCheckDate > lvDate Then
        lvExitFlag = True
      End If
      Application.DoEvents()
    Loop
    lvCheckDate = Nothing
    lvDate = Nothing
  End Sub


  ''' <summary>
  ''' Sends the text as given, so the caller must add vbCrLf. A batch of several "set" lines goes
  ''' out in one send, and their replies come back joined together. When the socket exists but is
  ''' not connected, nothing is sent and the empty string is returned. Any exception, such as a
  ''' dropped connection or tnSocket still being Nothing before the first Connect, goes on to the
  ''' caller.
  ''' </summary>
  Public Shared Function SendCommand(ByVal command) As String
    ' Clearing the shared reply first makes the return value hold only this command's reply.
    RecvString = String.Empty
    NumBytes = 0

    ' ASCII encoding turns any character outside 0–127 into "?", so only plain ASCII commands
    ' arrive intact.
    SendBytes = Encoding.ASCII.GetBytes(command)
    Try
      If tnSocket.Connected Then
        tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
        ' Receive returns as soon as any bytes are present. A read made too early could therefore
        ' catch only the start of a reply and, being shorter than 256 bytes, end the loop; the
        ' pause gives the whole reply time to arrive.
        Wait(0.5)
        ' RecvBytes(255) holds 256 bytes, so the loop stops at the first read shorter than a
        ' full buffer. For example, a 600-byte reply is read as 256, 256 and 88 bytes. After a
        ' full buffer it waits at most TelnetWait for more, so a 512-byte reply ends there.
        Do
          NumBytes = tnSocket.Receive(RecvBytes, _
                 RecvBytes.Length, _
                 SocketFlags.None)
          RecvString = RecvString & Encoding.ASCII.GetString(RecvBytes, 0, NumBytes)
        Loop While NumBytes = 256 AndAlso tnSocket.Poll(TelnetWait * 1000, SelectMode.SelectRead)
      End If
      ' The reply is logged even when nothing was sent, in which case an empty string is added to
      ' the log.
      TUtilZipLine24.Log.Add(RecvString)
      Return RecvString
    Catch Exc As Exception
      Throw
    End Try
  End Function

#Region "Status"
  ''' <summary>
  ''' Holds no state of its own, and each read of Version sends a fresh "status" command.
  ''' </summary>
  Public Class GetStatus
    Public Property Version()
      Get
        Dim SearchString As String = Nothing
        Dim Current As String = Nothing
        Dim VersionString As String = Nothing

        Command = "status"
        SearchString = "Main -- "
        Current = SendCommand(Command & vbCrLf)
        ' A reply without "Main -- ", such as the empty one when not connected, has no version.
        ' Mid takes up to 11 characters, fewer where the reply ends sooner.
        If Current.IndexOf(SearchString) < 0 Then Return ""
        ' IndexOf is 0-based and Mid is 1-based, hence the +1. For the reply "xMain -- 1.2.3",
        ' IndexOf gives 1, so the start is 1 + 8 + 1 = 10, and Mid returns "1.2.3".
        VersionString = Mid(Current, Current.IndexOf(SearchString) + SearchString.Length + 1, 11)
        VersionString = VersionString.Trim
        Return VersionString
      End Get

      Set(ByVal Value)

      End Set
    End Property
  End Class
#End Region

#Region "Config"
  ''' <summary>
  ''' The getters in GetPhone and GetLine each query one numbered setting. The Set methods write
  ''' them, and Config, Commit and ExitConfig send the bare commands of the same names.
  ''' </summary>
  Public Class Configure
    Public Phone As New GetPhone
    Public Line As New GetLine

    Public Class GetPhone
      ''' <summary>
      ''' Sends "get 249" and decodes the digit that follows the first "=" in the reply. Codes 1–3
      ''' give +6, +4 and +2 dB, 0 gives 0 dB, and 4–6 give −2, −4 and −6 dB.
      ''' </summary>
      Public Property RXGain()

        Get
          Dim Current As String = Nothing
          Dim RXGainString As String = Nothing

          TUtilZipLine24.Log.Add(">Tel Config/RXGain" & vbCrLf)

          Command = "get 249"
          Current = SendCommand(Command & vbCrLf)
          ' Substring starts after the first "=", or at position 0 when the reply has none, and
          ' takes two characters. It throws when fewer than two remain, as on the empty reply of
          ' an unconnected socket.
          RXGainString = Current.Substring(Current.IndexOf("=") + 1, 2)
          RXGainString = RXGainString.Trim
          ' Comparing the text with numeric cases converts it to a number. So "5" matches Case 5
          ' and gives "-4 dB". Text that is not a number throws InvalidCastException instead of
          ' reaching Case Else, which catches only numbers outside 0 to 6.
          Select Case RXGainString
            Case 1
              Return "+6 dB"
            Case 2
              Return "+4 dB"
            Case 3
              Return "+2 dB"
            Case 0
              Return "0 dB"
            Case 4
              Return "-2 dB"
            Case 5
              Return "-4 dB"
            Case 6
              Return "-6 dB"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property

      ''' <summary>
      ''' Uses the same two-character parsing and code-to-dB mapping as RXGain, applied to the reply
      ''' for setting 247.
      ''' </summary>
      Public Property TXGain()
        Get
          Dim Current As String = Nothing
          Dim TXGainString As String = Nothing

          TUtilZipLine24.Log.Add(">Tel Config/TXGain" & vbCrLf)

          Command = "get 247"
          Current = SendCommand(Command & vbCrLf)
          TXGainString = Current.Substring(Current.IndexOf("=") + 1, 2)
          TXGainString = TXGainString.Trim
          Select Case TXGainString
            Case 1
              Return "+6 dB"
            Case 2
              Return "+4 dB"
            Case 3
              Return "+2 dB"
            Case 0
              Return "0 dB"
            Case 4
              Return "-2 dB"
            Case 5
              Return "-4 dB"
            Case 6
              Return "-6 dB"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property

      ''' <summary>
      ''' Reads setting 824, the one SetPhone writes for echo. Numeric 0 and 1 map to "No" and
      ''' "Yes", and the two-character, numeric-compare rules of the gain getters apply.
      ''' </summary>
      Public Property EchoCancel()

        Get
          Dim Current As String = Nothing
          Dim EchoCancelString As String = Nothing

          TUtilZipLine24.Log.Add(">Tel Config/EchoCancel" & vbCrLf)
          Command = "get 824"
          Current = SendCommand(Command & vbCrLf)
          EchoCancelString = Current.Substring(Current.IndexOf("=") + 1, 2)
          EchoCancelString = EchoCancelString.Trim

          Select Case EchoCancelString
            Case 0
              Return "No"
            Case 1
              Return "Yes"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property

      ''' <summary>
      ''' Takes three characters after "=" and compares them as strings, so non-numeric text reaches
      ''' Case Else instead of throwing. For example, "= 11" gives " 11", which trims to "11" and
      ''' returns "Yes", the value SetPhone writes for "Yes". Fewer than three characters after "="
      ''' make Substring throw.
      ''' </summary>
      Public Property HotLine()

        Get
          Dim Current As String = Nothing
          Dim HotLineString As String = Nothing

          TUtilZipLine24.Log.Add(">Tel Config/HotLine" & vbCrLf)
          Command = "get 71"
          Current = SendCommand(Command & vbCrLf)
          HotLineString = Current.Substring(Current.IndexOf("=") + 1, 3)

          HotLineString = HotLineString.Trim

          Select Case HotLineString
            Case "(n"
              Return "No"
            Case "11"
              Return "Yes"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property

      ''' <summary>
      ''' Uses string cases on setting 208, taking three characters so that " 0" followed by a
      ''' carriage return trims to "0". A reply ending right after "= 0" leaves only two characters,
      ''' and Substring throws.
      ''' </summary>
      Public Property Syslog()

        Get
          Dim Current As String = Nothing
          Dim SyslogString As String = Nothing

          TUtilZipLine24.Log.Add(">Tel Config/Syslog" & vbCrLf)
          Command = "get 208"
          Current = SendCommand(Command & vbCrLf)
          SyslogString = Current.Substring(Current.IndexOf("=") + 1, 3)

          SyslogString = SyslogString.Trim

          Select Case SyslogString
            Case "0"
              Return "No"
            Case "1"
              Return "Yes"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property
    End Class

    ''' <summary>
    ''' Mirrors GetPhone, using the line-side setting numbers that SetLine writes. Syslog here reads
    ''' the same setting 208 as GetPhone.Syslog.
    ''' </summary>
    Public Class GetLine
      Public Property RXGain()

        Get
          Dim Current As String = Nothing
          Dim RXGainString As String = Nothing

          TUtilZipLine24.Log.Add(">Line Config/RXGain" & vbCrLf)

          Command = "get 283"

          Current = SendCommand(Command & vbCrLf)
          RXGainString = Current.Substring(Current.IndexOf("=") + 1, 2)
          RXGainString = RXGainString.Trim
          Select Case RXGainString
            Case 1
              Return "+6 dB"
            Case 2
              Return "+4 dB"
            Case 3
              Return "+2 dB"
            Case 0
              Return "0 dB"
            Case 4
              Return "-2 dB"
            Case 5
              Return "-4 dB"
            Case 6
              Return "-6 dB"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property

      Public Property TXGain()
        Get
          Dim Current As String = Nothing
          Dim TXGainString As String = Nothing

          TUtilZipLine24.Log.Add(">Line Config/TXGain" & vbCrLf)

          Command = "get 248"
          Current = SendCommand(Command & vbCrLf)
          TXGainString = Current.Substring(Current.IndexOf("=") + 1, 2)
          TXGainString = TXGainString.Trim
          Select Case TXGainString
            Case 1
              Return "+6 dB"
            Case 2
              Return "+4 dB"
            Case 3
              Return "+2 dB"
            Case 0
              Return "0 dB"
            Case 4
              Return "-2 dB"
            Case 5
              Return "-4 dB"
            Case 6
              Return "-6 dB"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property

      ''' <summary>
      ''' Reads setting 893, which SetLine writes from its LineCD argument, with the same
      ''' numeric-compare decoding as the gain getters.
      ''' </summary>
      Public Property CurrentDisconnect()
        Get
          Dim Current As String = Nothing
          Dim Disconnect As String = Nothing

          TUtilZipLine24.Log.Add(">Line Config/CurrentDisconnect" & vbCrLf)

          Command = "get 893"
          Current = SendCommand(Command & vbCrLf)
          Disconnect = Current.Substring(Current.IndexOf("=") + 1, 2)
          Disconnect = Disconnect.Trim
          Select Case Disconnect
            Case 0
              Return "No"
            Case 1
              Return "Yes"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set

      End Property
      ''' <summary>
      ''' Reads setting 3303, which SetLine writes from LineWaitDT. The two-character numeric
      ''' decoding matches CurrentDisconnect.
      ''' </summary>
      Public Property WaitDialTone()
        Get
          Dim Current As String = Nothing
          Dim WaitDial As String = Nothing

          TUtilZipLine24.Log.Add(">Line Config/EchoCancel" & vbCrLf)

          Command = "get 3303"
          Current = SendCommand(Command & vbCrLf)
          WaitDial = Current.Substring(Current.IndexOf("=") + 1, 2)
          WaitDial = WaitDial.Trim
          Select Case WaitDial
            Case 0
              Return "No"
            Case 1
              Return "Yes"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set

      End Property
      ''' <summary>
      ''' Reads setting 825, which SetLine writes for line echo.
      ''' </summary>
      Public Property EchoCancel()
        Get
          Dim Current As String = Nothing
          Dim EchoCancelString As String = Nothing

          TUtilZipLine24.Log.Add(">Line Config/EchoCancel" & vbCrLf)

          Command = "get 825"
          Current = SendCommand(Command & vbCrLf)
          EchoCancelString = Current.Substring(Current.IndexOf("=") + 1, 2)
          EchoCancelString = EchoCancelString.Trim
          Select Case EchoCancelString
            Case 0
              Return "No"
            Case 1
              Return "Yes"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property

      ''' <summary>
      ''' Sends the same "get 208" as GetPhone.Syslog, so both return the same answer for one
      ''' connection.
      ''' </summary>
      Public Property Syslog()

        Get
          Dim Current As String = Nothing
          Dim SyslogString As String = Nothing

          TUtilZipLine24.Log.Add(">Line Config/Syslog" & vbCrLf)
          Command = "get 208"
          Current = SendCommand(Command & vbCrLf)
          SyslogString = Current.Substring(Current.IndexOf("=") + 1, 3)

          SyslogString = SyslogString.Trim

          Select Case SyslogString
            Case "0"
              Return "No"
            Case "1"
              Return "Yes"
            Case Else
              Return "?"
          End Select
        End Get

        Set(ByVal Value)

        End Set
      End Property
    End Class

    ''' <summary>
    ''' Sends the bare "config" command, and its reply goes only to the log.
    ''' </summary>
    Public Sub Config()
      TUtilZipLine24.Log.Add(">Tel Config/Enter" & vbCrLf)

      Command = "config"
      SendCommand(Command & vbCrLf)

      TUtilZipLine24.Log.Add("<Tel Config/Enter" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Builds both full settings lists on every call, then sends one of them: device 11 selects the
    ''' first list and device 12 the second. The comparison converts the untyped argument, so the
    ''' string "11" also matches. mode changes only the echo value, and adds one extra key when it
    ''' is anything other than "Voice/Fax".
    ''' </summary>
    Public Sub Device(ByVal device, ByVal mode)
      Dim NewValues As Collections.Specialized.NameValueCollection
      Dim LineNewValues As Collections.Specialized.NameValueCollection
      Dim Key As String

      TUtilZipLine24.Log.Add(">Tel Config/Device" & vbCrLf)

      NewValues = New Collections.Specialized.NameValueCollection
      LineNewValues = New Collections.Specialized.NameValueCollection

      'define config parameters for new 11-SCP unit
      NewValues.Clear()
      NewValues.Add("2", "DEVICE_PASSWORD") 'password
      NewValues.Add("8", "1") 'start on full bootup
      NewValues.Add("9", "1") 'DDNS autodetect for WAN, or NAT
      NewValues.Add("10", "1") 'NON-DDNS autodetect for WAN port
      NewValues.Add("11", "1") 'allow updates from WAN port
      NewValues.Add("12", "11") 'Device ID
      NewValues.Add("15", "255") 'syslog address mask
      NewValues.Add("189", "1") 'DHCP for Local Device ID
      NewValues.Add("190", "1") 'NAT
      NewValues.Add("192", "www.valmezo.example/fwr") 'Download URL
      NewValues.Add("237", "www.valmezo.example/cfg") 'configuration download URL
      NewValues.Add("231", "1") 'WAN DHCP client
      NewValues.Add("238", "2") 'options do not change across reboot
      NewValues.Add("271", "0") 'Intrusion detection Disabled
      NewValues.Add("292", "3") 'High intrusion response
      NewValues.Add("731", "0")
      NewValues.Add("735", "11")
      NewValues.Add("736", "11")
      NewValues.Add("747", "1.1.1.12:5060")
      NewValues.Add("763", "0")
      NewValues.Add("798", "2")
      If mode = "Voice/Fax" Then
        NewValues.Add("825", "0") 'echo cancel
      Else
        NewValues.Add("825", "1")  'echo cancel
        NewValues.Add("710", "1") 'Auto Negotiation
      End If
      NewValues.Add("831", "0")
      NewValues.Add("832", "0")
      NewValues.Add("842", "0")
      NewValues.Add("849", "30")
      NewValues.Add("891", "1")
      NewValues.Add("893", "0")
      NewValues.Add("3304", "1")
      NewValues.Add("3305", "12")
      NewValues.Add("3306", "1.1.1.12")
      NewValues.Add("4201", "{[x*]+}")
      NewValues.Add("5001", "0")

      LineNewValues.Clear()
      LineNewValues.Add("2", "DEVICE_PASSWORD") 'password
      LineNewValues.Add("8", "1") 'start on full bootup
      LineNewValues.Add("9", "1") 'DDNS autodetect for WAN, or NAT
      LineNewValues.Add("10", "1") 'NON-DDNS autodetect for WAN port
      LineNewValues.Add("11", "1") 'allow updates from WAN port
      LineNewValues.Add("12", "12") 'Device ID
      LineNewValues.Add("15", "255") 'syslog address mask
      LineNewValues.Add("31", "0") 'digital AE mode
      LineNewValues.Add("35", "12")
      LineNewValues.Add("36", "12")
      LineNewValues.Add("46", "103")
      LineNewValues.Add("47", "1.1.1.11:5062")
      LineNewValues.Add("63", "1")
      LineNewValues.Add("91", "1")
      LineNewValues.Add("98", "99")
      LineNewValues.Add("132", "0")
      LineNewValues.Add("133", "0")
      LineNewValues.Add("186", "1") 'medium intrusion response
      LineNewValues.Add("189", "1") 'DHCP for Local Device ID
      LineNewValues.Add("190", "1") 'NAT
      LineNewValues.Add("192", "www.valmezo.example/fwr") 'Download URL
      LineNewValues.Add("237", "www.valmezo.example/cfg") 'configuration download URL
      LineNewValues.Add("191", "0") 'Zone ID
      LineNewValues.Add("231", "1") 'WAN DHCP client
      LineNewValues.Add("238", "2") 'options do not change across reboot
      LineNewValues.Add("401", "0") 'Intrusion detection Disabled
      LineNewValues.Add("714", "1") 'Duplex Full
      LineNewValues.Add("811", "300")
      LineNewValues.Add("812", "1100")
      LineNewValues.Add("814", "103")
      LineNewValues.Add("815", "99")
      If mode = "Voice/Fax" Then
        LineNewValues.Add("824", "0") 'echo cancel
      Else
        LineNewValues.Add("824", "1") 'echo cancel
        LineNewValues.Add("228", "1") 'Auto-Negotiation
      End If
      LineNewValues.Add("845", "-30")
      LineNewValues.Add("849", "30")
      LineNewValues.Add("855", "1")
      LineNewValues.Add("891", "1")
      LineNewValues.Add("4200", "{[x*]+}")
      LineNewValues.Add("5001", "0")


      If device = 11 Then
        Command = ""
        ' NameValueCollection enumerates keys in the order they were first added. The batch
        ' therefore goes out as "set 2 …", "set 8 1", "set 9 1" and so on, each line ending in
        ' CRLF, all in one SendCommand.
        For Each Key In NewValues
          Command = Command & "set " & Key.ToString & " " & NewValues.Item(Key) & vbCrLf
        Next
      End If

      If device = 12 Then
        Command = ""
        For Each Key In LineNewValues
          Command = Command & "set " & Key.ToString & " " & LineNewValues.Item(Key) & vbCrLf
        Next
      End If

      ' Every line in Command already ends with CRLF, so none is added here.
      SendCommand(Command)
      TUtilZipLine24.Log.Add("<Tel Config/Device" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Maps each label back to the digit that the matching GetPhone getter decodes; for example,
    ''' "-4 dB" becomes 5. Unknown labels fall back to 0 dB, "No" or unset. Every call makes exactly
    ''' six separate sends, each with at least a half-second wait.
    ''' </summary>
    Public Sub SetPhone(ByVal PhoneRXGain, ByVal PhoneTXGain, ByVal PhoneDisableEchoCancel, ByVal PhoneHotLine, ByVal PhoneSyslog)
      Dim RX As String = Nothing
      Dim TX As String = Nothing
      Dim Echo As String = Nothing
      Dim HotLine As String = Nothing

      TUtilZipLine24.Log.Add(">Tel Config/SetPhone" & vbCrLf)
      Select Case PhoneRXGain
        Case "0 dB"
          ' Integer codes assigned to these String variables become their digit text, so RX holds
          ' "0" here.
          RX = 0
        Case "+6 dB"
          RX = 1
        Case "+4 dB"
          RX = 2
        Case "+2 dB"
          RX = 3
        Case "-2 dB"
          RX = 4
        Case "-4 dB"
          RX = 5
        Case "-6 dB"
          RX = 6
        Case Else
          RX = 0
      End Select
      SendCommand("set 249 " & RX & vbCrLf)

      Select Case PhoneTXGain
        Case "0 dB"
          TX = 0
        Case "+6 dB"
          TX = 1
        Case "+4 dB"
          TX = 2
        Case "+2 dB"
          TX = 3
        Case "-2 dB"
          TX = 4
        Case "-4 dB"
          TX = 5
        Case "-6 dB"
          TX = 6
        Case Else
          TX = 0
      End Select
      SendCommand("set 247 " & TX & vbCrLf)

      Select Case PhoneDisableEchoCancel
        Case "No"
          Echo = 0
        Case "Yes"
          Echo = 1
        Case Else
          Echo = 0
      End Select
      ' The echo value goes to setting 824, the one GetPhone.EchoCancel reads back.
      SendCommand("set 824 " & Echo & vbCrLf)

      Select Case PhoneHotLine
        Case "No"
          SendCommand("unset 71" & vbCrLf)
        Case "Yes"
          ' The value 11 written here is what GetPhone.HotLine later decodes as "Yes".
          SendCommand("set 71 " & "11" & vbCrLf)
        Case Else
          SendCommand("unset 71" & vbCrLf)
      End Select

      Select Case PhoneSyslog
        Case "No"
          SendCommand("unset 207" & vbCrLf)
          ' Writing 0 or 1 to setting 208 is what GetPhone.Syslog decodes as "No" or "Yes".
          SendCommand("set 208 0" & vbCrLf)
        Case "Yes"
          SendCommand("set 207 1.1.1.250" & vbCrLf)
          SendCommand("set 208 1" & vbCrLf)
        Case Else
          SendCommand("unset 207" & vbCrLf)
          SendCommand("set 208 0" & vbCrLf)
      End Select
      TUtilZipLine24.Log.Add("<Tel Config/SetPhone" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Sends three settings in one batch: 192 gets ServerIP, 237 a fixed text and 238 the value 0.
    ''' FinishUpdate later writes 238 back to 2, the value that Device also writes.
    ''' </summary>
    Public Sub StartUpdate(ByVal ServerIP)
      Dim PreupdateValues As New Collections.Specialized.NameValueCollection
      Dim Key As String

      TUtilZipLine24.Log.Add(">Tel Config/Start Update" & vbCrLf)
      PreupdateValues.Clear()
      PreupdateValues.Add("192", ServerIP)
      PreupdateValues.Add("237", "ValmezoInc")
      PreupdateValues.Add("238", "0")
      Command = ""
      For Each Key In PreupdateValues
        Command = Command & "set " & Key.ToString & " " & PreupdateValues.Item(Key) & vbCrLf
      Next
      SendCommand(Command)
      TUtilZipLine24.Log.Add("<Tel Config/Start Update" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Uses the same batching loop as StartUpdate with a single entry, producing the one line "set
    ''' 238 2".
    ''' </summary>
    Public Sub FinishUpdate()
      Dim PostUpdateValues As New Collections.Specialized.NameValueCollection
      Dim Key As String

      TUtilZipLine24.Log.Add(">Tel Config/Finish Update" & vbCrLf)
      PostUpdateValues.Clear()
      PostUpdateValues.Add("238", "2") 'don't reset after download finish
      Command = ""
      For Each Key In PostUpdateValues
        Command = Command & "set " & Key.ToString & " " & PostUpdateValues.Item(Key) & vbCrLf
      Next
      SendCommand(Command)
      TUtilZipLine24.Log.Add("<Tel Config/Finish Update" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Maps all labels first, sends the syslog pair as separate commands, then writes the other
    ''' five settings in one batch. The batch order is 283, 248, 893, 3303, 825, and each setting is
    ''' read back by the matching GetLine getter.
    ''' </summary>
    Public Sub SetLine(ByVal LineRXGain, ByVal LineTXGain, ByVal LineCD, ByVal LineWaitDT, ByVal LineDisableEchoCancel, ByVal LineSyslog)
      Dim NewValues As New Collections.Specialized.NameValueCollection
      Dim Change As String
      Dim RX As String = Nothing
      Dim TX As String = Nothing
      Dim CD As String = Nothing
      Dim WaitDial As String = Nothing
      Dim Echo As String = Nothing

      TUtilZipLine24.Log.Add(">Line Config/SetLine" & vbCrLf)

      Select Case LineRXGain
        Case "0 dB"
          RX = 0
        Case "+6 dB"
          RX = 1
        Case "+4 dB"
          RX = 2
        Case "+2 dB"
          RX = 3
        Case "-2 dB"
          RX = 4
        Case "-4 dB"
          RX = 5
        Case "-6 dB"
          RX = 6
        Case Else
          RX = 0
      End Select

      Select Case LineTXGain
        Case "0 dB"
          TX = 0
        Case "+6 dB"
          TX = 1
        Case "+4 dB"
          TX = 2
        Case "+2 dB"
          TX = 3
        Case "-2 dB"
          TX = 4
        Case "-4 dB"
          TX = 5
        Case "-6 dB"
          TX = 6
        Case Else
          TX = 0
      End Select

      Select Case LineCD
        Case "No"
          CD = 0
        Case "Yes"
          CD = 1
        Case Else
          CD = 0
      End Select

      Select Case LineWaitDT
        Case "No"
          WaitDial = 0
        Case "Yes"
          WaitDial = 1
        Case Else
          ' An unrecognised LineWaitDT label gives 1, whereas the other options here fall back to
          ' 0.
          WaitDial = 1
      End Select

      Select Case LineDisableEchoCancel
        Case "No"
          Echo = 0
        Case "Yes"
          Echo = 1
        Case Else
          Echo = 0
      End Select

      Select Case LineSyslog
        Case "No"
          SendCommand("unset 207" & vbCrLf)
          SendCommand("set 208 0" & vbCrLf)
        Case "Yes"
          SendCommand("set 207 1.1.1.250" & vbCrLf)
          SendCommand("set 208 1" & vbCrLf)
        Case Else
          SendCommand("unset 207" & vbCrLf)
          SendCommand("set 208 0" & vbCrLf)
      End Select

      NewValues.Clear()
      ' RX and the other values are strings such as "3", so each batch line reads like "set 283
      ' 3".
      NewValues.Add("283", RX)
      NewValues.Add("248", TX)
      NewValues.Add("893", CD)
      NewValues.Add("3303", WaitDial)
      NewValues.Add("825", Echo)

      Command = ""
      For Each Change In NewValues
        Command = Command & "set " & Change.ToString & " " & NewValues.Item(Change) & vbCrLf
      Next
      SendCommand(Command)
      TUtilZipLine24.Log.Add("<Line Config/SetPhone" & vbCrLf)
    End Sub

    ''' <summary>
    ''' After reading the reply, the method holds for 3 s more with msWait, so whatever the caller
    ''' sends next goes out at least 3 s after the commit reply.
    ''' </summary>
    Public Sub Commit()
      TUtilZipLine24.Log.Add(">Tel Config/Commit" & vbCrLf)
      Command = "commit"
      SendCommand(Command & vbCrLf)
      msWait(3000)
      TUtilZipLine24.Log.Add("<Tel Config/Commit" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Sends "exit" and logs the reply; tnSocket stays open until Disconnect closes it.
    ''' </summary>
    Public Sub ExitConfig()
      TUtilZipLine24.Log.Add(">Tel Config/Exit" & vbCrLf)
      Command = "exit"
      SendCommand(Command & vbCrLf)
      TUtilZipLine24.Log.Add("<Tel Config/Exit" & vbCrLf)
    End Sub
  End Class
#End Region
End Class
