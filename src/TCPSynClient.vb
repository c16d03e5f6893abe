''' <summary>
''' Command client of the firmware loader screen (T503Telnet.vb). It works on the telnet session
''' that T503Telnet.Connect opened, and reports each step through Delegate_SetStatus.
''' </summary>
Public Class TCPSynClient

    Public Event Delegate_SetStatus(ByVal Info As String)

    ''' <summary>
    ''' Sends the text as one command and returns the unit's reply.
    ''' </summary>
    Public Function WriteCommand(ByVal Text As String) As String
        RaiseEvent Delegate_SetStatus("Sending " & Text)
        WriteCommand = T503Telnet.SendCommand(Text & vbCrLf)
        RaiseEvent Delegate_SetStatus("Reply received")
    End Function
End Class

''' <summary>
''' One command line over the same telnet session.
''' </summary>
Public Module T503TelnetTCP

    Public Sub WriteLine(ByVal Text As String)
        T503Telnet.SendCommand(Text & vbCrLf)
    End Sub
End Module

''' <summary>
''' The firmware file that the loader names: the base file that HTTPSession hosts.
''' </summary>
Public Module CLeoMain
    Public CfwPath() As String = {"ht503base.bin"}
End Module

''' <summary>
''' 0: Load All goes on into Up.
''' </summary>
Public Module CLeoUser
    Public FromEndOfProgram As Integer = 0
End Module
