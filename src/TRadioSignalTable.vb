' Shows a window with two one-row tables of readings for numbered devices, filled from pings and
' from reply strings fetched through the shared Radio object. Loading builds the column headings,
' the AP and Client rows and the Ping entries. Scan pings, enables the rows whose device answered
' and then clicks Update, which pings again and fills SS, RSSI and Bar from the reply parsers. The
' Shared arrays AP, Client and Ping are indexed by device number, read from the last two digits of
' each pinged address: index 11 is the device whose reply fills the AP row, and index 12 is the
' row shown. PingRequest blocks, pumping messages, until the reply handler for device 12 sets
' AllPingsDone.
Imports System.Net.NetworkInformation

Public Class TRadioSignalTable
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' One display row: a CheckBox that marks the row as selected, labels for the ping, RSSI and SS
    ''' texts, and a TBar for the level. Update_Click compares MAC with the entries of the AP reply
    ''' to find which entry belongs to the row.
    ''' </summary>
    Public Class InfoLine
        Public Selected As New CheckBox
        Public Ping As New Label
        Public RSSI As New Label
        Public SS As New Label
        Public Bar As New TBar

        Public MAC As String
    End Class
    ''' <summary>
    ''' Result of the last ping to one device number. Returned and Enabled become True only after a
    ''' successful reply. RTT holds the round-trip time as text, or "-" after a failed reply.
    ''' </summary>
    Public Class PingLine
        Public Returned As Boolean = False
        Public RTT As String
        Public Enabled As Boolean
    End Class


    ''' <summary>
    ''' Each array has 32 slots (0 to 31), indexed by device number. The arrays are Shared, so every
    ''' instance of the form reads and writes the same rows. The layout methods create only slot 12
    ''' of AP and Client, while SignalTable_Load fills every Ping slot.
    ''' </summary>
    Public Shared AP(31) As InfoLine
    Public Shared Client(31) As InfoLine
    Public Shared Ping(31) As PingLine

    ''' <summary>
    ''' Radio fetches the raw reply strings, and the three parser objects pull single values out of
    ''' them; Update_Click, NoPacketErrors and TestButton_Click all work through these shared
    ''' objects.
    ''' </summary>
    Public Shared Radio As New TCompexZipLine
    Public Shared ClientInfo As New TCompexZipLine.ClientInfoFromReply
    Public Shared ClientStats As New TCompexZipLine.ClientStatisticsFromReply
    Public Shared APStatistics As New TCompexZipLine.APStatisticsFromReply


    ''' <summary>
    ''' Rebuilt by each PingRequest. Each address string is also handed back to PingRequestCompleted
    ''' as the ping's UserState.
    ''' </summary>
    Public Shared mPingAddresses As List(Of String)
    Delegate Sub AddToLogCallback(ByVal [text] As String)
    ''' <summary>
    ''' Appends text to RichTextBox1 on the thread that created the box, whichever thread calls it.
    ''' </summary>
    Private Sub AddToLog(ByVal [Text] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.RichTextBox1.InvokeRequired Then
            ' From another thread the method calls itself again through Me.Invoke, which waits
            ' until the UI thread has appended the text.
            Dim d As New AddToLogCallback(AddressOf AddToLog)
            Me.Invoke(d, New Object() {[Text]})
        Else
            Me.RichTextBox1.Focus()
            Me.RichTextBox1.AppendText([Text])
            ' Update repaints at once, so log lines appear even while a long loop is running on
            ' the UI thread.
            Me.RichTextBox1.Update()
        End If
    End Sub
    Delegate Sub msCountDownCallback(ByVal interval As Object, ByVal symbol As Object)
    ''' <summary>
    ''' Blocks the calling thread in a busy loop for interval milliseconds, measured on
    ''' DateAndTime.Timer, which counts seconds since midnight; with interval 250 the loop runs
    ''' until Timer passes the start value plus 0.25.
    ''' </summary>
    Public Sub msCountDown(ByVal interval)
        Dim Later As Double
        Dim ThisSecond As Double
        ThisSecond = DateAndTime.Timer
        Later = ThisSecond + interval / 1000
        While DateAndTime.Timer < Later 'Counting
            If DateAndTime.Timer > ThisSecond + 1 Then
                ThisSecond = ThisSecond + 1
            End If
        End While
    End Sub
    ''' <summary>
    ''' Enables and ticks both the AP row and the Client row at index Line. Line is converted to the
    ''' array index, and only index 12 has rows after layout, so any other index meets Nothing.
    ''' </summary>
    Public Sub EnableLine(ByVal [Line] As Object)
        With AP(Line)
            .Selected.Enabled = True
            .Selected.Checked = True
            .Ping.Enabled = True
            .RSSI.Enabled = True
            .SS.Enabled = True
            .Bar.Enabled = True
        End With
        With Client(Line)
            .Selected.Enabled = True
            .Selected.Checked = True
            .Ping.Enabled = True
            .RSSI.Enabled = True
            .SS.Enabled = True
            .Bar.Enabled = True
        End With
    End Sub
    ''' <summary>
    ''' Counterpart of EnableLine: greys out and unticks both rows at index Line, with the same
    ''' limit on the index.
    ''' </summary>
    Public Sub DisableLine(ByVal [Line] As Object)
        With AP(Line)
            .Selected.Enabled = False
            .Selected.Checked = False
            .Ping.Enabled = False
            .RSSI.Enabled = False
            .SS.Enabled = False
            .Bar.Enabled = False
        End With
        With Client(Line)
            .Selected.Enabled = False
            .Selected.Checked = False
            .Ping.Enabled = False
            .RSSI.Enabled = False
            .SS.Enabled = False
            .Bar.Enabled = False
        End With
    End Sub
#Region "Prep"
    ''' <summary>
    ''' UpdateButton stays disabled until a scan has run. Every Ping slot gets an entry here because
    ''' PingRequestCompleted, DisplayPingInfo and UpdateEnabled read the slots without checking for
    ''' Nothing.
    ''' </summary>
    Public Sub SignalTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.UpdateButton.Enabled = False
        LayoutPage()
        For i As Integer = 0 To Ping.Length - 1
            Ping(i) = New PingLine
        Next i
        ScanButton.Select()
    End Sub
    ''' <summary>
    ''' The order matters: SetupInitialValues writes into rows that SetupAPTable and
    ''' SetupClientTable must create first.
    ''' </summary>
    Private Sub LayoutPage()
        SetupHeader()
        SetupAPTable()
        SetupClientTable()
        SetupInitialValues()

        ' The headings and rows are added to the form itself, not to the group boxes, so the boxes
        ' are sent behind them; otherwise the boxes would cover them.
        GroupBox1.SendToBack()
        GroupBox2.SendToBack()
    End Sub
    ''' <summary>
    ''' Builds the fixed column headings at y = 25 for both tables. Each heading's X and width match
    ''' the columns placed by SetupAPTable (20, 105, 170, 205) and SetupClientTable (350, 435, 490,
    ''' 555, 590). The left table has no Ping heading.
    ''' </summary>
    Public Sub SetupHeader()
        Dim LabelDevice As New Label
        Dim LabelRSSI As New Label
        Dim LabelSS As New Label
        Dim LabelLevel As New Label
        With LabelDevice
            .Text = "Device"
            .Location = New Point(20, 25)
            .Size = New Size(80, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelDevice)
        With LabelRSSI
            .Text = "RSSI"
            .Location = New Point(105, 25)
            .Size = New Size(60, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelRSSI)
        With LabelSS
            .Text = "SS"
            .Location = New Point(170, 25)
            .Size = New Size(30, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelSS)
        With LabelLevel
            .Text = "Level"
            .Location = New Point(205, 25)
            .Size = New Size(100, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelLevel)


        Dim LabelDevice2 As New Label
        Dim LabelPing As New Label
        Dim LabelRSSI2 As New Label
        Dim LabelSS2 As New Label
        Dim LabelLevel2 As New Label
        With LabelDevice2
            .Text = "Device"
            .Location = New Point(350, 25)
            .Size = New Size(80, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelDevice2)
        With LabelPing
            .Text = "Ping"
            .Location = New Point(435, 25)
            .Size = New Size(50, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelPing)
        With LabelRSSI2
            .Text = "RSSI"
            .Location = New Point(490, 25)
            .Size = New Size(60, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelRSSI2)
        With LabelSS2
            .Text = "SS"
            .Location = New Point(555, 25)
            .Size = New Size(30, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelSS2)
        With LabelLevel2
            .Text = "Level"
            .Location = New Point(590, 25)
            .Size = New Size(100, 15)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
        End With
        Controls.Add(LabelLevel2)

    End Sub
    ''' <summary>
    ''' Creates and places the AP rows for indices lineStart to lineEnd. Both are 12, so only the
    ''' first-row branch runs.
    ''' </summary>
    Public Sub SetupAPTable()
        Dim lineStart As Integer = 12
        Dim lineEnd As Integer = 12
        Dim top As Integer = 25
        Dim lineWidth As Integer = 18
        Dim bgColor As Color = Color.White
        Dim leftSelect As Integer = 20
        Dim topSelect As Integer = 50
        Dim leftRSSI As Integer = 105
        Dim topRSSI As Integer = 50
        Dim leftSS As Integer = 170
        Dim topSS As Integer = 50
        Dim leftBar As Integer = 205
        Dim topBar As Integer = 52

        ' Rows must be built in ascending order, because each later row copies the previous row's
        ' position and moves down lineWidth pixels; a second row would put its CheckBox at (20,
        ' 68).
        For i As Integer = lineStart To lineEnd
            AP(i) = New InfoLine
            With AP(i)
                'Selected
                If i = lineStart Then
                    .Selected.Location = New Point(leftSelect, topSelect)
                Else
                    .Selected.Location = New Point(AP(i - 1).Selected.Location.X, AP(i - 1).Selected.Location.Y + lineWidth)
                End If
                ' The CheckBox caption carries the index, e.g. "Phone 12".
                .Selected.Text = "Phone " & i.ToString

                .Selected.Size = New Size(80, 15)
                .Selected.BackColor = bgColor
                Controls.Add(AP(i).Selected)
                'RSSI
                If i = lineStart Then
                    .RSSI.Location = New Point(leftRSSI, topRSSI)
                Else
                    .RSSI.Location = New Point(AP(i - 1).RSSI.Location.X, AP(i - 1).RSSI.Location.Y + lineWidth)
                End If
                .RSSI.TextAlign = ContentAlignment.MiddleCenter

                .RSSI.Size = New Size(60, 15)
                .RSSI.BackColor = bgColor
                Controls.Add(AP(i).RSSI)
                'SS
                If i = lineStart Then
                    .SS.Location = New Point(leftSS, topSS)
                Else
                    .SS.Location = New Point(AP(i - 1).SS.Location.X, AP(i - 1).SS.Location.Y + lineWidth)
                End If
                .SS.TextAlign = ContentAlignment.MiddleCenter

                .SS.Size = New Size(30, 15)
                .SS.BackColor = bgColor
                Controls.Add(AP(i).SS)
                'Bar
                If i = lineStart Then
                    .Bar.Location = New Point(leftBar, topBar)
                Else
                    .Bar.Location = New Point(AP(i - 1).Bar.Location.X, AP(i - 1).Bar.Location.Y + lineWidth)
                End If
                .Bar.BackColor = bgColor
                ' The AP row's Ping label is never added to Controls, which matches the missing
                ' Ping heading on this side.
                Controls.Add(AP(i).Bar)
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Same layout as SetupAPTable for the Client rows, shifted right to x = 350, with an extra
    ''' Ping column at x = 435.
    ''' </summary>
    Private Sub SetupClientTable()
        Dim lineStart As Integer = 12
        Dim lineEnd As Integer = 12
        Dim top As Integer = 75
        Dim lineHeight As Integer = 25
        Dim lineWidth As Integer = 18
        Dim bgColor As Color = Color.White
        Dim leftSelect As Integer = 350
        Dim topSelect As Integer = 50
        Dim leftPing As Integer = 435
        Dim topPing As Integer = 50
        Dim leftRSSI As Integer = 490
        Dim topRSSI As Integer = 50
        Dim leftSS As Integer = 555
        Dim topSS As Integer = 50
        Dim leftBar As Integer = 590
        Dim topBar As Integer = 52

        For i As Integer = lineStart To lineEnd
            Client(i) = New InfoLine
            With Client(i)
                'Selected
                If i = lineStart Then
                    .Selected.Location = New Point(leftSelect, topSelect)
                Else
                    .Selected.Location = New Point(Client(i - 1).Selected.Location.X, Client(i - 1).Selected.Location.Y + lineWidth)
                End If
                .Selected.Text = "Phone " & i.ToString
                .Selected.Size = New Size(80, 15)
                .Selected.BackColor = bgColor
                Controls.Add(Client(i).Selected)
                'PingHeader
                If i = lineStart Then
                    .Ping.Location = New Point(leftPing, topPing)
                Else
                    .Ping.Location = New Point(Client(i - 1).Ping.Location.X, Client(i - 1).Ping.Location.Y + lineWidth)
                End If
                .Ping.Size = New Size(50, 15)
                .Ping.TextAlign = ContentAlignment.MiddleCenter
                .Ping.BackColor = bgColor
                Controls.Add(Client(i).Ping)
                'RSSI
                If i = lineStart Then
                    .RSSI.Location = New Point(leftRSSI, topRSSI)
                Else
                    .RSSI.Location = New Point(Client(i - 1).RSSI.Location.X, Client(i - 1).RSSI.Location.Y + lineWidth)
                End If
                .RSSI.TextAlign = ContentAlignment.MiddleCenter

                .RSSI.Size = New Size(60, 15)
                .RSSI.BackColor = bgColor
                Controls.Add(Client(i).RSSI)
                'SS
                If i = lineStart Then
                    .SS.Location = New Point(leftSS, topSS)
                Else
                    .SS.Location = New Point(Client(i - 1).SS.Location.X, Client(i - 1).SS.Location.Y + lineWidth)
                End If
                .SS.TextAlign = ContentAlignment.MiddleCenter
                .SS.Size = New Size(30, 15)
                .SS.BackColor = bgColor
                Controls.Add(Client(i).SS)
                'Bar
                If i = lineStart Then
                    .Bar.Location = New Point(leftBar, topBar)
                Else
                    .Bar.Location = New Point(Client(i - 1).Bar.Location.X, Client(i - 1).Bar.Location.Y + lineWidth)
                End If
                .Bar.BackColor = bgColor
                Controls.Add(Client(i).Bar)
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Gives both rows at index 12 their starting state: enabled, ticked, every text "-", and the
    ''' bar at Level 1 with Min 100 and Max 0. ResetValues later restores the same texts and bar
    ''' values.
    ''' </summary>
    Private Sub SetupInitialValues()
        Dim EnableStrBool As Boolean = True
        Dim lineStart As Integer = 12
        Dim lineEnd As Integer = 12
        For i As Integer = lineStart To lineEnd
            With AP(i)
                .Selected.Enabled = EnableStrBool
                .Selected.Checked = EnableStrBool

                .Ping.Enabled = EnableStrBool
                .Ping.Text = "-"

                .RSSI.Enabled = EnableStrBool
                .RSSI.Text = "-"

                .SS.Enabled = EnableStrBool
                .SS.Text = "-"

                .Bar.Enabled = EnableStrBool
                .Bar.Min = 100
                .Bar.Max = 0
                .Bar.Level = 1
            End With
            With Client(i)
                .Selected.Enabled = EnableStrBool
                .Selected.Checked = EnableStrBool

                .Ping.Enabled = EnableStrBool
                .Ping.Text = "-"

                .RSSI.Enabled = EnableStrBool
                .RSSI.Text = "-"

                .SS.Enabled = EnableStrBool
                .SS.Text = "-"

                .Bar.Enabled = EnableStrBool
                .Bar.Min = 100
                .Bar.Max = 0
                .Bar.Level = 1
            End With
        Next i
    End Sub
