Imports System.Net.Sockets
Imports System.Threading
Imports System.Net
Imports System.IO
Imports System.Text


''' <summary>
''' Serves files from the application's deployment data folder over one listening socket. Each
''' accepted connection is logged and then handled on its own thread.
''' </summary>
Public Class HTTPSession
    Dim serverSocket As Socket
    Dim clientSocket As Socket

    Public Sub New(ByVal serverSocket As Socket)
        Me.serverSocket = serverSocket
    End Sub

    ''' <summary>
    ''' Runs forever, blocking in Accept. An exception is logged and the loop goes on to the next
    ''' connection.
    ''' </summary>
    Public Sub ProcessThread()

        While True

            Try
                clientSocket = serverSocket.Accept()

                Dim ep As IPEndPoint = clientSocket.RemoteEndPoint
                Dim lep As IPEndPoint = serverSocket.LocalEndPoint
                TUtilZipLine24.Log.Add("Client: " & ep.Address.ToString & ":" & ep.Port.ToString)
                TUtilZipLine24.Log.Add("Server: " & lep.Address.ToString & ":" & lep.Port.ToString)
                ' ProcessRequest takes no argument and reads the socket from the clientSocket
                ' field, so each connection gets a session of its own that the next Accept leaves
                ' alone.
                Dim Session As New HTTPSession(serverSocket)
                Session.clientSocket = clientSocket
                Dim pThread As New Thread(AddressOf Session.ProcessRequest)
                pThread.Start()
            Catch err As Exception

                TUtilZipLine24.Log.Add(err.StackTrace)

                If clientSocket.Connected Then
                    clientSocket.Close()
                End If

            End Try

        End While

    End Sub

    Protected Sub ProcessRequest()

        ' The upper bound is 1024, so the buffer holds 1025 bytes.
        Dim b As Byte() = New [Byte](1024) {}
        Dim numBytes As Integer

        Dim httpRequest As String = Nothing

        Dim DefaultFile As String = "ht503base.bin"

        Try
            ' A single Receive, which waits for the request to arrive; nothing is read after that.
            numBytes = clientSocket.Receive(b, 0, b.Length, SocketFlags.None)
            httpRequest = System.Text.Encoding.ASCII.GetString(b, 0, numBytes)
            TUtilZipLine24.Log.Add("HTTP Request: ")

            If httpRequest <> "" Then

                TUtilZipLine24.Log.Add(httpRequest)

                Dim DefaultDir As String
                DefaultDir = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.DataDirectory & "\"
                TUtilZipLine24.Log.Add("Tel Firmware: " & DefaultDir & vbCrLf)

                ' The base firmware file must be present before any request is answered, including
                ' requests for other files. If it is missing, a message box is shown and the
                ' connection is closed with nothing sent.
                If Not System.IO.File.Exists(DefaultDir & DefaultFile) Then

                    TUtilZipLine24.Log.Add("Cannot find " & DefaultDir & DefaultFile & vbCrLf)
                    clientSocket.Close()

                    Beep()
                    MsgBox("Tel Firmware File Not Found", MsgBoxStyle.OkOnly, "Error")

                    Exit Sub

                End If


                Dim gDefaultPage As String = "index.htm"

                ' Only the first two space-separated words are used. "GET /fw/a.bin HTTP/1.1"
                ' gives "GET" and "/fw/a.bin".
                Dim sequenceArray As String() = httpRequest.Trim.Split(New [Char]() {" "c})

                If sequenceArray(0).Trim.ToUpper.Equals("GET") Then

                    Dim getPath As String = sequenceArray(1).Trim

                    ' DefaultDir already ends in a backslash, so the leading slash is dropped
                    ' before joining.
                    If getPath.StartsWith("/") Then
                        getPath = getPath.Substring(1)
                    End If

                    ' "" becomes "index.htm", and "fw/" becomes "fw/index.htm".
                    If getPath.EndsWith("/") Or getPath.Equals("") Then
                        getPath &= gDefaultPage
                    End If

                    ' Both paths are made absolute so ".." segments resolve before the prefix
                    ' test. "../x.bin" ends up above baseDir and is refused.
                    Dim baseDir As String = Path.GetFullPath(DefaultDir)
                    getPath = Path.GetFullPath(DefaultDir & getPath)

                    If Not getPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
                        TUtilZipLine24.Log.Add("Request outside " & DefaultDir & vbCrLf)
                        If clientSocket.Connected Then
                            clientSocket.Close()
                        End If
                        Exit Sub
                    End If

                    sendHTMLResponse(getPath)

                Else

                    Dim notImplemented As String = DefaultDir & "index.htm"
                    sendHTMLResponse(notImplemented)

                End If
            Else
                TUtilZipLine24.Log.Add("HTTP Request is Blank" & vbCrLf)
                clientSocket.Close()
            End If

        Catch err As Exception

            TUtilZipLine24.Log.Add(err.StackTrace)

            If clientSocket.Connected Then
                clientSocket.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sends a 200 header, then the file's bytes as the body, then closes the socket.
    ''' </summary>
    Private Sub sendHTMLResponse(ByVal filePath As String)
        Try
            ' The file's bytes as they are, firmware included. Content-Length is taken from this
            ' array, so the header matches the bytes actually sent.
            Dim fileContentArray As Byte() = File.ReadAllBytes(filePath)

            Dim htmlHeader As String = "HTTP/1.0 200 OK" & vbCrLf & _
                "Server: WebServer 1.0" & vbCrLf & _
                "Content-Length: " & fileContentArray.Length & vbCrLf & _
                "Content-Type: " & _
                "application/octet-stream" & vbCrLf & vbCrLf
            Dim headerArray As Byte() = System.Text.Encoding.ASCII.GetBytes(htmlHeader)

            TUtilZipLine24.Log.Add("HTML Header: " & vbCrLf & htmlHeader)

            'Send HTTP (HTML) Header
            clientSocket.Send(headerArray, 0, headerArray.Length, SocketFlags.None)

            'Send HTML Page.
            clientSocket.Send(fileContentArray, 0, fileContentArray.Length, SocketFlags.None)

            clientSocket.Shutdown(SocketShutdown.Both)
            clientSocket.Close()

        Catch err As Exception

            TUtilZipLine24.Log.Add(err.StackTrace)

            If clientSocket.Connected Then
                clientSocket.Close()
            End If
        End Try
    End Sub

End Class
