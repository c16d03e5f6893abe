#Region " <<<----- History ----->>>"

'   06.06.08    1.5.7.1
'               - ClearCard before upgrade
'   02.01.09    1.6.3.0
'               - Sleep(250) meanwhile A501KillCom(KillAllModules)
'               - Read response until timeout of '>' to handle timing issue
'   30.07.09    1.6.4.1
'               Leave Compex in Stop in B501Get_Click
'               Add B503Ping button
'               ListenToTCPIPAddress in M503, TNetwork, TGs23

#End Region ' <<<----- History ----->>>

#Region " Imports "

Imports System.Environment
Imports System.Net.Sockets
Imports System.Math

#End Region ' Imports

Partial Public Class T503Telnet

#Region " <<< --- Declarations --- >>> "

    ''' <summary>
    ''' Declared WithEvents so D503SetStatus receives the client's Delegate_SetStatus event;
    ''' B501LoadAll_Click uses this client to send the firmware path.
    ''' </summary>
    Private WithEvents M503Client As New TCPSynClient       ' module scope

#End Region ' Declarations

#Region " <<< --- Overrides --- >>> "

    ''' <summary>
    ''' Traps the window-menu and title-bar close: message &amp;H112 with wParam masked by
    ''' &amp;HFFF0 equal to &amp;HF060. The mask drops the low four bits, which Windows sets for its
    ''' own use, so the test would otherwise miss some close requests.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Parent: TGs23
        ' Filter out the SC_CLOSE command  
        If ((m.Msg = &H112) AndAlso _
            ((m.WParam.ToInt32 And &HFFF0) = &HF060)) Then
            ' Sends the close through the same handler as the Close button, so both paths report
            ' errors the same way.
            BClose_Click(Nothing, Nothing)
            m.Result = IntPtr.Zero
            ' Returning before MyBase.WndProc keeps the default handler from acting on the same
            ' close request a second time.
            Return
        End If
        ' All other messages passed on
        MyBase.WndProc(m)
    End Sub

#End Region ' Overrides

#Region " <<< --- Delegates -- >>> "

    Private Delegate Sub DB503SetStatus(ByVal Info As String)

#End Region ' Delegates

