Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The local web server that hosts the telephone adapter firmware: one listening socket on port
''' 80 of this PC's address on the device network, served by HTTPSession on a background thread.
''' It keeps running until the program ends, so a second Start finds it running and does nothing.
''' </summary>
Public Class THTTPServer

    Private Shared ServerThread As Thread

    Public Shared Sub Start()
        If ServerThread IsNot Nothing AndAlso ServerThread.IsAlive Then Exit Sub

        Dim ServerSocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        ServerSocket.Bind(New IPEndPoint(IPAddress.Parse(My.Settings.Default.BaseIP & "250"), 80))
        ServerSocket.Listen(10)
        TUtilZipLine24.Log.Add("HTTP Server started" & vbCrLf)

        ServerThread = New Thread(AddressOf New HTTPSession(ServerSocket).ProcessThread)
        ServerThread.IsBackground = True
        ServerThread.Start()
    End Sub
End Class
