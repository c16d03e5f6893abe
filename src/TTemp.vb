''' <summary>
''' A form that checks whether four devices on the BaseIP network answer and then polls them. Two
''' are radios, queried through Radio, and two are telephony units, queried through Tel. Ping_Click
''' first probes the CompexIP and GSIP settings addresses; only if neither answers does it probe the
''' four configured addresses and tick one box per device. Start_Click pings each device again, logs
''' in to or connects the ones that answer, and then loops until Stop_Click sets TStop. Each pass
''' updates the labels and bars and appends one tab-separated row to the shared log window.
''' </summary>
Public Class TTemp

    Private NetworkOK As Boolean
    Private TStop As Boolean
    Private Radio As New TTCompexZipLine
    Private Tel As New TZipLineGrandstreamHT503Telnet
    Private NetSet As New TNetSet
    Private APStats As New TTCompexZipLine.APStatisticsFromReply
    Private ClientStats As New TTCompexZipLine.ClientInfoFromReply

    Private Sub TTemp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

        Catch ex As Exception
            TUtilZipLine24.Log.Add("NetSet.SetStaticIP - " & ex.ToString)
        End Try


    End Sub

    'Sub/Function Library, Start
    Sub TWait(ByVal sec)
        ' Busy-waits for sec seconds by the clock, calling DoEvents on each pass so the form keeps
        ' handling clicks; for sec = 2 it returns once Now passes the start time plus two seconds.
        Dim endtime As DateTime
        endtime = Now()
        endtime = endtime.AddSeconds(sec)
        While Now.CompareTo(endtime) < 0
            Application.DoEvents()
        End While
    End Sub

    ' Click
    Private Sub Ping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPing.Click

        ' NetworkOK is cleared only when CompexIP or GSIP answers; Once_Click reads it before
        ' querying the radios.
        NetworkOK = True
        LineTel.Checked = False
        LineRadio.Checked = False
        PhoneTel.Checked = False
        PhoneRadio.Checked = False
        Me.Cursor = Cursors.WaitCursor

        ' Each probe waits at most 100 ms, and the configured addresses are probed only if neither
        ' CompexIP nor GSIP answers.
        If My.Computer.Network.Ping(My.Settings.Default.CompexIP, 100) Then
            LineTel.Checked = False
            LineTel.Text = "Default"
            LineRadio.Checked = False
            NetworkOK = False
        ElseIf My.Computer.Network.Ping(My.Settings.Default.GSIP, 100) Then
            PhoneTel.Checked = False
            PhoneTel.Text = "Default"
            PhoneRadio.Checked = False
            NetworkOK = False
        Else
            ' The suffix is appended to BaseIP as text, so BaseIP must end where a last octet can
            ' follow; here 11, 111, 12 and 112 become that octet.
            If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "11", 100) Then
                LineTel.Checked = True
            Else
                LineTel.Checked = False
            End If
            If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "111", 100) Then
                LineRadio.Checked = True
            Else
                LineRadio.Checked = False
            End If
            If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "12", 100) Then
                PhoneTel.Checked = True
            Else
                PhoneTel.Checked = False
            End If
            If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "112", 100) Then
                PhoneRadio.Checked = True
            Else
                PhoneRadio.Checked = False
            End If
            ' "Network OK" is logged only when all four devices answered.
            If LineTel.Checked = True And PhoneTel.Checked = True And LineRadio.Checked = True And PhoneRadio.Checked = True Then
                TUtilZipLine24.Log.Add("Network OK" & vbCrLf)
            Else
                TUtilZipLine24.Log.Add("Network Ping Failed" & vbCrLf)
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub
    Private Sub Log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLog.Click
        TUtilZipLine24.Log.Show()
    End Sub
    ''' <summary>
    ''' Takes one reading: logs in to both radios, then writes a header and a single row of line and
    ''' phone RSSI to the log, the labels and the bars.
    ''' </summary>
    Private Sub Once_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim TStr As String

        Clear()

        Me.Cursor = Cursors.WaitCursor

        If NetworkOK Then

            Radio.Login(My.Settings.Default.BaseIP & "111", "RADIO_PASSWORD_PLACEHOLDER")
            Radio.Login(My.Settings.Default.BaseIP & "112", "RADIO_PASSWORD_PLACEHOLDER")

            TUtilZipLine24.Log.Add("Line" & vbTab & "Phone" & vbCrLf)
            TUtilZipLine24.Log.Add("RSSI" & vbTab & "RSSI" & vbCrLf)

            TStr = Radio.GetAPStatisticsReply(My.Settings.Default.BaseIP & "111")
            ' The line radio is read through SS on its statistics reply, while the phone radio is
            ' read through RSSI on its client info reply.
            TStr = APStats.SS(TStr)
            LineRSSI.Text = TStr
            ' Level is given the extracted text directly, so that text must convert to a number.
            LineBar.Level = TStr
            TUtilZipLine24.Log.Add(TStr & vbTab & vbTab)

            TStr = Radio.GetClientInfoReply(My.Settings.Default.BaseIP & "112")
            TStr = ClientStats.RSSI(TStr)
            PhoneRSSI.Text = TStr
            PhoneBar.Level = TStr
            TUtilZipLine24.Log.Add(TStr & vbCrLf)

        End If

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Resets both readings to a dash and both bars to zero before a new reading.
    ''' </summary>
    Private Sub Clear()
        LineRSSI.Text = " -"
        PhoneRSSI.Text = " -"
        LineBar.Level = 0
        PhoneBar.Level = 0
    End Sub
    Private Sub Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click

        Dim UpRange As Integer = 0
        Dim LowRange As Integer = 100
        Dim TStr As String
        Dim ListeningToLine As Boolean
        Dim ListeningToPhone As Boolean

        Dim RadioRSSI As Integer

        Dim LineRADIOReady As Boolean
        Dim PhoneRADIOReady As Boolean
        Dim LineTELEPHONYReady As Boolean
        Dim PhoneTELEPHONYReady As Boolean

        Dim RadioThresholdHi As Integer = 0
        Dim RadioThresholdLow As Integer = 100

        TStop = False

        ' Min starts at 100 and Max at 0 so the first reading replaces both: a first RSSI of 40
        ' gives Min 37 and Max 43. The range only widens after that, so a later 50 moves Max to
        ' 53.
        PhoneBar.Min = 100
        LineBar.Min = 100
        PhoneBar.Max = 0
        LineBar.Max = 0

        Me.Cursor = Cursors.AppStarting
        ButtonStop.Focus()

        ' Each device is pinged once here, and the Ready flags set now decide which queries every
        ' pass of the loop makes. A device that answers only later is not polled until Start is
        ' clicked again.
        If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "11", 100) Then
            Tel.ConnectLine()
            LineTELEPHONYReady = True
        Else
            LineTELEPHONYReady = False
        End If
        If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "111", 100) Then
            Radio.Login(My.Settings.Default.BaseIP & "111", "RADIO_PASSWORD_PLACEHOLDER")
            LineRADIOReady = True
        Else
            LineRADIOReady = False
        End If
        If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "12", 100) Then
            Tel.ConnectPhone()
            PhoneTELEPHONYReady = True
        Else
            PhoneTELEPHONYReady = False
        End If
        If My.Computer.Network.Ping(My.Settings.Default.BaseIP & "112", 100) Then
            Radio.Login(My.Settings.Default.BaseIP & "112", "RADIO_PASSWORD_PLACEHOLDER")
            PhoneRADIOReady = True
        Else
            PhoneRADIOReady = False
        End If

        TUtilZipLine24.Log.Add("Line" & vbTab & "Phone" & vbTab & "Line" & vbTab & "Phone" & vbCrLf)
        TUtilZipLine24.Log.Add("RSSI" & vbTab & "RSSI" & vbTab & "Status" & vbTab & "Status" & vbCrLf)

        ' Runs on the UI thread until Stop sets TStop. Each pass writes one log row, but only
        ' ready devices add a column, so columns shift left when a device did not answer at Start.
        ' Each pass ends by letting the form handle its messages, so a Stop click gets through.
        While TStop = False

            If LineRADIOReady Then
                TStr = Radio.GetAPStatisticsReply(My.Settings.Default.BaseIP & "111")
                TStr = APStats.SS(TStr)
                LineRSSI.Text = TStr
                ' Assigning the text to an Integer needs numeric text; the integer then drives the
                ' bar level and the range checks.
                RadioRSSI = TStr
                LineBar.Level = RadioRSSI
                TUtilZipLine24.Log.Add(TStr & vbTab)
                If RadioRSSI < LineBar.Min Then
                    LineBar.Min = RadioRSSI - 3
                End If
                If RadioRSSI > LineBar.Max Then
                    LineBar.Max = RadioRSSI + 3
                End If
            End If

            If PhoneRADIOReady Then
                TStr = Radio.GetClientInfoReply(My.Settings.Default.BaseIP & "112")
                TStr = ClientStats.RSSI(TStr)
                PhoneRSSI.Text = TStr
                ' The same RadioRSSI variable is reused for the phone reading, so the line value
                ' is no longer held after this point.
                RadioRSSI = TStr
                PhoneBar.Level = RadioRSSI
                TUtilZipLine24.Log.Add(TStr & vbTab)
                If RadioRSSI < PhoneBar.Min Then
                    PhoneBar.Min = RadioRSSI - 3
                End If
                If RadioRSSI > PhoneBar.Max Then
                    PhoneBar.Max = RadioRSSI + 3
                End If
            End If

            If LineTELEPHONYReady Then
                ' Tel.StatusLine is evaluated separately for the label and for the log entry.
                StatusLineLabel.Text = Tel.StatusLine
                TUtilZipLine24.Log.Add(Tel.StatusLine + vbTab)
            End If
            If PhoneTELEPHONYReady Then
                StatusPhoneLabel.Text = Tel.StatusPhone
                TUtilZipLine24.Log.Add(Tel.StatusPhone + vbTab)
            End If

            TUtilZipLine24.Log.Add(vbCrLf)
            Application.DoEvents()

        End While

        Me.Cursor = Cursors.Default
        ButtonStart.Focus()

    End Sub
    Private Sub Stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        ' Only sets the flag; the loop in Start_Click sees it at the top of its next pass, since
        ' its DoEvents call is what lets this handler run.
        TStop = True
    End Sub

    ' Form
    Private Sub TTemp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Hides the log window that Log shows along with this form; the main form goes on using it.
        TUtilZipLine24.Log.Hide()
    End Sub
End Class
