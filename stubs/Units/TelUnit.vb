''' <summary>
''' A telephone adapter's telnet session as T503Telnet and TZipLineGrandstreamHT503Telnet read it:
''' a banner asking the password, then one reply a line, each ending in a prompt. The lines that
''' arrive together are answered in one write.
''' </summary>
Public Class TelUnit
    Inherits Unit

    ''' <summary>
    ''' The configuration in use: the committed keys, with the sets and unsets since.
    ''' </summary>
    Private Working As Dictionary(Of String, String)

    Protected Overrides ReadOnly Property Port As Integer
        Get
            Return 23
        End Get
    End Property

    Private Function Saved() As Dictionary(Of String, String)
        Return State.Where(Function(Pair) IsNumeric(Pair.Key)).ToDictionary(Function(Pair) Pair.Key, Function(Pair) Pair.Value)
    End Function

    Protected Overrides Function BootAddress() As String
        Working = Saved()
        If Working.ContainsKey("12") Then Return Setting("BaseIP") & Working("12")
        Return Setting("GSIP")
    End Function

    Protected Overrides Sub Serve(ByVal Stream As NetworkStream)
        Dim LoggedIn As Boolean = False
        Dim Confirming As Boolean = False
        Dim Pending As String = ""
        Dim Buffer(4095) As Byte
        Send(Stream, "Grandstream HT503 Telnet" & vbCrLf & "Password: ")
        Do
            Dim Count As Integer = Stream.Read(Buffer, 0, Buffer.Length)
            If Count = 0 Then Exit Do
            Pending &= Encoding.ASCII.GetString(Buffer, 0, Count)
            Dim Reply As String = ""
            Dim AfterReply As Action = Nothing
            While Pending.Contains(vbLf)
                Dim Line As String = Pending.Substring(0, Pending.IndexOf(vbLf)).Trim
                Pending = Pending.Substring(Pending.IndexOf(vbLf) + 1)
                Say(Name & " < " & If(LoggedIn, Line, "(password)"))
                Dim Words() As String = Line.Split(New Char() {" "c}, 3)
                Dim Answer As String
                If Not LoggedIn Then
                    LoggedIn = True
                    Answer = "Welcome"
                ElseIf Confirming Then
                    Confirming = False
                    If Line = "y" Then
                        Answer = "Resetting to factory settings ..."
                        AfterReply = Sub() Restart(AddressOf ForgetCommitted)
                    Else
                        Answer = "Reset cancelled"
                    End If
                Else
                    Select Case Words(0)
                        Case "config", "exit", ""
                            Answer = ""
                        Case "get"
                            Answer = Words(1) & " = " & If(Working.ContainsKey(Words(1)), Working(Words(1)), "(not set)")
                        Case "set"
                            Working(Words(1)) = If(Words.Length > 2, Words(2), "")
                            Answer = "OK"
                        Case "unset"
                            Working.Remove(Words(1))
                            Answer = "OK"
                        Case "commit"
                            ForgetCommitted()
                            For Each Pair As KeyValuePair(Of String, String) In Working
                                State(Pair.Key) = Pair.Value
                            Next
                            Answer = "Configuration committed"
                        Case "status"
                            Answer = Status()
                        Case "reset"
                            Confirming = True
                            Answer = "Reset to factory settings? (y/n)"
                        Case "reboot"
                            Answer = "Rebooting ..."
                            AfterReply = Sub() Restart(Sub() Return)
                        Case Else
                            Answer = "Unknown command: " & Words(0)
                    End Select
                End If
                Reply &= If(Answer = "", "", Answer & vbCrLf) & "HT503> "
            End While
            If Reply <> "" Then
                Send(Stream, Reply)
            End If
            If AfterReply IsNot Nothing Then
                Say(Name & ": " & Reply.Trim)
                AfterReply()
            End If
        Loop
    End Sub

    ''' <summary>
    ''' "Main -- " and the version; the phone port's state at character 356 of the reply and the
    ''' line port's at 396.
    ''' </summary>
    Private Function Status() As String
        Dim Text As String = "Product Model: HT503" & vbCrLf & "Main -- " & Me("Version").PadRight(11) & vbCrLf
        Text = Text.PadRight(347) & "FXS --  " & Me("Phone").PadRight(32)
        Return Text & "FXO --  " & Me("Line").PadRight(10)
    End Function

    ''' <summary>
    ''' Forgets the committed configuration, as a reset does; commit then writes the working one.
    ''' </summary>
    Private Sub ForgetCommitted()
        For Each Key As String In Saved().Keys
            State.Remove(Key)
        Next
    End Sub

    ''' <summary>
    ''' With key 238 at 0 the unit fetches ht503base.bin from the server that key 192 names and
    ''' takes the file's first line as its version.
    ''' </summary>
    Protected Overrides Sub AfterBoot()
        If Me("238") <> "0" OrElse Me("192") = "" Then Exit Sub
        Try
            Dim Request As HttpWebRequest = WebRequest.Create("http://" & Me("192") & "/ht503base.bin")
            Request.Timeout = 5000
            Using Reader As New IO.StreamReader(Request.GetResponse().GetResponseStream())
                Me("Version") = Reader.ReadLine().Trim
            End Using
            Say(Name & ": firmware " & Me("Version") & " loaded from " & Me("192"))
        Catch ex As Exception
            Say(Name & ": firmware download failed: " & ex.Message)
        End Try
    End Sub
End Class
