''' <summary>
''' Progress window: a status line and a marquee bar. TProgram, TSettings and TGSUpgrade each
''' keep their own instance; the firmware loader screen uses the default instance with StartTime,
''' AStatus and CStopWatch.
''' </summary>
Public Class TProgress

    Public StartTime As DateTime = Now

    Public Sub ShowForm()
        Show()
        Update()
    End Sub

    Public Sub HideForm()
        Hide()
    End Sub

    Public Sub Status(ByVal Text As String)
        LStatus.Text = Text
        LStatus.Refresh()
    End Sub

    Public Sub StartMarquee()
        PBar.Style = ProgressBarStyle.Marquee
    End Sub

    Public Sub StopMarquee()
        PBar.Style = ProgressBarStyle.Blocks
    End Sub

    ''' <summary>
    ''' Shows the status with the time since StartTime.
    ''' </summary>
    Public Sub AStatus(ByVal Text As String)
        Status(Text)
        CStopWatch()
    End Sub

    Public Sub CStopWatch()
        LTime.Text = Now.Subtract(StartTime).ToString("hh\:mm\:ss")
        LTime.Refresh()
    End Sub
End Class
