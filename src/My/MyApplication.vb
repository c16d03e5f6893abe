' Runs at application startup and makes sure a usable network adapter is chosen before the main
' form opens. It asks TNetSet to pick an adapter, and repeats the pick each time the user chooses
' Retry, for as long as NetCfg.NetConnectionStatus is not 2. If the user chooses Cancel, startup
' is cancelled after the splash screen is hidden. Otherwise the chosen adapter is passed to
' StoreAdapter.
Imports Microsoft.VisualBasic.ApplicationServices

Namespace My
    Partial Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, _
             ByVal e As StartupEventArgs) Handles Me.Startup
            ' Parent: Entrance
            ' Selection of the Active Adapter

            ' -------------------- DECLARE ------------------
            Dim Netset As New TNetSet
            Dim Title As String = My.Application.Info.Title + " {0}.{1}.{2}.{3}"
            Dim Version As String = String.Format(Title, _
                                                  My.Application.Info.Version.Major, _
                                                  My.Application.Info.Version.Minor, _
                                                  My.Application.Info.Version.Build, _
                                                  My.Application.Info.Version.Revision)
            Dim DialogR As DialogResult
            Dim Msg As String

            Netset.PickAdapter()
            ' Seeding DialogR with Retry lets the loop test the first pick; if that pick already
            ' reports status 2, the body never runs and no warning appears.
            DialogR = Windows.Forms.DialogResult.Retry

            ' Select iAdapter, default stk500
            While DialogR = Windows.Forms.DialogResult.Retry And _
                   Netset.NetCfg.NetConnectionStatus <> 2

                ' Screen for IPAddress to show adapter
                Msg = "Connect ethernet port" & vbCrLf & _
                      "to device or network!"
                DialogR = MessageBox.Show(Msg, _
                    Version, MessageBoxButtons.RetryCancel, _
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, _
                    MessageBoxOptions.DefaultDesktopOnly, False)
                ' Picking again after every answer refreshes NetCfg, so the loop condition sees
                ' the current status rather than the one read before the prompt.
                Netset.PickAdapter()

            End While

            If DialogR = Windows.Forms.DialogResult.Cancel Then
                If Not Me.SplashScreen Is Nothing Then
                    ' HideSplashScreen needs the splash form's window handle, so this polls every
                    ' 100 ms until the handle exists.
                    While Not Me.SplashScreen.IsHandleCreated
                        Threading.Thread.Sleep(100)
                    End While
                    Me.HideSplashScreen()
                End If
                ' Setting Cancel stops application startup, so the main form is never shown.
                e.Cancel = True
            Else

                ' Reached only when the loop ended on status 2, because a RetryCancel box returns
                ' Cancel when closed any other way.
                Call Netset.StoreAdapter()
            End If


        End Sub
    End Class


End Namespace
