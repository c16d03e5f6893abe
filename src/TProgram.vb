' Drives a Windows form that programs a telephone adapter and then a radio for one installation.
' Clicking Configure waits until the picked network adapter reports a connection, pauses for the
' radio, and reads the group ID, device and mode into the shared User structure. It then runs
' ConfigTel and ConfigRadio in that order while a progress form shows status. Both steps read
' User, so UserInputsOK must succeed first. Most steps write paired '>' and '<' entries to the
' TUtilZipLine24 log.
Imports System.Text 

Public Class TProgram
    Private DEBUG As Boolean = False

    Const CurrentTelVersion As String = "1.0.1.41"
    Const CurrentRadioVersion As String = "2.17"

    Const MaxPhones As Integer = 2
    ''' <summary>
    ''' The Device value chosen for "Line". ConfigRadio compares User.Device with it to pick address
    ''' suffix 111 rather than 112.
    ''' </summary>
    Const FirstPhone As String = "11"

    Const PingTimeout As Integer = 100
    Const CompexHostIP As String = "192.168.168.250"
    ''' <summary>
    ''' ConfigRadio compares the address the radio answers on with this setting to choose the
    ''' factory password.
    ''' </summary>
    ReadOnly CompexIP As String = My.Settings.Default.CompexIP
    Const CompexFactoryIP As String = "http://192.168.168.1"
    ''' <summary>
    ''' Text is appended to BaseIP with no separator, so the host address ends in 250 on the
    ''' configured base network.
    ''' </summary>
    ReadOnly ConfigHostIP As String = My.Settings.Default.BaseIP & "250"
    ''' <summary>
    ''' Device suffixes ("11", "12", "111", "112") are appended straight onto this prefix to form
    ''' addresses.
    ''' </summary>
    ReadOnly BaseIP As String = My.Settings.Default.BaseIP
    Const Subnet As String = "255.255.255.0"

    Const CompexUser As String = "admin"

    Const ValmezoPass As String = "<admin-password>"
    Const CompexPass As String = "<radio-factory-password>"
    Const CompexPass58 As String = "<radio-password-58>"
    Const CompexPass24 As String = "<radio-password-24>"

    Dim NetSet As New TNetSet
    Dim Progress As New TProgress()


    Dim utf As New UTF8Encoding()

    ''' <summary>
    ''' Shared between methods. UserInputsOK fills GroupID, Device and Mode, and ConfigTel and
    ''' ConfigRadio read them.
    ''' </summary>
    Dim User As MenuItems

    Public Structure MenuItems
        Dim GroupID As String
        Dim Device As String
        Dim Channel As String
        Dim Mode As String
        Dim TelIP As String
        Dim RadioIP As String
        Dim RadioPass As String
        Dim TelVersion As String
        Dim RadioVersion As String
    End Structure

    ''' <summary>
    ''' Makes the form visible and repaints it before logging, so the window shows while the
    ''' company, name, version and start time are written.
    ''' </summary>
    Private Sub TProgram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TUtilZipLine24.Log.Add(">Program Load" & vbCrLf)
        Visible = True
        Update()

        TUtilZipLine24.Log.Add(TUtilZipLine24.ProgramCompany & vbCrLf)
        TUtilZipLine24.Log.Add(TUtilZipLine24.ProgramName & vbCrLf)
        TUtilZipLine24.Log.Add(TUtilZipLine24.ProgramVersion & vbCrLf)
        TUtilZipLine24.Log.Add(Now() & vbCrLf)

        TUtilZipLine24.Log.Add("<Program Load" & vbCrLf)

    End Sub
    Private Sub SetupLibs()

        TUtilZipLine24.Log.Add(">Setup Libs" & vbCrLf)
        TUtilZipLine24.Log.Add("<Setup Libs" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Logs the unload, then blocks for one second through msCountDown before the form closes.
    ''' </summary>
    Private Sub TProgram_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        TUtilZipLine24.Log.Add(">Program Unload" & vbCrLf)
        Visible = True
        Update()

        TUtilZipLine24.Log.Add("<Program Unload" & vbCrLf)
        msCountDown(1000, "")

    End Sub


#Region "NETWORK HELPERS"

    ''' <summary>
    ''' Re-picks the adapter after each Retry until its status reads 2 or the user cancels. On
    ''' Cancel it warns that network settings may not be restored.
    ''' </summary>
    Private Sub CheckUnloadNetworkConnection()

        Dim answer As String

        NetSet.PickAdapter()
        answer = vbRetry
        While answer = vbRetry And NetSet.NetCfg.NetConnectionStatus <> 2
            Update()
            TUtilZipLine24.Log.Add("Network cable: plug in message box request" & vbCrLf)
            answer = MessageBox.Show("     Plug in network" & vbCrLf & "    cable to continue!", TUtilZipLine24.ProgramName & " " & TUtilZipLine24.ProgramVersion, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification, False)
            NetSet.PickAdapter()
        End While
        If answer = vbCancel Then
            TUtilZipLine24.Log.Add("Network cable: plug in message box request" & vbCrLf)
            answer = MessageBox.Show("         Network settings" & vbCrLf & "may not be restored properly!", TUtilZipLine24.ProgramName & " " & TUtilZipLine24.ProgramVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification, False)
            TUtilZipLine24.Log.Add("Network cable: user selected exit with warning" & vbCrLf)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Polls the clock until sec seconds pass, calling DoEvents each turn so the form keeps
    ''' repainting and handling input during the wait.
    ''' </summary>
    Private Sub Wait(ByVal sec)
        Dim BeginTime = Now()
        Dim EndTime = BeginTime.AddSeconds(sec)
        Do Until Now() >= EndTime
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Changes the caller's array in place: each byte is shifted right one bit, then the result is
    ''' decoded as UTF-8.
    ''' </summary>
    Public Shared Function ByteArrayToStr(ByVal ByteArr() As Byte) As String
        Dim utf As New UTF8Encoding()

        Dim ix As Integer

        For ix = 0 To ByteArr.Length - 1
            ' For example, byte 130 becomes 65.
            ByteArr(ix) = ByteArr(ix) >> 1
        Next
        Return utf.GetString(ByteArr)
    End Function

#Region "HELPER COUNTDOWN"

    Delegate Sub msCountDownCallback(interval, symbol)

    ''' <summary>
    ''' Busy-waits on DateAndTime.Timer for interval milliseconds, with no message pumping, so the
    ''' UI freezes meanwhile. For interval 1000, t1 is t0 plus 1 second.
    ''' </summary>
    Public Sub msCountDown(ByVal interval, ByVal symbol)

        Dim t0 As Double = DateAndTime.Timer
        Dim t1 As Double

        t1 = t0 + interval / 1000

        Do While DateAndTime.Timer < t1
            If (DateAndTime.Timer > t0 + 1) Then
                t0 = t0 + 1

            End If
        Loop

    End Sub

#End Region

#Region "CONFIGURE MENU"

    ''' <summary>
    ''' Clears the fields, then fills them from the form. An empty group ID shows a prompt and
    ''' returns Nothing, which a Boolean function turns into False. An exception is logged and also
    ''' gives False.
    ''' </summary>
    Private Function UserInputsOK() As Boolean

        TUtilZipLine24.Log.Add(">CheckUserInputs" & vbCrLf)

        User.GroupID = ""
        User.Device = ""
        User.Mode = ""
        User.Channel = ""

        Try
            If TextBoxGroupID.Text = "" Then
                TUtilZipLine24.Log.Add("Missing Group ID" & vbCrLf)
                MsgBox("Group ID?" & vbCrLf)
                Return Nothing
            Else
                User.GroupID = TextBoxGroupID.Text
            End If

            ' Any device text other than "Line" selects "12".
            If ToolStripComboBoxDevice.Text = "Line" Then
                User.Device = FirstPhone
            Else
                User.Device = "12"
            End If
            User.Mode = ToolStripComboBoxMode.Text


            TUtilZipLine24.Log.Add("... set GroupID  to " & User.GroupID & vbCrLf)
            TUtilZipLine24.Log.Add("... set Device to " & User.Device & vbCrLf)
            If User.Mode = "Modem" Then
                TUtilZipLine24.Log.Add("... Mode is Modem" & vbCrLf)
            Else
                TUtilZipLine24.Log.Add("... Mode is Voice/Fax" & vbCrLf)
            End If
            TUtilZipLine24.Log.Add("... set Channel to 6 (default)" & vbCrLf)


        Catch ex As Exception
            TUtilZipLine24.Log.Add("CheckUserInputs ERROR: " & ex.Message)
            Return Nothing
        End Try

        TUtilZipLine24.Log.Add("<CheckUserInputs" & vbCrLf)

        Return True

    End Function

#End Region


#Region "CONFIGURE"

    ''' <summary>
    ''' Exceptions are logged and shown, as "No Tel Found!" is; Configure then goes on to the radio,
    ''' as it does when no telephone adapter answers.
    ''' </summary>
    Private Sub ConfigTel()

        ' ST503.IP gives "0" when no adapter answers. That case only beeps, stops the marquee and
        ' shows a message.
        Dim ST503 As New T503Telnet()
        TUtilZipLine24.Log.Add(">Tel Config" & vbCrLf)
        Try
            Dim TelIP As String = ST503.IP
            If TelIP <> "0" Then
                ST503.Connect(TelIP)
                ' After the reset, the IP is read again and the connection is reopened on the
                ' address the adapter now answers on.
                ST503.Reset(TelIP)
                TelIP = ST503.IP
                ST503.Connect(TelIP)
                ST503.Config.Config()
                ST503.Config.Device(User.Device, User.Mode)
                ST503.Config.Commit()
                ST503.Config.ExitConfig()
                ' Reboots to BaseIP plus the device suffix, e.g. suffix "11" for Line.
                ST503.Reboot(BaseIP & User.Device)
                ST503.Disconnect()
            Else
                Beep()
                Progress.StopMarquee()
                MsgBox("No Tel Found!", MsgBoxStyle.OkOnly, "Error")
            End If

        Catch ex As Exception
            TUtilZipLine24.Log.Add("Tel Config " & ex.Message & vbCrLf)
            Beep()
            Progress.StopMarquee()
            MsgBox("Tel Config failed: " & ex.Message, MsgBoxStyle.OkOnly, "Error")
        End Try
        TUtilZipLine24.Log.Add("<Tel Config" & vbCrLf)
    End Sub

#Region "ZL-24GX Radio"
    ''' <summary>
    ''' The login password depends on where the radio answers: the factory address uses the factory
    ''' password, and any other address uses CompexPass24. The same password is used for all three
    ''' logins, so the password change to CompexPass24 must stay last.
    ''' </summary>
    Private Sub ConfigRadio()

        Dim Compex As New TCompexZipLine()


        TUtilZipLine24.Log.Add(">Config Radio" & vbCrLf)
        Cursor.Current = Cursors.AppStarting
        Progress.StartMarquee()

        ' "0" marks that no radio was found. Otherwise the password is chosen once and reused for
        ' each login below.
        Dim RadioIP As String = Compex.IP
        Dim RadioPassword As String
        If RadioIP <> "0" Then
            If RadioIP = CompexIP Then
                RadioPassword = CompexPass
            Else
                RadioPassword = CompexPass24
            End If
            Compex.Login(RadioIP, RadioPassword)

            Dim Device As String
            ' Line maps to suffix 111 and the other device to 112. The uploaded settings and each
            ' reboot use this address.
            If User.Device = FirstPhone Then
                Device = BaseIP & "111"
            Else
                Device = BaseIP & "112"
            End If
            Compex.Upload(RadioIP, Device)
            Compex.Reboot(RadioIP, Device)

            ' After each reboot the radio address is read again before logging in, because the
            ' radio may come back on another address.
            RadioIP = Compex.IP
            Compex.Login(RadioIP, RadioPassword)
            ' there is no groupid in a fresh 2.3 image
            Compex.ESSID(RadioIP) = User.GroupID
            Compex.Reboot(RadioIP, Device)

            RadioIP = Compex.IP
            Compex.Login(RadioIP, RadioPassword)
            Compex.Password(RadioIP) = CompexPass24

        Else
            Beep()
            Cursor.Current = Cursors.Default
            Progress.StopMarquee()
            MsgBox("No Radio Found!", MsgBoxStyle.OkOnly, "Error")
        End If

        TUtilZipLine24.Log.Add("<Config Radio" & vbCrLf)

    End Sub

#End Region

    ''' <summary>
    ''' Handles the Configure button. It returns early if the user cancels the cable prompt, and it
    ''' configures nothing when the inputs fail. Otherwise it programs the telephone adapter before
    ''' the radio, as failures in ConfigTel do not stop ConfigRadio.
    ''' </summary>
    Private Sub Configure(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConfigure.Click

        TUtilZipLine24.Log.Add(">Configure" & Now() & vbCrLf)

        Dim answer As String = Nothing
        Dim Caption As String = Nothing
        Dim Text As String = Nothing

        NetSet.PickAdapter()
        answer = vbRetry
        ' Loops while the user keeps choosing Retry and the picked adapter's status is not 2. The
        ' adapter is picked again after each prompt so a newly plugged cable is seen.
        While answer = vbRetry And NetSet.NetCfg.NetConnectionStatus <> 2
            Text = "Connect ethernet port" & vbCrLf & "to device or network!"
            answer = MessageBox.Show(Text, Caption, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            NetSet.PickAdapter()
        End While
        If answer = vbCancel Then Exit Sub

        ' Compex needs time to get settings
        Wait(5)

        Progress.ShowForm()
        Progress.Status("Startup ...")
        ' A False result only beeps and logs. The progress form is hidden either way at the end.
        If UserInputsOK() Then

            Cursor.Current = Cursors.AppStarting
            Progress.StartMarquee()

            Progress.Status("Programming Tel ...")
            Progress.Update()

            ConfigTel()

            Progress.Status("Programming Radio ...")
            Progress.Update()

            ConfigRadio()

            Progress.Status("Programming Done!")
            Cursor.Current = Cursors.Default
            Progress.StopMarquee()
            Beep()
            MsgBox("Done!", MsgBoxStyle.OkOnly, "Program")

        Else
            Beep()
            TUtilZipLine24.Log.Add("User input required")
        End If

        TUtilZipLine24.Log.Add("<Configure done " & Now() & vbCrLf)
        Progress.HideForm()

    End Sub

#End Region


End Class