#Region " <<< --- Commands --- >>> "

    Private Sub BClose_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles BClose.Click

        ' Parent: TGs23
        Try

            Me.Close()

        Catch Ex As Exception
            MessageBox.Show(Ex.Message, System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                     MessageBoxButtons.OK, MessageBoxIcon.Information, _
                     MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)

        End Try

    End Sub

    Private Sub B501LoadAll_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles B501LoadAll.Click
        ' PROCESS
        ' Parent: TGs23
        Dim SResume As String
        ' IError is set before each stage and added to the caption of the error box, so a failure
        ' during the main-module update shows the method name followed by 25.
        Dim IError As Integer

        Try

            IError = 18
            ' Buttons stay disabled until the whole sequence ends so no second command
            ' interleaves. Finally re-enables them, after an exception too.
            B501LoadAll.Enabled = False
            B503Ping.Enabled = False
            B501Get.Enabled = False
            B501Store.Enabled = False
            B501Up.Visible = False

            IError = 19
            ' Error 4 - Stopwatch start
            TProgress.StartTime = Now
            ' StartTime is set before Show, so the stopwatch that CStopWatch closes counts from
            ' the moment the dialog appears.
            TProgress.Show()

            IError = 20
            ' Error 3 - ClearCard before upgrade
            TProgress.AStatus("Clear card configuration")
            M503Data.Clear()
            Sleep(1000)

            IError = 21
            ' Error 3
            TProgress.AStatus("Enable configuration mode")
            M503Data.Clear()
            ' Commands are written without reading a reply. The 1000 ms pause after each one is
            ' the only spacing between sys edit, forget, exit and update.
            T503TelnetTCP.WriteLine("sys edit")
            Threading.Thread.CurrentThread.Sleep(1000)

            IError = 22
            ' Error 3
            TProgress.AStatus("Clear card configuration")
            M503Data.Clear()

            ' Version 1.5.7.1
            ' Version 3.6 - ClearCard
            T503TelnetTCP.WriteLine("forget")
            Sleep(1000)

            IError = 23
            ' Error 3 - Leave Edit mode
            TProgress.AStatus("Disable configuration mode")
            M503Data.Clear()
            T503TelnetTCP.WriteLine("exit")
            Threading.Thread.CurrentThread.Sleep(1000)

            IError = 25
            ' Error 4 - Update card
            TProgress.AStatus("Update main module")
            M503Data.Clear()
            ' The same CfwPath(0) goes both into this update command and into
            ' M503Client.WriteCommand below.
            T503TelnetTCP.WriteLine("update filename " & CLeoMain.CfwPath(0))
            Threading.Thread.CurrentThread.Sleep(1000)

            IError = 26
            SResume = M503Client.WriteCommand(CLeoMain.CfwPath(0))
            ' In Visual Basic, = treats Nothing and an empty string as equal, so either result
            ' logs error 11 instead of the client's reply.
            If SResume = vbNullString Then
                M503Data.AppendText("Err 11: Grading self-update failed." & NewLine)
            Else
                M503Data.AppendText(SResume)
            End If

            IError = 50
            ' Error 7 - Close Progress
            TProgress.CStopWatch()
            M503Data.AppendText(NewLine)
            Sleep(1000)

            IError = 51
            ' Only when FromEndOfProgram is 0 does the sequence chain into B501Up_Click, which
            ' waits two seconds and then calls ListenToTCPIPAddress(0).
            If CLeoUser.FromEndOfProgram = 0 Then
                B501Up_Click(Nothing, Nothing)
            End If

        Catch Ex As Exception
            MessageBox.Show(Ex.Message, System.Reflection.MethodInfo.GetCurrentMethod.Name + IError.ToString, _
                     MessageBoxButtons.OK, MessageBoxIcon.Information, _
                     MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)

        Finally
            ' Runs after success or failure, so the progress dialog closes and every command
            ' button returns, even when a stage throws.
            TProgress.Close()
            B501LoadAll.Enabled = True
            B503Ping.Enabled = True
            B501Get.Enabled = True
            B501Store.Enabled = True
            B501Up.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Same button lockout and IError captions as B501LoadAll_Click. Of its stages, only "exit" and
    ''' "get filename" with CfwPath(0) send anything; the others clear the log, update the status
    ''' and pause.
    ''' </summary>
    Private Sub B501Get_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles B501Get.Click
        ' PROCESS
        ' Parent: TGs23

        Dim IError As Integer

        Try
            IError = 10
            B501LoadAll.Enabled = False
            B503Ping.Enabled = False
            B501Get.Enabled = False
            B501Store.Enabled = False
            B501Up.Visible = False

            IError = 11
            ' Error 2 - ClearCard before GetCard
            M503Data.Clear()
            TProgress.AStatus("Clear card configuration.")
            Sleep(1000)

            IError = 12
            ' Error 2 - Leave Edit mode
            M503Data.Clear()
            T503TelnetTCP.WriteLine("exit")
            TProgress.AStatus("Stop Edit Mode")
            Sleep(1000)

            IError = 13
            ' Error 2 - Close Com
            M503Data.Clear()
            TProgress.AStatus("Close Com")
            Sleep(1000)

            IError = 14
            T503TelnetTCP.WriteLine("get filename " & CLeoMain.CfwPath(0))
            M503Data.Clear()
            TProgress.AStatus("Get " & CLeoMain.CfwPath(0))
            Sleep(1000)

            IError = 50

        Catch Ex As Exception
            MessageBox.Show(Ex.Message, System.Reflection.MethodInfo.GetCurrentMethod.Name + IError.ToString, _
                     MessageBoxButtons.OK, MessageBoxIcon.Information, _
                     MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)

        Finally
            B501LoadAll.Enabled = True
            B503Ping.Enabled = True
            B501Get.Enabled = True
            B501Store.Enabled = True
            B501Up.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Called both from its button and at the end of B501LoadAll_Click with Nothing arguments. The
    ''' two pauses take two seconds before TNetwork.ListenToTCPIPAddress(0) runs.
    ''' </summary>
    Private Sub B501Up_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles B501Up.Click
        ' Parent: TGs23
        Sleep(1000)

        Sleep(1000)

        Call TNetwork.ListenToTCPIPAddress(0)

    End Sub

    ''' <summary>
    ''' Same call as B501Up_Click, but without the two-second delay.
    ''' </summary>
    Private Sub B503Ping_Click(sender As System.Object, e As System.EventArgs) Handles B503Ping.Click
        ' Ping if adapter is in the same subnet as Compex #0
        Call TNetwork.ListenToTCPIPAddress(0)
    End Sub

#End Region ' Commands

#Region " <<<--- PROCESS --- >>> "

    Private Sub D503SetStatus(ByVal Info As String) Handles M503Client.Delegate_SetStatus
        ' Parent: M503Client
        ' Version 3.6 - Update status
        LStatus.Text = Info
        ' The click handlers block the UI thread with Sleep, so Refresh repaints the label at once
        ' instead of after the handler returns.
        LStatus.Refresh()

    End Sub

#End Region ' <<< PROCESS >>> 

End Class
