' Pings two telephone adapters (last octets 11 and 12) and two radios (111 and 112) under the
' BaseIP setting at the same time, ticks a check box for each unit that answered, and shows
' details for a unit when its box is clicked. A scan clears the display, builds the address list
' in NetworkPing, hands it to TPing.Request, then pumps messages until TPing's completion handler
' has counted every reply. The handler fills the shared Device array by last octet, and
' ShowScanInfo reads that array back into the check boxes. Clipcomm reads single settings from a
' telephone adapter's web pages by cutting fixed-length text at fixed offsets after a marker.
Imports System
Imports System.Windows.Forms

Public Class TNetwork

    Public Ping As New TPing
    Public Tel As New Clipcomm
    Public Radio As New TCompexZipLine

#Region "class PingInfo"
    Public Class TPingInfo
        Public PingReply As Boolean
        Public PingTime As String
        Public SelectButton As New System.Windows.Forms.Button
    End Class
    ''' <summary>
    ''' Holds 251 entries, indexed by an address's last octet, so octets 0 to 250 fit. TPing's
    ''' completion handler writes into it and ShowScanInfo reads it.
    ''' </summary>
    Public Shared Device(250) As TPingInfo
#End Region

#Region "Main Form"
    Private Sub TPeek_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills every slot before any scan can run, so the ping handler never writes into an empty
        ' entry.
        For i As Integer = 0 To Device.Length - 1
            Device(i) = New TPingInfo()
        Next
        ScanButton.Select()
    End Sub

    Private Sub ScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanButton.Click
        Dim ex As Exception
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The order matters: NetworkPing returns only after all replies are in, so
            ' ShowScanInfo then reads complete results.
            ClearInfo()
            ClearBoxes()
            NetworkPing()
            ShowScanInfo()
            ScanButton.Select()

            Me.Cursor = Cursors.Default

        Catch ex
            MsgBox("EXCEPTION - Scan Failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Telephone boxes map to their own octet and radio boxes to octet plus 100, so R11 reads
    ''' Device(111).
    ''' </summary>
    Private Sub ShowScanInfo()
        T11.Checked = Device(11).PingReply
        R11.Checked = Device(111).PingReply
        T12.Checked = Device(12).PingReply
        R12.Checked = Device(112).PingReply
    End Sub
#End Region

#Region " Ping network"
    Public Class TPing

        Private AllPingsDone As Boolean
        Private TotalPings As Integer
        Private ResponseCount As Integer

        ''' <summary>
        ''' The caller sets this to False before a scan, and the completion handler sets the backing
        ''' field to True once the last reply is counted.
        ''' </summary>
        Public Property Done As Boolean
            Get
                If AllPingsDone Then Return True
                Return False
            End Get
            Set(value As Boolean)
                AllPingsDone = value
            End Set
        End Property

        '########################################################################################################
        Public Sub Request(ByVal IPList As Object)
            ' The list is late-bound, so count and the loop resolve at run time. Each address gets
            ' its own Ping and passes itself as the user state, which the completion handler reads
            ' back to find the Device slot. SendAsync returns at once, and each request waits at
            ' most 500 ms.
            Dim IPAddress As String
            Dim PingTimeout As Integer = 500

            Try
                ' Total and count are reset before any request is sent, so no completion can be
                ' compared against stale totals.
                TotalPings = IPList.count
                ResponseCount = 0

                For Each IPAddress In IPList
                    Dim Pinger As Net.NetworkInformation.Ping = New Net.NetworkInformation.Ping()

                    AddHandler Pinger.PingCompleted, AddressOf TPingRequestCompleted
                    Pinger.SendAsync(IPAddress, PingTimeout, IPAddress)

                Next
            Catch ex As Exception
                MsgBox("EXCEPTION - Ping Request " & ex.ToString)
            End Try
        End Sub
        '########################################################################################################
        Public Sub TPingRequestCompleted(ByVal sender As Object, ByVal e As System.Net.NetworkInformation.PingCompletedEventArgs)
            ' The user state is the address text. The fourth part split on "." is the Device
            ' index, so a token ending ".111" gives IPnum 111.
            Dim IPnum As Integer = 0
            Try
                Dim userToken As String = e.UserState.ToString
                Dim words() As String = userToken.Split("."c)
                IPnum = Convert.ToInt16(words(3))
                ' The count is raised before Reply is read, so a Reply that throws still counts
                ' toward the Finally check.
                ResponseCount += 1
                Dim TripTime As String = e.Reply.RoundtripTime
                If e.Reply.Status = Net.NetworkInformation.IPStatus.Success Then
                    ' Log line holds the running count, the address, the octet, the round-trip
                    ' time and the result.
                    TNetwork.Add(ResponseCount.ToString & " " & e.UserState.ToString & " " & IPnum.ToString & " " & TripTime & " " & "True" & vbCrLf)
                    TNetwork.Device(IPnum).PingReply = True
                    TNetwork.Device(IPnum).PingTime = TripTime
                Else
                    TNetwork.Add(ResponseCount.ToString & " " & e.UserState.ToString & " " & IPnum.ToString & " " & TripTime & " " & "False" & vbCrLf)
                    TNetwork.Device(IPnum).PingReply = False
                    TNetwork.Device(IPnum).PingTime = TripTime
                End If
            Catch ex As Exception
                ' A ping that completes with an error has no Reply: the unit counts as not answering.
                TNetwork.Device(IPnum).PingReply = False
                MsgBox("EXCEPTION - Ping Request Received " & ex.ToString)
            Finally
                ' Counted replies end the wait, failed ones too.
                If ResponseCount = TotalPings Then
                    AllPingsDone = True
                End If
            End Try
        End Sub
    End Class
    '########################################################################################################
    Private Sub NetworkPing()
        ' These are Object, so the For loops below run late-bound over 11 to 12 and 111 to 112,
        ' giving four addresses.
        Dim FirstRadio, LastRadio, FirstTel, LastTel As Object

        Dim IPList As Object = New List(Of String)
        Dim BaseIP As String

        FirstTel = 11
        LastTel = 12
        FirstRadio = 111
        LastRadio = 112
        ' The octet is appended directly, so the setting must already end with the separator
        ' before the last octet.
        BaseIP = My.Settings.Default.BaseIP
        Dim i As Integer

        Try
            Ping.Done = False
            IPList.Clear()
            For i = FirstTel To LastTel
                IPList.Add(BaseIP & i.ToString)
            Next i
            For i = FirstRadio To LastRadio
                IPList.Add(BaseIP & i.ToString)
            Next i

            Ping.Request(IPList)
            ' DoEvents keeps the form painting and lets completion events run while this loop
            ' waits for Done.
            Do While Ping.Done = False
                Application.DoEvents()
            Loop
            Add("Pings done" & vbCrLf)
        Catch ex As Exception
            MsgBox("EXCEPTION - Ping Request " & ex.ToString & vbCrLf)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Pings telephone adapter number Index (0 the line unit, 1 the phone unit) and logs whether
    ''' it answered.
    ''' </summary>
    Public Shared Sub ListenToTCPIPAddress(ByVal Index As Integer)
        ' Index 1 gives octet 12. The ping is synchronous and blocks the caller for up to 500 ms.
        Dim IP As String = My.Settings.Default.BaseIP & (11 + Index).ToString
        If My.Computer.Network.Ping(IP, 500) Then
            TUtilZipLine24.Log.Add(IP & " answered" & vbCrLf)
        Else
            TUtilZipLine24.Log.Add(IP & " did not answer" & vbCrLf)
        End If
    End Sub
#Region " This screen Add output "
    ''' <summary>
    ''' Lets Add call itself again on the form's thread through Invoke when it is reached from
    ''' another thread.
    ''' </summary>
    Public Delegate Sub AddCallback(ByVal [text] As String)
    Public Sub Add(ByVal Text As String)
        If RichTextBox1.InvokeRequired Then

            Dim d As New AddCallback(AddressOf Add)
            Me.Invoke(d, New Object() {Text})
        Else
            RichTextBox1.Focus()
            RichTextBox1.AppendText(Text)
            ' Update repaints at once, because the scan loop holds the UI thread between DoEvents
            ' calls.
            RichTextBox1.Update()
        End If
    End Sub
#End Region

#Region "networkselect"
    ''' <summary>
    ''' Handles both station 11 boxes, so a click on either refreshes the telephone and radio fields
    ''' together, and an unchecked box shows "-".
    ''' </summary>
    Private Sub TRG11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles T11.Click, R11.Click
        ClearInfo()
        If T11.Checked Then
            GetTelInfo(My.Settings.Default.BaseIP & "11")
        Else
            NoTelInfo()
        End If
        If R11.Checked Then
            GetRadioInfo(My.Settings.Default.BaseIP & "111")
        Else
            NoRadioInfo()

        End If
    End Sub


    ''' <summary>
    ''' Same as station 11, for octets 12 and 112.
    ''' </summary>
    Private Sub TRG12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles T12.Click, R12.Click
        ClearInfo()
        If T12.Checked Then
            GetTelInfo(My.Settings.Default.BaseIP & "12")
        Else
            NoTelInfo()
        End If
        If R12.Checked Then
            GetRadioInfo(My.Settings.Default.BaseIP & "112")
        Else
            NoRadioInfo()

        End If
    End Sub

#End Region

#Region " Clear Info, Checks"

    ''' <summary>
    ''' Update forces the dashes to paint before the blocking work that usually follows.
    ''' </summary>
    Private Sub ClearInfo()
        Phone.Text = "-"
        GroupID.Text = "-"
        Channel.Text = "-"
        Me.Update()
    End Sub
    Private Sub ClearBoxes()
        T11.Checked = False
        R11.Checked = False
        T12.Checked = False
        R12.Checked = False
    End Sub
#End Region

#Region " Device Info"
    ''' <summary>
    ''' Station is the last two characters of the address, so base &amp; "11" gives "11" and shows
    ''' "Line", and any other station shows "Phone". The unit is pinged again here instead of using
    ''' the scan result.
    ''' </summary>
    Private Sub GetTelInfo(ByVal IP As Object)
        Dim station As String = Nothing
        station = IP.substring(IP.length - 2)

        Try
            If My.Computer.Network.Ping(IP, 500) Then
                Me.Cursor = Cursors.WaitCursor
                If station = "11" Then
                    Phone.Text = "Line"
                Else
                    Phone.Text = "Phone"
                End If
                Me.Update()
                Me.Cursor = Cursors.Default
            Else
                MsgBox("Tel " & station & vbCrLf & " Not Available")
            End If
        Catch ex As Exception
            MsgBox("Tel " & station & " info unavilable")
        End Try
        Me.Update()
    End Sub

    ''' <summary>
    ''' For base &amp; "111" the station text is "11". GroupID and Channel come from the Radio
    ''' object after a login, and only when the unit answers a 500 ms ping.
    ''' </summary>
    Private Sub GetRadioInfo(ByVal IP As Object)
        Dim station As String = Nothing
        Try
            station = IP.substring(IP.length - 2)

            If My.Computer.Network.Ping(IP, 500) Then
                Me.Cursor = Cursors.WaitCursor
                Radio.Login(IP, "<device-password>")
                Me.Update()
                GroupID.Text = Radio(IP)
                Me.Update()
                Channel.Text = Radio.Channel24(IP)
                Me.Cursor = Cursors.Default
            Else
                MsgBox("Radio " & station & " Not Available" & vbCrLf)
                ' Leaving here skips the final Update, and the fields keep the dashes set by
                ' ClearInfo.
                Exit Sub
            End If
            Me.Update()
        Catch ex As Exception
            MsgBox("Radio " & station & " info unavailable")
        End Try
    End Sub

    Private Sub NoTelInfo()
        Phone.Text = "-"
    End Sub
    Private Sub NoRadioInfo()
        GroupID.Text = "-"
        Channel.Text = "-"
    End Sub

#End Region

#Region "Clipcomm class"

    ''' <summary>
    ''' Shares one WebClient across all getters. Each getter sets the credentials, downloads a page
    ''' from port 1001 at BaseIP joined with device, finds a marker with InStr, and takes a
    ''' fixed-length slice with Mid.
    ''' </summary>
    Public Class Clipcomm

        Private client As New System.Net.WebClient()

        ''' <summary>
        ''' Device is the last octet, appended to the BaseIP setting. Returns the 2 characters 56 past
        ''' "IPAddr_d".
        ''' </summary>
        Default Property IPAddr_d(ByVal device) As Object
            Get
                ' InStr is 1-based. If the marker sits at position 1000, the slice is characters
                ' 1056 and 1057. A missing marker gives 0, so the slice comes from near the page
                ' start.
                client.Credentials = New System.Net.NetworkCredential("admin", "<device-password>")
                Dim addrPart As String
                Dim FindLen As Integer = 56
                Dim cplen As Integer = 2
                Dim data As String = client.DownloadString("http://" + My.Settings.Default.BaseIP + device + ":1001/configuration_network.html")
                Dim location As Integer = InStr(data, "IPAddr_d", CompareMethod.Text)
                addrPart = Mid(data, location + FindLen, cplen)
                Return addrPart
            End Get
            Set(ByVal value)
                ' Setters here and below only show a message and change nothing on the device.
                MsgBox("Set IPAddress_d - Not Implemented")
            End Set
        End Property

        ''' <summary>
        ''' Takes 7 characters, starting 20 past "natEnabled". Exactly "checked" returns "No", and
        ''' any other text returns "Yes".
        ''' </summary>
        Property HubEnabled(ByVal device) As Object
            Get
                client.Credentials = New System.Net.NetworkCredential("admin", "<device-password>")
                Dim data As String = client.DownloadString("http://" + My.Settings.Default.BaseIP + device + ":1001/configuration_network.html")
                Dim natState As String
                Dim FindLen As Integer = 20
                Dim cplen As Integer = 7
                Dim location As Integer = InStr(data, "natEnabled", CompareMethod.Text)
                natState = Mid(data, location + FindLen, cplen)
                If natState = "checked" Then
                    Return "No"
                Else
                    Return "Yes"
                End If
            End Get
            Set(ByVal value)
                MsgBox("Set Enable NAT - Not Implemented")
            End Set
        End Property

        ''' <summary>
        ''' Takes 1 character, 9 past "width=70&gt;". "9" returns "Yes", and anything else returns
        ''' "No".
        ''' </summary>
        Property Fnum(ByVal device) As Object
            Get
                client.Credentials = New System.Net.NetworkCredential("admin", "<device-password>")
                Dim fnumOn As String
                Dim FindLen As Integer = 9
                Dim cplen As Integer = 1
                Dim data As String = client.DownloadString("http://" + My.Settings.Default.BaseIP + device + ":1001/configuration_etc.html")
                Dim location As Integer = InStr(data, "width=70>", CompareMethod.Text)
                fnumOn = Mid(data, location + FindLen, cplen)
                If fnumOn = "9" Then
                    Return "Yes"
                Else
                    Return "No"
                End If
            End Get
            Set(ByVal value)
                MsgBox("Set Fnum - Not Implemented")
            End Set
        End Property

        ''' <summary>
        ''' Takes 1 character, 28 past the enableRegister name attribute. "1" returns "Yes", and
        ''' anything else returns "No".
        ''' </summary>
        Property EnableRegister(ByVal device) As Object
            Get
                client.Credentials = New System.Net.NetworkCredential("admin", "<device-password>")
                Dim reg As String
                Dim FindLen As Integer = 28
                Dim cplen As Integer = 1
                Dim data As String = client.DownloadString("http://" + My.Settings.Default.BaseIP + device + ":1001/configuration_sip.html")
                Dim location As Integer = InStr(data, "name=""enableRegister""", CompareMethod.Text)
                reg = Mid(data, location + FindLen, cplen)
                If reg = "1" Then
                    Return "Yes"
                Else
                    Return "No"
                End If
            End Get
            Set(ByVal value)
                MsgBox("Set EnableRegister - Not Implemented")
            End Set
        End Property

        ''' <summary>
        ''' Takes 1 character, 37 past the useFax name attribute. "0" returns "Modem", and anything
        ''' else returns "Voice/Fax".
        ''' </summary>
        Property FaxOn(ByVal device) As Object
            Get
                client.Credentials = New System.Net.NetworkCredential("admin", "<device-password>")
                Dim fax As String
                Dim FindLen As Integer = 37
                Dim cplen As Integer = 1
                Dim data As String = client.DownloadString("http://" + My.Settings.Default.BaseIP + device + ":1001/configuration_sip.html")
                Dim location As Integer = InStr(data, "name=""useFax""", CompareMethod.Text)
                fax = Mid(data, location + FindLen, cplen)
                If fax = "0" Then
                    Return "Modem"
                Else
                    Return "Voice/Fax"
                End If
            End Get
            Set(ByVal value)
                MsgBox("Set FaxOn - Not Implemented")
            End Set
        End Property

    End Class

#End Region

End Class
