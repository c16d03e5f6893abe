''' <summary>
''' Collects log text in a rich text box and saves it to disk. Add can be called from any thread:
''' off the UI thread it re-invokes itself through the AddCallback delegate. Save builds a
''' timestamped file name under a fixed folder, logs that name, and writes the box's text through
''' StrToByteArray.
''' </summary>
Public Class TLog

    Public Shared Function StrToByteArray(ByVal str As String) As Byte()

        Dim encoding As New System.Text.UTF8Encoding()
        Dim bytes As Byte() = encoding.GetBytes(str)

        ' Each UTF-8 byte is shifted left by one bit, so "A" (65) is stored as 130.
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = bytes(i) << 1
        Next

        Return bytes

    End Function

    Delegate Sub AddCallback(ByVal [text] As [String])

    Public Sub Add(ByVal Text As String)

        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.RichTextBox1.InvokeRequired Then

            Dim d As New AddCallback(AddressOf Add)

            ' Invoke waits while the UI thread runs Add, where InvokeRequired is false.
            Me.Invoke(d, New Object() {Text})

        Else
            Me.RichTextBox1.Focus()
            Me.RichTextBox1.AppendText(Text)
            Me.RichTextBox1.SelectionStart = Me.RichTextBox1.TextLength - 2
            Me.RichTextBox1.ScrollToCaret()
            Me.RichTextBox1.Update()

        End If

    End Sub

    Public Sub Save()

        If System.IO.Directory.Exists("c:\valmezo\log") = False Then

            System.IO.Directory.CreateDirectory("c:\valmezo\log")
            Me.Add("Directory c:\valmezo\log created" & vbCrLf)

        End If

        ' The parts are not zero-padded, so 9:05:03 gives "9_5_3".
        Dim szDate As String = [String].Concat(Now.Year.ToString, "_", Now.Month.ToString, "_", Now.Day.ToString, "_", Now.Hour.ToString, "_", Now.Minute.ToString, "_", Now.Second.ToString)

        ' This line is added before the write, so the saved file contains it.
        Me.Add("Log saved to " & "c:\valmezo\log\" & My.Application.Info.Title & "-" & szDate & ".bin" & vbCrLf)

        ' Append is False, so an existing file with the same name is overwritten.
        My.Computer.FileSystem.WriteAllBytes("c:\valmezo\log\" + My.Application.Info.Title & "-" & szDate & ".bin", StrToByteArray(Me.RichTextBox1.Text), False)

    End Sub
End Class
