''' <summary>
''' Main window that puts the computer's network adapter on three static addresses at load and hands
''' the user off to modal tool dialogs from its buttons. The same NetSet instance does the load-time
''' setup and, at closing, picks the adapter, is checked for connection and then restores it, so its
''' state spans the form's life. The Log window starts hidden, receives entries from every stage,
''' can be shown only after a password prompt and is saved as the last step of closing.
''' </summary>
Public Class TUtilZipLine24

    Private NetSet As New TNetSet
    Private Network As New TNetwork
    Private Radio As New TRadioSignalTable
    Private GSUpgrade As New TGSUpgrade

    Public Log As New TLog
    Const ValmezoLogPass As String = "CHANGE_ME"

    Const CompexHostIP As String = "192.168.168.250"
    ReadOnly CompexIP As String = My.Settings.Default.CompexIP
    Const CompexFactoryIP As String = "http://192.168.168.1"
    Const GSHostIP As String = "192.168.2.250"
    ''' <summary>
    ''' BaseIP is used as a prefix, so the setting must end where a host number can follow directly,
    ''' since "250" is appended as text.
    ''' </summary>
    ReadOnly ConfigHostIP As String = My.Settings.Default.BaseIP & "250"
    ReadOnly BaseIP As String = My.Settings.Default.BaseIP
    Const Subnet As String = "255.255.255.0"

    Public ProgramName As String = My.Application.Info.Title
    Public ProgramVersion As String = String.Format("Version {0}.{1}.{2}.{3}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
    Public ProgramCompany As String = My.Application.Info.CompanyName


    ''' <summary>
    ''' Shared, so every instance of this form opens the same configuration dialog.
    ''' </summary>
    Public Shared Program As New TProgram


    Private Sub TUtilZipLine24_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The log window is hidden before any entry is added, so diagnostics stay out of sight
        ' unless the password unlocks them.
        Log.Hide()

        Log.Add(">TUtilZipLine24 Load" & vbNewLine)

        Label1.Text = ProgramVersion

        Control.CheckForIllegalCrossThreadCalls = False
        SetupIPs()

        Log.Add("<TUtilZipLine24 Load" & vbNewLine)
    End Sub

    Private Sub SetupIPs()
        Dim IPAddresses() As String
        Dim SubnetMasks() As String
        Dim DefaultGateway As String
        Dim NetworkAdapters() As String
        Try
            ' All three host addresses get the same mask and the gateway is the configuration host
            ' itself; the adapter list holds one empty entry.
            IPAddresses = New String() {ConfigHostIP, GSHostIP, CompexHostIP}
            SubnetMasks = New String() {Subnet, Subnet, Subnet}
            DefaultGateway = ConfigHostIP
            NetworkAdapters = New String() {""}
            NetSet.SetStaticIP(IPAddresses, SubnetMasks, DefaultGateway, NetworkAdapters)
        Catch ex As Exception
            ' Errors are only reported, so loading finishes even when the static addresses were
            ' not applied.
            MsgBox("NetSet.SetStaticIP - " & ex.ToString)
        End Try
    End Sub

    Private Sub TUtilZipLine24_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Log.Add(">TUtilZipLine24 Unload" & vbNewLine)

        ' The connection check runs before the restore so the adapter can be reconfigured, and the
        ' log is saved last so both unload entries are written.
        CheckUnloadNetworkConnection()
        NetSet.RestoreAdapter()

        Log.Add("<TUtilZipLine24 Unload" & vbNewLine)

        Log.Save()
    End Sub

    Public Sub TUtilZipLine24_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift And e.Alt And e.KeyCode = Keys.E Then
            ' Showing the log needs the password, while the contract combination below hides it
            ' without one.
            If PasswordOK() Then
                Log.Show()
                Log.Add("Detected SHIFT+ALT+E - expand screen" & vbNewLine)
            End If
        End If
        If e.Shift And e.Alt And e.KeyCode = Keys.C Then
            Log.Hide()
            Log.Add("Detected SHIFT+ALT+C - contract screen" & vbNewLine)
        End If
    End Sub

    Private Function PasswordOK() As Object
        Dim password As String
        Dim prompt As String = "Enter password"
        Dim title As String = "Valmezo Diagnostics"
        Dim defaultValue As String = "******"

        password = InputBox(prompt, title, defaultValue)
        ' On a mismatch, including a cancelled prompt or the unchanged default text, the log stays
        ' hidden and the failed attempt is logged.
        If password = ValmezoLogPass Then
            Log.Add("Expand Screen Password OK" & vbNewLine)
            Return True
        End If

        Log.Add("Expand Screen Password Bad" & vbNewLine)
        Return False
    End Function

    Private Sub CheckUnloadNetworkConnection()
        NetSet.PickAdapter()
        Dim retval As String = vbRetry
        ' retval starts at Retry so the loop is entered whenever NetConnectionStatus is not 2.
        ' Cancel ends it.
        Do While retval = vbRetry And NetSet.NetCfg.NetConnectionStatus <> 2
            Me.Update()
            retval = MessageBox.Show("     Plug in network" & vbNewLine & "    cable to continue!", ProgramName & " " & ProgramVersion, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            ' The adapter is picked again after each prompt so the loop condition sees fresh
            ' connection status.
            NetSet.PickAdapter()
        Loop
        If retval = vbCancel Then
            ' Cancel leaves the loop with the cable still unplugged, so the user is warned before
            ' the restore is attempted anyway.
            retval = MessageBox.Show("         Network settings" & vbNewLine & "may not be restored properly!", ProgramName & " " & ProgramVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
        End If
    End Sub

    Private Sub ButtonNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNetwork.Click
        ' Each tool button opens its dialog modally and then returns focus to the log window.
        Network.ShowDialog()
        Log.Focus()
    End Sub

    Private Sub ButtonRadio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRadio.Click
        TTemp.ShowDialog()
        Log.Focus()
    End Sub

    Private Sub ButtonConfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConfigure.Click
        Program.ShowDialog()
        Log.Focus()
    End Sub

    Private Sub ButtonSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSettings.Click
        TSettings.ShowDialog()
        Log.Focus()
    End Sub

    Private Sub ButtonUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpgrade.Click
        GSUpgrade.ShowDialog()
        Log.Focus()
    End Sub

    Public Const DEBUG As Boolean = False
End Class