#End Region
#Region "Scan"
    ''' <summary>
    ''' Meant to run once: it pings, shows the ping time, calls Radio.GetMAC, enables or disables
    ''' rows by which devices answered, then disables itself and starts an update.
    ''' </summary>
    Private Sub Scan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScanButton.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' UpdateButton is enabled first because PerformClick raises Click only on a button
            ' that can be selected, and a disabled one cannot. Without this, the PerformClick at
            ' the end would do nothing.
            Me.UpdateButton.Enabled = True
            PingRequest()
            DisplayPingInfo()
            Radio.GetMAC()
            UpdateEnabled()

            Me.ScanButton.Enabled = False

            Me.UpdateButton.PerformClick()
            Me.Cursor = Cursors.Default
        Catch ex As Exception

            ' After an exception, the log gets the full exception text and the rest of the scan is
            ' skipped.
            AddToLog("EXCEPTION - Scan " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sends one ping to each of devices 11 and 12, each with a 100 ms timeout, and blocks until
    ''' the handler marks the round done.
    ''' </summary>
    Public Sub PingRequest() 'Async - add item
        Try
            mPingAddresses = New List(Of String)
            For i As Integer = 11 To 12
                ' i = 12 appends "112" to BaseIP; PingRequestCompleted later reads the number back
                ' out of this string.
                mPingAddresses.Add(My.Settings.Default.BaseIP & "1" & i.ToString)
            Next i
            ' Cleared before any ping is sent, so the wait below cannot end on the previous
            ' round's flag.
            AllPingsDone = False
            For Each PingAddress As String In mPingAddresses
                Dim PingSender As New System.Net.NetworkInformation.Ping
                AddHandler PingSender.PingCompleted, AddressOf PingRequestCompleted
                ' The address is passed as UserState so the shared handler knows which device
                ' answered.
                PingSender.SendAsync(PingAddress, 100, PingAddress)
            Next PingAddress

            ' PingCompleted is posted through the form's SynchronizationContext onto this UI
            ' thread. Application.DoEvents lets those posted calls run; without it the loop would
            ' never see AllPingsDone turn True.
            While Not AllPingsDone
                Application.DoEvents()
            End While

        Catch ex As Exception
            AddToLog("EXCEPTION - Ping Request " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Set False by PingRequest and True by the handler once device 12's ping completes.
    ''' </summary>
    Public AllPingsDone As Boolean  'Async - add item
    ''' <summary>
    ''' Stores one ping result in the Ping slot for its device and writes it to the log.
    ''' </summary>
    Public Sub PingRequestCompleted(ByVal sender As Object, ByVal e As PingCompletedEventArgs) 'Async - new item
        Dim Device As String = Nothing
        Try
            Dim RTT As String
            ' The address is BaseIP, "1" and the device number.
            Device = e.UserState.ToString.Substring(My.Settings.Default.BaseIP.Length + 1, 2)
            RTT = e.Reply.RoundtripTime
            If e.Reply.Status = IPStatus.Success Then
                ' Device is a String; "12" is converted to the integer index 12 for the Ping
                ' array.
                Ping(Device).Returned = True
                Ping(Device).RTT = RTT
                Ping(Device).Enabled = True
                AddToLog(e.UserState.ToString & " " & Device & " " & RTT & " True" & vbNewLine)

            Else
                Ping(Device).Returned = False
                Ping(Device).RTT = "-"
                Ping(Device).Enabled = False
                AddToLog(e.UserState.ToString & " " & Device & " " & RTT & " False" & vbNewLine)
            End If
        Catch ex As Exception
            ' A ping that completes with an error has no Reply: the device counts as not answering.
            Ping(Device).Returned = False
            AddToLog("EXCEPTION - Ping Request Received " & ex.ToString)
        Finally
            ' Only the reply for device 12 ends the wait in PingRequest, a failed one too. The
            ' reply for device 11 does not.
            If Device = "12" Then
                AllPingsDone = True
                Threading.Thread.Sleep(100)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes the ping time into the Client row at index 12 only when the ping returned and the row
    ''' is ticked. An RTT of "3" shows as "3 ms"; any other case shows "-".
    ''' </summary>
    Private Sub DisplayPingInfo()
        Try
            For i As Integer = 12 To 12
                If Ping(i).Returned And Client(i).Selected.Checked = True Then
                    Client(i).Ping.Text = Ping(i).RTT.ToString & " ms"
                Else
                    Client(i).Ping.Text = "-"
                End If
            Next i
            Me.Update()
        Catch ex As Exception
            AddToLog("EXCEPTION - Display Ping Info " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The same ping and display steps as the start of a scan, without changing which rows are
    ''' enabled and without any radio replies.
    ''' </summary>
    Private Sub PingButton_Click(sender As System.Object, e As System.EventArgs)  'Was an option
        Me.Cursor = Cursors.WaitCursor
        PingRequest()
        DisplayPingInfo()
        Me.Cursor = Cursors.Default
    End Sub
#End Region
#Region "Update"
    ''' <summary>
    ''' Clears the previous readings and pings again. It then fills the AP row at 12 from the reply
    ''' for device 11, and the Client row at 12 from that device's own reply.
    ''' </summary>
    Private Sub Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' ResetValues runs before PingRequest, so it chooses which rows to clear from the
            ' previous round's ping results.
            ResetValues()
            PingRequest()
            DisplayPingInfo()
            Dim Ap0SS As String = ""
            Dim ApRSSI As String = ""
            Dim APLine As Integer = 11
            Dim ReqString As String
            Dim RplyString() As String = New String(20) {}
            Dim TempString() As String = New String(20) {}
            ' The AP reply is requested only when device 11 (APLine) answered the ping just sent.
            If Ping(APLine).Returned Then
                ReqString = Radio.GetAPStatisticsReply(APLine.ToString)
                ' Only entries 0 and 1 of the AP reply are read. TempString gets the value
                ' compared with a row's MAC, and RplyString gets that entry's SS text.
                For j As Integer = 0 To 1
                    TempString(j) = APStatistics(j, ReqString)
                    RplyString(j) = APStatistics.SS(j, ReqString)
                Next j
                For k As Integer = 12 To 12
                    For l As Integer = 0 To 1
                        ' Object.Equals does not throw when either side is Nothing, and it counts
                        ' two Nothing values as equal.
                        If Object.Equals(TempString(l), Client(k).MAC) Then
                            If AP(k).Selected.Checked = True Then
                                Ap0SS = RplyString(l)
                                ' RSSI is derived as 95 minus SS: SS "40" gives "55", shown as "-
                                ' 55 dBm", and the bar level becomes 40. A text that CInt cannot
                                ' convert throws and ends the whole update in the Catch below.
                                ApRSSI = (95 - CInt(RplyString(l))).ToString

                                AP(k).SS.Text = Ap0SS
                                AP(k).RSSI.Text = "- " & ApRSSI & " dBm"
                                AP(k).Bar.Level = CInt(RplyString(l))
                                AddToLog(" Device " & k.ToString & " SS " & Ap0SS & " RSSI -" & ApRSSI & vbNewLine)
                                AddToLog(" Min " & AP(k).Bar.Min.ToString & " Val " & AP(k).Bar.Level.ToString & " Max " & AP(k).Bar.Max.ToString & vbNewLine)

                                Update()
                                ' Stops at the first matching entry, so a row shows one reading
                                ' even if both entries match.
                                Exit For
                            End If
                        End If
                    Next l
                Next k
            End If
            Dim CliSSstring As String = ""
            Dim CliRSSI As String = ""
            For i As Integer = 12 To 12
                ' Each ticked Client row whose device answered gets SS from its own client reply,
                ' with the same 95 - SS conversion as the AP row.
                If Ping(i).Returned And Client(i).Selected.Checked = True Then
                    ReqString = Radio.GetClientInfoReply(i.ToString)
                    CliSSstring = ClientInfo.RSSI(ReqString)
                    CliRSSI = (95 - CInt(CliSSstring)).ToString
                    Client(i).SS.Text = CliSSstring
                    Client(i).RSSI.Text = "- " & CliRSSI & " dBm"
                    Client(i).Bar.Level = CInt(CliSSstring)
                    AddToLog(" Device " & i.ToString & " SS " & CliSSstring & " RSSI -" & CliRSSI & vbNewLine)
                    AddToLog(" Min " & Client(i).Bar.Min.ToString & " Val " & Client(i).Bar.Level.ToString & " Max " & Client(i).Bar.Max.ToString & vbNewLine)
                    Update()
                End If
            Next i
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            AddToLog("EXCEPTION - Update " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the "-" texts and the starting bar values on both rows at 12, but only when that
    ''' device answered the last ping; a row that did not answer keeps its old texts.
    ''' </summary>
    Private Sub ResetValues()
        Try
            For i As Integer = 12 To 12
                If Ping(i).Returned Then
                    AP(i).Bar.Level = 1
                    AP(i).Bar.Min = 100
                    AP(i).Bar.Max = 0
                    AP(i).Ping.Text = "-"
                    AP(i).RSSI.Text = "-"
                    AP(i).SS.Text = "-"

                    Client(i).Bar.Level = 1
                    Client(i).Bar.Min = 100
                    Client(i).Bar.Max = 0
                    Client(i).Ping.Text = "-"
                    Client(i).RSSI.Text = "-"
                    Client(i).SS.Text = "-"
                End If
                ' Update repaints for every index, whether or not its row was cleared.
                Update()
            Next i
        Catch ex As Exception
            AddToLog("EXCEPTION - Reset Values " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' With no reply from device 11 it shows "No AP" and leaves every row as it was. Otherwise each
    ''' row at 12 is enabled and ticked when its device answered, and greyed out and unticked when
    ''' it did not. An unticked row is then skipped by DisplayPingInfo and Update_Click, since both
    ''' require Selected.Checked.
    ''' </summary>
    Private Sub UpdateEnabled()
        Dim lineStart As Integer = 12
        Dim lineEnd As Integer = 12
        Try
            If Ping(11).Returned = False Then
                MsgBox("No AP")
                Exit Sub
            End If
            For i As Integer = lineStart To lineEnd
                With AP(i)
                    If Ping(i).Returned Then
                        .Selected.Enabled = True
                        .Selected.Checked = True
                        .Ping.Enabled = True
                        .RSSI.Enabled = True
                        .SS.Enabled = True
                        .Bar.Enabled = True
                    Else
                        .Selected.Enabled = False
                        .Selected.Checked = False
                        .Ping.Enabled = False
                        .RSSI.Enabled = False
                        .SS.Enabled = False
                        .Bar.Enabled = False
                    End If
                End With
                With Client(i)
                    If Ping(i).Returned Then
                        .Selected.Enabled = True
                        .Selected.Checked = True
                        .Ping.Enabled = True
                        .RSSI.Enabled = True
                        .SS.Enabled = True
                        .Bar.Enabled = True
                    Else
                        .Selected.Enabled = False
                        .Selected.Checked = False
                        .Ping.Enabled = False
                        .RSSI.Enabled = False
                        .SS.Enabled = False
                        .Bar.Enabled = False
                    End If
                End With
            Next i
        Catch ex As Exception
            AddToLog("EXCEPTION - Update Enabled " & ex.ToString)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Turns True once FormClosing fires, and nothing in this class sets it back.
    ''' </summary>
    Public Stopped As Boolean = False
    Private Sub SignalTable_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Stopped = True
    End Sub
    ''' <summary>
    ''' Returns True only when the client statistics reply for IP reports zero receive and transmit
    ''' errors combined: Rx "0" and Tx "2" give 2, and so False. Integer.Parse throws on a
    ''' non-numeric field, and the exception leaves this function.
    ''' </summary>
    Private Function NoPacketErrors(ByVal IP) As Boolean
        Dim Reply As String = Radio.GetClientStatisticsReply(IP.ToString)
        Dim RxErrorReply As String = ClientStats.RxError(Reply)
        AddToLog(IP.ToString & " RX Error " & RxErrorReply & vbNewLine)
        Dim TxErrorReply As String = ClientStats.TxError(Reply)
        AddToLog(IP.ToString & " TX Error " & TxErrorReply & vbNewLine)

        ' The integer sum is stored as text and converted back to a number for the comparison with
        ' 0.
        Dim total As String = (Integer.Parse(RxErrorReply) + Integer.Parse(TxErrorReply))
        If total > 0 Then
            Return False
        Else
            Return True

        End If
    End Function
    ''' <summary>
    ''' For each device from 11 to 30 whose Ping slot is marked Returned, fetches the client
    ''' statistics reply once and logs every receive and transmit counter parsed from it. In this
    ''' class only slots 11 and 12 are ever set by a ping, since PingRequest pings just those two.
    ''' </summary>
    Private Sub TestButton_Click(sender As System.Object, e As System.EventArgs)  'Was an option
        PingRequest()
        For i As Integer = 11 To 30
            If Ping(i).Returned Then
                Dim CliStatsReq As String
                CliStatsReq = Radio.GetClientStatisticsReply(i.ToString)
                ' The bare ClientStats(...) call uses the parser's default member, and its result
                ' is logged as RX MSDU.
                Dim RxMSDUReply As String = ClientStats(CliStatsReq)
                AddToLog(i.ToString & " RX MSDU " & RxMSDUReply & vbNewLine)
                Dim RxDataReply As String = ClientStats.RxData(CliStatsReq)
                AddToLog(i.ToString & " RX Data " & RxDataReply & vbNewLine)
                Dim RxMultiReply As String = ClientStats.RxMulti(CliStatsReq)
                AddToLog(i.ToString & " RX Multi " & RxMultiReply & vbNewLine)
                Dim RxMgtReply As String = ClientStats.RxMgt(CliStatsReq)
                AddToLog(i.ToString & " RX Mgt " & RxMgtReply & vbNewLine)
                Dim RxControlReply As String = ClientStats.RxControl(CliStatsReq)
                AddToLog(i.ToString & " RX Control " & RxControlReply & vbNewLine)

                Dim RxErrorReply As String = ClientStats.RxError(CliStatsReq)
                AddToLog(i.ToString & " RX Error " & RxErrorReply & vbNewLine)
                Dim TxMSDUReply As String = ClientStats.TxMSDU(CliStatsReq)
                AddToLog(i.ToString & " Tx MSDU " & TxMSDUReply & vbNewLine)
                Dim TxDataReply As String = ClientStats.TxData(CliStatsReq)
                AddToLog(i.ToString & " Tx Data " & TxDataReply & vbNewLine)
                Dim TxMultiReply As String = ClientStats.TxMulti(CliStatsReq)
                AddToLog(i.ToString & " Tx Multi " & TxMultiReply & vbNewLine)
                Dim TxMgtReply As String = ClientStats.TxMgt(CliStatsReq)
                AddToLog(i.ToString & " Tx Mgt " & TxMgtReply & vbNewLine)
                Dim TxControlReply As String = ClientStats.TxControl(CliStatsReq)
                AddToLog(i.ToString & " Tx Control " & TxControlReply & vbNewLine)

                Dim TxErrorReply As String = ClientStats.TxError(CliStatsReq)
                AddToLog(i.ToString & " Tx Error " & TxErrorReply & vbNewLine)

            End If
        Next i
    End Sub
End Class
