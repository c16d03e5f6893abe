' Drives a device through its web forms and reads its status pages over HTTP with WebClient. The
' outer class reaches a device either by a full address or by a suffix appended to the configured
' base address. It posts form fields to change settings and sends reset, restore and reboot
' requests, and after reset and reboot it blocks, pinging, until the device answers again. Each
' operation writes '>' and '<' bracketed entries and raw reply pages to TUtilZipLine24.Log. The
' nested classes open no connection: they take a page already fetched by a Get...Reply function
' and cut fixed-width fields out of it by keyword and character offset, so they depend on the
' exact layout of those pages.
Imports System.Net
Imports System.Collections.Specialized
Imports System.Text
Imports System.Text.RegularExpressions

Public Class TCompexZipLine

    ''' <summary>
    ''' Fixed address read from settings; the IP probe and Upload use it, while most other members
    ''' take an address or suffix as an argument.
    ''' </summary>
    Private ReadOnly DefaultIP As String = My.Settings.Default.CompexIP
    ''' <summary>
    ''' BaseIP is joined to the suffix by plain concatenation, so the setting must already end with
    ''' the separator; a base ending in a dot gives an address ending in .111 here and .112 below.
    ''' </summary>
    Private ReadOnly LineIP As String = My.Settings.Default.BaseIP & "111"
    Private ReadOnly PhoneIP As String = My.Settings.Default.BaseIP & "112"
    Private Const Subnet As String = "255.255.255.0"
    ''' <summary>
    ''' Shared decoder used to turn reply byte arrays from UploadValues into text for the log;
    ''' Upload decodes as ASCII instead.
    ''' </summary>
    Dim utf As New System.Text.UTF8Encoding

    ''' <summary>
    ''' Walks the input one character at a time (Mid is 1-based, hence 1 To Len) and keeps each
    ''' character IsNumeric accepts, so "  5832 pkts" yields "5832". An empty input skips the loop
    ''' and returns "". The statistics parsers call this to strip labels and padding from their
    ''' fixed-width windows.
    ''' </summary>
    Public Function NumFromString(ByVal inStr)
    Dim OutStr As String = ""
    Dim i As Integer

    For i = 1 To Len(inStr)
        If IsNumeric(Mid(inStr, i, 1)) Then
            OutStr = OutStr & Mid(inStr, i, 1)
        End If
    Next
    NumFromString = OutStr

    End Function

    ''' <summary>
    ''' Spins on the clock until sec seconds have passed, calling Application.DoEvents on each pass
    ''' so the UI keeps handling messages. The caller is blocked for the whole period, and handlers
    ''' queued during it can run before it returns.
    ''' </summary>
    Private Sub Wait(ByVal sec)
        Dim time0 As Date = Now()
        Dim time1 As Date = time0.AddSeconds(sec)

        Do While Now() < time1
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Pings the default, line and phone addresses in turn, each with a 100 ms timeout, and counts
    ''' how many answer. It returns an address only when exactly one answered. For example, if the
    ''' default and line addresses both reply, the count is 2 and the result is "0", the same as
    ''' when none reply. The setter stores nothing.
    ''' </summary>
    Public Property IP
        Get
            ' Each answering ping overwrites this, so it names the single responder only when the
            ' count ends at 1, which is the only case in which it is returned.
            Dim ReturnIP As String = 0
            Dim Counter As Integer = 0

            If My.Computer.Network.Ping(DefaultIP, 100) Then
                ReturnIP = DefaultIP
                TUtilZipLine24.Log.Add("Default IP Returned" & vbCrLf)
                Counter = Counter + 1
            Else
                TUtilZipLine24.Log.Add("Default IP Timed Out." & vbCrLf)
            End If

            If My.Computer.Network.Ping(LineIP, 100) Then
                ReturnIP = LineIP
                TUtilZipLine24.Log.Add("Line IP Returned" & vbCrLf)
                Counter = Counter + 1
            Else
                TUtilZipLine24.Log.Add("Line IP Timed Out." & vbCrLf)
            End If

            If My.Computer.Network.Ping(PhoneIP, 100) Then
                ReturnIP = PhoneIP
                TUtilZipLine24.Log.Add("Phone IP Returned" & vbCrLf)
                Counter = Counter + 1
            Else
                TUtilZipLine24.Log.Add("Phone IP Timed Out." & vbCrLf)
            End If

            ' The count is logged before the decision so the log shows why "0" came back.
            TUtilZipLine24.Log.Add("IPCount is " & Counter.ToString & vbCrLf)

            If Counter = 1 Then
                TUtilZipLine24.Log.Add(ReturnIP & " returned" & vbCrLf)
                Return ReturnIP
            Else
                TUtilZipLine24.Log.Add("0 returned" & vbCrLf)
                Return ("0")
            End If
        End Get
        Set(ByVal value)

        End Set
    End Property




    ''' <summary>
    ''' Posts the USERNAME, PASSWORD and submit fields to /form/login at the given address and logs
    ''' the reply page. Nothing is returned; success or failure shows only in the log. Reset and
    ''' Upload note that they reuse the same credentials and do not call this first.
    ''' </summary>
    Public Sub Login(ByVal IP, ByVal Pass)
        Dim PageKey As String
        Dim wClient As WebClient
        Dim PostValues As NameValueCollection
        Dim Username As String
        Dim MethodPost As String
        Dim WebpageString As String = "System/Login"

        Username = "admin"

        wClient = New WebClient()
        PostValues = New NameValueCollection()


        ' Entry marker; the matching '<' marker is written on both the success and error paths.
        TUtilZipLine24.Log.Add(">" + WebpageString + IP + vbCrLf)
        Try

            PageKey = "/form/login"
            MethodPost = "post"
            PostValues.Clear()
            PostValues.Add("USERNAME", Username)
            PostValues.Add("PASSWORD", Pass)
            PostValues.Add("submit", "LOGIN !")

            ' UploadValues sends the collection as a form-encoded POST and throws on a transport
            ' or HTTP error status, which lands in the Catch below.
            Dim responseArray As Byte() = wClient.UploadValues("http://" + IP + PageKey, MethodPost, PostValues)
            TUtilZipLine24.Log.Add(utf.GetString(responseArray))
            
        Catch ex As Exception
            ' The client is disposed and the closing marker logged inside the Catch because Exit
            ' Sub skips the Dispose after the Try block.
            TUtilZipLine24.Log.Add(WebpageString + " Error: " + ex.Message + vbCrLf)
            wClient.Dispose()
            TUtilZipLine24.Log.Add("<" + WebpageString)
            Exit Sub
        End Try

        wClient.Dispose()
        TUtilZipLine24.Log.Add("<" + WebpageString + vbCrLf)

    End Sub

    ''' <summary>
    ''' Posts a single RESET field to /form/setting, then blocks until the same address answers a
    ''' ping. The wait loop has no upper bound, so the call returns only once the device replies, or
    ''' once Ping throws and that exception is caught and logged.
    ''' </summary>
    Public Sub Reset(ByVal IPAddress)
        Dim WebClient As WebClient = New WebClient()
        Dim PostValues As NameValueCollection = New NameValueCollection()

        TUtilZipLine24.Log.Add("> Reset" + vbCrLf)

        Try
            'Uses same username/password so don't need to login.
            PostValues.Clear()
            PostValues.Add("RESET", "Reset")

            ' The reply page is logged as text; an HTTP error goes to the Catch, which disposes
            ' the client and exits before any waiting.
            Dim responseArray As Byte() = WebClient.UploadValues("http://" + IPAddress + "/form/setting", "post", PostValues)

            TUtilZipLine24.Log.Add(utf.GetString(responseArray))

        Catch ex As Exception
            TUtilZipLine24.Log.Add("Reset Error: " + ex.Message + vbCrLf)
            WebClient.Dispose()
            TUtilZipLine24.Log.Add("< Reset" + vbCrLf)
            Exit Sub
        End Try
        WebClient.Dispose()

        Try
            ' Timestamps before and after the wait put the outage length in the log.
            TUtilZipLine24.Log.Add(Now)
            ' The fixed 2-second pause comes before the first ping, so a reply sent in the moment
            ' before the device goes down is less likely to end the wait early.
            Wait(2)
            ' Each pass costs up to 500 ms of ping timeout plus a 1-second Wait, and logs one dot,
            ' so the dot count roughly tracks seconds offline.
            Do While Not My.Computer.Network.Ping(IPAddress, 500)
                Wait(1)
                TUtilZipLine24.Log.Add(".")
            Loop
            TUtilZipLine24.Log.Add(Now() & vbCrLf)
        Catch ex As Exception
            TUtilZipLine24.Log.Add(ex.Message & vbCrLf)
        End Try

        TUtilZipLine24.Log.Add("< Reset" + vbCrLf)

    End Sub

    ''' <summary>
    ''' Uploads a local file to /form/restore at the fixed default address, not at IPAddress.
    ''' IPAddress only names the file: the literal path prefix is joined with IPAddress and ".cfg",
    ''' so "112" selects the file named 112.cfg. Nothing is sent unless the default address answers
    ''' a 500 ms ping first.
    ''' </summary>
    Public Sub Upload(ByVal RadioIP, ByVal IPAddress)
        Dim WebClient As WebClient = New WebClient()
        Dim PostValues As NameValueCollection = New NameValueCollection()

        TUtilZipLine24.Log.Add("> UploadConfig" + vbCrLf)

        Try

            If My.Computer.Network.Ping(DefaultIP, 500) = True Then
                'Uses same username/password so don't need to login.
                PostValues.Clear()
                PostValues.Add("RESTORE", "Restore")

                ' UploadFile posts the file's contents as a multipart body to the given URL.
                Dim responseArray As Byte() = WebClient.UploadFile("http://" + DefaultIP + "/form/restore", "post", "C:\\" + IPAddress + ".cfg")
                ' This reply is decoded as ASCII, unlike the UTF-8 decoding the other operations
                ' use.
                TUtilZipLine24.Log.Add(System.Text.Encoding.ASCII.GetString(responseArray) + vbCrLf)
            Else
                TUtilZipLine24.Log.Add("Ping not returned" & vbCrLf)
            End If

        Catch ex As Exception
            ' Any failure, including a missing local file, is only logged; the client is disposed
            ' after the Try either way because this Catch does not exit.
            TUtilZipLine24.Log.Add(ex.Message + vbCrLf)
        End Try

        WebClient.Dispose()
        TUtilZipLine24.Log.Add("< UploadConfig" + vbCrLf)

    End Sub

    ''' <summary>
    ''' Sends the reboot to OldIP but waits for NewIP to answer, so a caller can reboot a device
    ''' whose address changes as it restarts. The call blocks at least 15 seconds (10 before the
    ''' first ping and 5 after the first reply), plus 1.5 seconds or more per unanswered ping. As in
    ''' Reset, the ping loop has no bound.
    ''' </summary>
    Public Sub Reboot(ByVal OldIP, ByVal NewIP)
        Dim WebClient As WebClient = New WebClient()
        Dim PostValues As NameValueCollection = New NameValueCollection()

        TUtilZipLine24.Log.Add("> Reboot" + vbCrLf)

        Try
            PostValues.Clear()
            ' The form carries a single field posted under an empty name, with "Reboot" as its
            ' value.
            PostValues.Add("", "Reboot")

            ' A failed POST logs, disposes and exits, so no waiting happens after an error.
            Dim responseArray As Byte() = WebClient.UploadValues("http://" + OldIP + "/form/reboot", "post", PostValues)
            TUtilZipLine24.Log.Add(utf.GetString(responseArray))
        Catch ex As Exception
            TUtilZipLine24.Log.Add("Reboot Error: " & ex.Message & vbCrLf)
            WebClient.Dispose()
            TUtilZipLine24.Log.Add("< Reboot" + vbCrLf)
            Exit Sub
        End Try

        WebClient.Dispose()

        Try
            TUtilZipLine24.Log.Add(Now)
            ' The longer initial pause here lets the device drop off the network before polling
            ' starts.
            Wait(10)
            Do While Not My.Computer.Network.Ping(NewIP, 500)
                Wait(1)
                TUtilZipLine24.Log.Add(".")
            Loop
            TUtilZipLine24.Log.Add(Now() & vbCrLf)
        Catch ex As Exception
            TUtilZipLine24.Log.Add(ex.Message & vbCrLf)
        End Try

        ' The extra 5 seconds also run when the ping loop ended by an exception, since that Catch
        ' does not exit.
        Wait(5)
        TUtilZipLine24.Log.Add("< Reboot" + vbCrLf)

    End Sub

    ''' <summary>
    ''' Default indexed property keyed by address. The getter scrapes the value shown after the
    ''' "ESSID" label on /form/sysinfo. Download errors and failed searches are not caught here and
    ''' reach the caller.
    ''' </summary>
    Default Public Property ESSID(ByVal IPAddress)

        Get
            Dim Start As Integer
            Dim Finish As Integer
            Dim Keyword As String
            Dim IPStatisticsAnswer As String
            Dim ESSIDText As String = ""
            Dim wClient As WebClient = New WebClient()

            IPStatisticsAnswer = wClient.DownloadString("http://" + IPAddress + "/form/sysinfo")
            Keyword = "ESSID"
            ' Text comparison makes the label and marker searches case-insensitive.
            Finish = InStr(IPStatisticsAnswer, Keyword, CompareMethod.Text)
            Keyword = "E9E9FE"
            ' The hex marker is searched for only after the label, and the value is taken from the
            ' first '>' after it. This ties the parse to how that page formats the value's cell.
            Finish = InStr(Finish, IPStatisticsAnswer, Keyword, CompareMethod.Text)
            Keyword = ">"
            Start = InStr(Finish, IPStatisticsAnswer, Keyword, CompareMethod.Text)
            Keyword = "<"
            ' Finish is the first '<' after that '>', which closes the value.
            Finish = InStr(Start, IPStatisticsAnswer, Keyword, CompareMethod.Text)
            ' Start points at the '>' itself, so the slice includes it. With '>' at 10 and '<' at
            ' 13, Mid(page, 10, 3) gives ">AB", and the next line strips it to "AB".
            ESSIDText = Mid(IPStatisticsAnswer, Start, Finish - Start)
            ' Drops every run of characters that are neither word characters nor hyphens, which
            ' removes the leading '>' as well as any spaces or entity punctuation; a value
            ' containing other symbols loses them here too.
            ESSIDText = System.Text.RegularExpressions.Regex.Replace(ESSIDText, "([^\w\d-])+", "")
            wClient.Dispose()
            Return ESSIDText
        End Get

        Set(ByVal value)
            ' The setter posts one ESSID field to /form/wlanBasicApply and logs the reply page. It
            ' does the same thing as PostField but inlines it with its own log labels.
            Dim PageKey As String
            Dim wClient As WebClient = New WebClient()
            Dim PostValues As NameValueCollection = New NameValueCollection()
            Dim MethodPost As String
            Dim WebPageString As String = "WLAN/Basic/APConfig"

            TUtilZipLine24.Log.Add(">" + WebPageString)

            Try

                PageKey = "/form/wlanBasicApply"
                MethodPost = "post"
                PostValues.Clear()
                PostValues.Add("ESSID", value)

                Dim ResponseArray As Byte() = wClient.UploadValues("http://" + IPAddress + PageKey, MethodPost, PostValues)
                ' The client is disposed on the success path right here, and in the Catch on
                ' failure, so there is no shared Dispose after the block.
                wClient.Dispose()
                TUtilZipLine24.Log.Add(utf.GetString(ResponseArray))
            Catch ex As Exception
                TUtilZipLine24.Log.Add(WebPageString + " Error: " + ex.Message)
                wClient.Dispose()
                TUtilZipLine24.Log.Add("<" + WebPageString)
                Exit Property
            End Try
            TUtilZipLine24.Log.Add("<" + WebPageString)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns 0 and never reads the device; only the setter reaches it, posting
    ''' PASSWORD to /form/password through PostField.
    ''' </summary>
    Public Property Password(ByVal IPAddress)


        Get
            Return (0)
        End Get

        Set(ByVal value)
            PostField(IPAddress, "/form/password", "PASSWORD", value)
        End Set
    End Property

    ''' <summary>
    ''' Posts one field to a form of the radio at IPAddress and logs the reply page, as the ESSID
    ''' setter posts the ESSID.
    ''' </summary>
    Private Sub PostField(ByVal IPAddress, ByVal PageKey, ByVal Name, ByVal value)
        Dim wClient As WebClient = New WebClient()
        Dim PostValues As NameValueCollection = New NameValueCollection()

        ' The log label combines the field name and address so concurrent edits of different
        ' fields can be told apart in the log.
        TUtilZipLine24.Log.Add(">" + Name + " " + IPAddress + vbCrLf)
        Try
            PostValues.Add(Name, value)
            TUtilZipLine24.Log.Add(utf.GetString(wClient.UploadValues("http://" + IPAddress + PageKey, "post", PostValues)))
        Catch ex As Exception
            ' Unlike Login, this Catch does not exit, so the Dispose and closing marker below run
            ' on both paths.
            TUtilZipLine24.Log.Add(Name + " Error: " + ex.Message + vbCrLf)
        End Try
        wClient.Dispose()
        TUtilZipLine24.Log.Add("<" + Name + vbCrLf)
    End Sub

    ''' <summary>
    ''' The getter reads the "Channel" label on /form/sysinfo of a full address, takes the 3
    ''' characters starting 66 past the label, and maps them to a letter. If the label is missing,
    ''' InStr returns 0 and the window is read 66 characters from the page start. The setter posts a
    ''' CHANNEL field to /form/wlanBasicApply.
    ''' </summary>
    Public Property Channel24(ByVal device)
        Get
            Dim wClient As WebClient = New WebClient()
            Dim IPStatisticsAnswer As String = wClient.DownloadString("http://" + device + "/form/sysinfo")
            Dim Keyword As String
            Dim Length As Integer
            Dim Range As Integer
            Dim Start As Integer
            Dim TempString As String
            wClient.Dispose()
            Keyword = "Channel"
            Range = 66
            Length = 3

            Start = InStr(IPStatisticsAnswer, Keyword, CompareMethod.Text)
            TempString = Mid(IPStatisticsAnswer, Start + Range, Length)

            ' Containment tests run in this order because "11" also contains "1": "11 " gives C, "
            ' 6 " gives B and "1  " gives A. Reordering them would map 11 to A.
            If TempString.Contains("11") Then
                Return ("C")
            ElseIf TempString.Contains("6") Then
                Return ("B")
            ElseIf TempString.Contains("1") Then
                Return ("A")
            Else
                Return ("N/A")
            End If

        End Get

        Set(ByVal value)
            PostField(device, "/form/wlanBasicApply", "CHANNEL", value)
        End Set
    End Property

    ''' <summary>
    ''' Same scrape as Channel24, but device is a suffix: the host is BaseIP, then "1", then device,
    ''' so "12" addresses .112. The window must equal one of three exact 3-character values, so
    ''' padding or a shorter number yields "N/A".
    ''' </summary>
    Public Property Channel58(ByVal device)
        Get
            Dim wClient As WebClient = New WebClient()
            Dim IPStatisticsAnswer As String = wClient.DownloadString("http://" + My.Settings.Default.BaseIP + "1" + device + "/form/sysinfo")
            Dim Keyword As String
            Dim Length As Integer
            Dim Range As Integer
            Dim Start As Integer
            Dim TempString As String
            wClient.Dispose()
            Keyword = "Channel"
            Range = 66
            Length = 3

            Start = InStr(IPStatisticsAnswer, Keyword, CompareMethod.Text)
            TempString = Mid(IPStatisticsAnswer, Start + Range, Length)

            If TempString = "149" Then
                Return ("A")
            ElseIf TempString = "157" Then
                Return ("B")
            ElseIf TempString = "165" Then
                Return ("C")
            Else
                Return ("N/A")
            End If
        End Get

        Set(ByVal value)
            MsgBox("Set Channel - Not Implemented")

        End Set
    End Property

    ''' <summary>
    ''' Fetches /form/sysinfo from BaseIP, then "1", then the suffix, so "12" reaches the .112 host.
    ''' On any error it logs and returns "", and the ClientInfoFromReply parsers then produce ""
    ''' from that, since Mid past the end of a string returns "".
    ''' </summary>
    Public Function GetClientInfoReply(ByVal IP) As String
        Dim WebPageString As String = "Client Info"
        Dim PageKey As String
        Dim PostValues As NameValueCollection = New NameValueCollection()
        Dim WebClient As WebClient = New WebClient()

        Dim Answer As String

        Try

            PageKey = "/form/sysinfo"
            Answer = WebClient.DownloadString("http://" + My.Settings.Default.BaseIP + "1" + IP + PageKey)
            WebClient.Dispose()
            GetClientInfoReply = Answer
        Catch ex As Exception
            TUtilZipLine24.Log.Add(WebPageString + " Error: " + ex.Message + vbCrLf)
            WebClient.Dispose()
            TUtilZipLine24.Log.Add("<Button1_Click" + vbCrLf)
            Return ("")
        End Try
    End Function



    ''' <summary>
    ''' Fetches /en/wlan/bssinfo.asp from the same suffix-built address for
    ''' ClientStatisticsFromReply; errors are logged and return "".
    ''' </summary>
    Public Function GetClientStatisticsReply(ByVal IP) As String
        Dim WebPageString As String = "Client Statistics"
        Dim PageKey As String
        Dim PostValues As NameValueCollection = New NameValueCollection()
        Dim WebClient As WebClient = New WebClient()

        Dim Answer As String

        Try

            PageKey = "/en/wlan/bssinfo.asp"
            Answer = WebClient.DownloadString("http://" + My.Settings.Default.BaseIP + "1" + IP + PageKey)
            WebClient.Dispose()
            GetClientStatisticsReply = Answer
        Catch ex As Exception
            TUtilZipLine24.Log.Add(WebPageString + " Error: " + ex.Message + vbCrLf)
            TUtilZipLine24.Log.Add("<Button1_Click" + vbCrLf)
            Return ("")
        End Try
    End Function

    ''' <summary>
    ''' Stateless parser for a sysinfo page. Each getter finds its label and returns a fixed-width
    ''' window starting the label's length plus 47 characters past the label's first character. The
    ''' private fields are scratch space shared by all getters and overwritten on every call.
    ''' Setters store nothing.
    ''' </summary>
    Public Class ClientInfoFromReply

        Private answer As String
        Private length As Integer
        Private position As Integer
        Private offset As Integer
        Private keystring As String

        ''' <summary>
        ''' The label is 16 characters, so the offset is 63: a label at position 100 gives Mid(page,
        ''' 163, 30). A missing label makes InStr return 0, and the window is then read 63
        ''' characters into the page.
        ''' </summary>
        Public Property UpTime(ByVal infostring) As String
            Get
                keystring = "System Up Time :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' The label is 21 characters, so the window begins 68 past the label start.
        ''' </summary>
        Public Property BIOS(ByVal infostring) As String
            Get
                keystring = "BIOS/Loader Version :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Firmware(ByVal infostring) As String
            Get
                keystring = "Firmware Version :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' Same label and window as MgtMAC, but trimmed; GetMAC relies on this value.
        ''' </summary>
        Public Property WirelessMAC(ByVal infostring) As String
            Get
                keystring = "Hardware Address :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                answer = answer.Trim
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' The window is narrower, 22 characters, and is returned untrimmed, so trailing padding
        ''' stays.
        ''' </summary>
        Public Property GroupID(ByVal infostring) As String
            Get
                keystring = "WLAN Name (ESSID):"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 22
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Frequency(ByVal infostring) As String
            Get
                keystring = "Operating Frequency :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 24
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Channel(ByVal infostring) As String
            Get
                keystring = "Operating Channel :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 20
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Security(ByVal infostring) As String
            Get
                keystring = "Security Mode :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 20
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' Uses a shorter fixed gap: 5 label characters plus 41 puts the 2-character window 46 past
        ''' the label start.
        ''' </summary>
        Public Property RSSI(ByVal infostring) As String
            Get
                keystring = "RSSI:"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 41
                length = 2
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' Reads the first "Hardware Address :" on the page, the same window as WirelessMAC but
        ''' untrimmed.
        ''' </summary>
        Public Property MgtMAC(ByVal infostring) As String
            Get
                keystring = "Hardware Address :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' The label "IP Address :" is 12 characters, so the 26-character window starts 59 past it.
        ''' </summary>
        Public Property IPAddress(ByVal infostring) As String
            Get
                keystring = "IP Address :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 26
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property IPMask(ByVal infostring) As String
            Get
                keystring = "Network Mask :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 26
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property DHCPServer(ByVal infostring) As String
            Get
                keystring = "DHCP Server :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 26
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property
    End Class

    ''' <summary>
    ''' Parser for the bssinfo page. Each getter finds a section heading ("Receive" or "Transmit"),
    ''' steps forward to the Nth "prompt&gt;" after it, reads the 10 characters that follow and
    ''' keeps only the digits. N runs from 1 for MSDU to 6 for Error. The result is a digit string,
    ''' which is empty if the window holds no digits.
    ''' </summary>
    Public Class ClientStatisticsFromReply

        Private answer As String
        Private length As Integer
        Private position As Integer
        Private offset As Integer
        Private keystring As String
        ''' <summary>
        ''' A full TCompexZipLine instance is created with each parser only so NumFromString can be
        ''' called on it.
        ''' </summary>
        Private radio As TCompexZipLine = New TCompexZipLine()
        Private i As Integer

        Default Public Property RxMSDU(ByVal infostring) As String
            Get
                keystring = "Receive"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                ' Each pass searches from one past the previous hit, so a loop of N lands on the
                ' Nth marker. With "Receive" at 200 and markers at 220, 260 and 300, N = 3 gives
                ' 300 and the window Mid(page, 307, 10).
                For i = 1 To 1
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                ' 7 is the length of "prompt>", so the window begins right after the marker.
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property RxData(ByVal infostring) As String
            Get
                keystring = "Receive"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 2
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property RxMulti(ByVal infostring) As String
            Get
                keystring = "Receive"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 3
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property RxMgt(ByVal infostring) As String
            Get
                keystring = "Receive"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 4
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property RxControl(ByVal infostring) As String
            Get
                keystring = "Receive"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 5
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property RxError(ByVal infostring) As String
            Get
                keystring = "Receive"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 6
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' Same walk as the Rx getters but anchored at "Transmit", so the first marker after that
        ''' heading gives the first transmit count.
        ''' </summary>
        Public Property TxMSDU(ByVal infostring) As String
            Get
                keystring = "Transmit"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 1
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property TxData(ByVal infostring) As String
            Get
                keystring = "Transmit"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 2
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property TxMulti(ByVal infostring) As String
            Get
                keystring = "Transmit"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 3
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property TxMgt(ByVal infostring) As String
            Get
                keystring = "Transmit"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 4
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property TxControl(ByVal infostring) As String
            Get
                keystring = "Transmit"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 5
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property TxError(ByVal infostring) As String
            Get
                keystring = "Transmit"
                position = InStr(infostring, keystring, CompareMethod.Text)
                keystring = "prompt>"
                For i = 1 To 6
                    position = InStr(position + 1, infostring, keystring, CompareMethod.Text)
                Next
                offset = 7
                length = 10
                answer = Mid(infostring, position + offset, length)
                answer = radio.NumFromString(answer)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

    End Class
    ''' <summary>
    ''' Parser for the station list page, where rows are found by the text STA"," followed by the
    ''' station number. The remaining getters repeat the ClientInfoFromReply label/offset parsing
    ''' unchanged.
    ''' </summary>
    Public Class APStatisticsFromReply

        Private answer As String
        Private length As Integer
        Private position As Integer
        Private offset As Integer
        Private keystring As String

        ''' <summary>
        ''' For station 3 the key is STA","3 (7 characters), so the 17-character window starts 10
        ''' past the key. The search matches a prefix, so it returns the first row whose text begins
        ''' with the key.
        ''' </summary>
        Default Public Property MAC(ByVal station, ByVal infostring) As String
            Get
                keystring = "STA"",""" + station.ToString
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 3
                length = 17
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        ''' <summary>
        ''' Same key as MAC, but the 2-character window starts 23 past the key's end, 30 past its
        ''' start for station 3.
        ''' </summary>
        Public Property SS(ByVal station, ByVal infostring) As String
            Get
                keystring = "STA"",""" + station.ToString
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 23
                length = 2
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property


        Public Property BIOS(ByVal infostring) As String
            Get
                keystring = "BIOS/Loader Version :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Firmware(ByVal infostring) As String
            Get
                keystring = "Firmware Version :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property WirelessMAC(ByVal infostring) As String
            Get
                keystring = "Hardware Address :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                answer = answer.Trim
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property GroupID(ByVal infostring) As String
            Get
                keystring = "WLAN Name (ESSID):"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 22
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Frequency(ByVal infostring) As String
            Get
                keystring = "Operating Frequency :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 24
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Channel(ByVal infostring) As String
            Get
                keystring = "Operating Channel :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 20
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property Security(ByVal infostring) As String
            Get
                keystring = "Security Mode :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 20
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property RSSI(ByVal infostring) As String
            Get
                keystring = "RSSI:"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 41
                length = 2
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property MgtMAC(ByVal infostring) As String
            Get
                keystring = "Hardware Address :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 30
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property IPAddress(ByVal infostring) As String
            Get
                keystring = "IP Address :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 26
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property IPMask(ByVal infostring) As String
            Get
                keystring = "Network Mask :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 26
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property DHCPServer(ByVal infostring) As String
            Get
                keystring = "DHCP Server :"
                position = InStr(infostring, keystring, CompareMethod.Text)
                offset = Len(keystring) + 47
                length = 26
                answer = Mid(infostring, position + offset, length)
                Return (answer)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

    End Class

    ''' <summary>
    ''' For each suffix from 12 to 30 whose TRadioSignalTable ping entry is marked returned, it
    ''' fetches that host's sysinfo page, takes the trimmed WirelessMAC window, swaps '-' for ':'
    ''' (so "AA-BB" becomes "AA:BB") and stores the result in the matching Client entry. Other
    ''' entries are cleared to "". The ping table must be filled before this runs.
    ''' </summary>
    Public Sub GetMAC()

        Dim k As Integer
        Dim Information = New ClientInfoFromReply()
        Dim MAC As String

        For k = 12 To 30
            If TRadioSignalTable.Ping(k).Returned = True Then
                ' A failed fetch returns "", which parses to "" and is stored as an empty MAC
                ' rather than stopping the loop.
                MAC = GetClientInfoReply(k.ToString)
                MAC = Information.WirelessMAC(MAC)
                MAC = Trim(MAC)
                MAC = Replace(MAC, "-", ":")
                TRadioSignalTable.Client(k).MAC = MAC
                TUtilZipLine24.Log.Add(k.ToString & " MAC " & _
                                       TRadioSignalTable.Client(k).MAC & vbCrLf)
            Else
                TRadioSignalTable.Client(k).MAC = ""
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fetches /en/wlan/stalist.asp from the suffix-built address as input for
    ''' APStatisticsFromReply; errors are logged and return "".
    ''' </summary>
    Public Function GetAPStatisticsReply(ByVal IP) As String
        Dim WebPageString As String = "AP Statistics"
        Dim PageKey As String
        Dim PostValues As NameValueCollection = New NameValueCollection()
        Dim WebClient As WebClient = New WebClient()

        Dim Answer As String

        Try

            PageKey = "/en/wlan/stalist.asp"
            Answer = WebClient.DownloadString("http://" + My.Settings.Default.BaseIP + "1" + IP + PageKey)
            WebClient.Dispose()
            GetAPStatisticsReply = Answer
        Catch ex As Exception
            TUtilZipLine24.Log.Add(WebPageString + " Error: " + ex.Message + vbCrLf)
            WebClient.Dispose()
            TUtilZipLine24.Log.Add("<Button1_Click" + vbCrLf)
            Return ("")
        End Try
    End Function

End Class
