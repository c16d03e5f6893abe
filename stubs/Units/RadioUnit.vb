''' <summary>
''' A radio's web admin as TCompexZipLine reads it. Values on the sysinfo page stand 47 characters
''' after the end of their labels (the RSSI 41), as its parsers count.
''' </summary>
Public Class RadioUnit
    Inherits Unit

    ''' <summary>
    ''' The uploaded configuration file's settings, taken at the next reboot.
    ''' </summary>
    Private Restored As New Dictionary(Of String, String)

    Protected Overrides ReadOnly Property Port As Integer
        Get
            Return 80
        End Get
    End Property

    Protected Overrides Function BootAddress() As String
        Return If(Me("IP") = "", Setting("CompexIP"), Me("IP"))
    End Function

    Protected Overrides Sub Serve(ByVal Stream As NetworkStream)
        Dim Reader As New IO.StreamReader(Stream, Encoding.ASCII)
        Dim RequestLine As String = Reader.ReadLine()
        Dim Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim Line As String = Reader.ReadLine()
        While Line <> ""
            Headers(Line.Substring(0, Line.IndexOf(":"))) = Line.Substring(Line.IndexOf(":") + 1).Trim
            Line = Reader.ReadLine()
        End While
        If Headers.ContainsKey("Expect") Then Send(Stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
        Dim Body(If(Headers.ContainsKey("Content-Length"), CInt(Headers("Content-Length")), 0) - 1) As Char
        Dim Done As Integer = 0
        While Done < Body.Length
            Done += Reader.Read(Body, Done, Body.Length - Done)
        End While
        Dim Path As String = RequestLine.Split(" "c)(1)
        Say(Name & " < " & RequestLine & " " & New String(Body))
        Dim Form As Dictionary(Of String, String) = Fields(New String(Body))
        Dim Page As String = "<html><body>OK</body></html>"
        Dim AfterReply As Action = Nothing
        Select Case Path
            Case "/form/login"
                ' Login accepts any user name and never checks the password, even one set through
                ' /form/password, where a real radio's admin checks it before welcoming the user.
                Page = "<html><body>Welcome " & Form("USERNAME") & "</body></html>"
            Case "/form/sysinfo"
                Page = SystemInformation()
            Case "/en/wlan/stalist.asp"
                Page = StationList()
            Case "/form/wlanBasicApply"
                If Form.ContainsKey("ESSID") Then Me("ESSID") = Form("ESSID")
                If Form.ContainsKey("CHANNEL") Then Me("Channel") = Form("CHANNEL")
                Say(Name & ": ESSID " & Me("ESSID") & ", channel " & Me("Channel"))
            Case "/form/password"
                Me("Password") = Form("PASSWORD")
                Say(Name & ": password set to " & Me("Password"))
            Case "/form/restore"
                Dim Content As String = New String(Body)
                If Headers("Content-Type").Contains("boundary=") Then
                    Dim Boundary As String = Content.Substring(0, Content.IndexOf(vbCrLf))
                    Content = Content.Substring(Content.IndexOf(vbCrLf & vbCrLf) + 4)
                    Content = Content.Substring(0, Content.IndexOf(vbCrLf & Boundary))
                End If
                Restored = Fields(Content.Replace(vbCrLf, "&").Replace(vbLf, "&"))
                Say(Name & ": configuration file received, " & Restored.Count & " settings for the next boot")
            Case "/form/reboot"
                AfterReply = Sub() Restart(AddressOf TakeRestored)
            Case Else
                Send(Stream, "HTTP/1.0 404 Not Found" & vbCrLf & "Content-Length: 0" & vbCrLf & vbCrLf)
                Exit Sub
        End Select
        Send(Stream, "HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/html" & vbCrLf & "Content-Length: " & Page.Length & vbCrLf & vbCrLf & Page)
        Stream.Flush()
        If AfterReply IsNot Nothing Then
            Say(Name & ": rebooting")
            AfterReply()
        End If
    End Sub

    ''' <summary>
    ''' Name=value pairs joined by &amp;, as a form posts them.
    ''' </summary>
    Private Function Fields(ByVal Text As String) As Dictionary(Of String, String)
        Dim Result As New Dictionary(Of String, String)
        For Each Pair As String In Text.Split("&"c)
            If Pair.Contains("=") Then
                Result(Uri.UnescapeDataString(Pair.Substring(0, Pair.IndexOf("=")).Replace("+", " "))) = Uri.UnescapeDataString(Pair.Substring(Pair.IndexOf("=") + 1).Replace("+", " "))
            End If
        Next
        Return Result
    End Function

    Private Sub TakeRestored()
        For Each Pair As KeyValuePair(Of String, String) In Restored
            Me(Pair.Key) = Pair.Value
        Next
        Restored.Clear()
    End Sub

    Private Function Row(ByVal Label As String, ByVal Value As String, Optional ByVal Gap As Integer = 47) As String
        Return "<tr><td>" & Label & "</td><td bgcolor=""#E9E9FE"">".PadRight(Gap) & Value.PadRight(30) & "</td></tr>" & vbCrLf
    End Function

    Private Function SystemInformation() As String
        ' Uptime, loader and firmware versions, frequency, security mode, mask and DHCP state are
        ' fixed text here, so the uptime stays at ten minutes where a running radio's keeps
        ' growing; only MAC, ESSID, channel, address and RSSI come from this unit.
        Return "<html><body><table>" & vbCrLf &
            Row("System Up Time :", "0 day 00:10:00") &
            Row("BIOS/Loader Version :", "1.0") &
            Row("Firmware Version :", "2.17") &
            Row("Hardware Address :", Me("MAC")) &
            Row("WLAN Name (ESSID):", Me("ESSID")) &
            Row("Operating Frequency :", "2.4 GHz") &
            Row("Operating Channel :", Me("Channel").PadLeft(13)) &
            Row("Security Mode :", "WPA2") &
            Row("IP Address :", Address) &
            Row("Network Mask :", "255.255.255.0") &
            Row("DHCP Server :", "Disabled") &
            Row("RSSI:", Me("Signal"), 41) & "</table></body></html>"
    End Function

    ''' <summary>
    ''' The access point lists the phone radio while both are up with the same ESSID and channel,
    ''' with the signal it receives.
    ''' </summary>
    Private Function StationList() As String
        Dim Text As String = "<html><script>var stations = new Array(" & vbCrLf
        Dim Client As Unit = Find("Radio Phone")
        If Name = "Radio Line" AndAlso Client IsNot Nothing AndAlso Client.IsUp AndAlso
            Client("ESSID") = Me("ESSID") AndAlso Client("Channel") = Me("Channel") Then
            Text &= """STA"",""0"",""" & Client("MAC") & """,""" & Me("Signal") & """" & vbCrLf
        End If
        Return Text & ");</script></html>"
    End Function
End Class
