''' <summary>
''' TCompexZipLine as TTemp uses it: the replies are fetched by whole address, and the readings
''' take the reply alone (the first station's signal, the client's RSSI).
''' </summary>
Public Class TTCompexZipLine
    Inherits TCompexZipLine

    ''' <summary>
    ''' TCompexZipLine's fetches take the digits that follow BaseIP &amp; "1", so 1.1.1.111 is
    ''' passed on as "11".
    ''' </summary>
    Private Function Station(ByVal IP As String) As String
        Return IP.Substring(Len(My.Settings.Default.BaseIP & "1"))
    End Function

    Public Shadows Function GetAPStatisticsReply(ByVal IP As String) As String
        Return MyBase.GetAPStatisticsReply(Station(IP))
    End Function

    Public Shadows Function GetClientInfoReply(ByVal IP As String) As String
        Return MyBase.GetClientInfoReply(Station(IP))
    End Function

    Public Shadows Class APStatisticsFromReply
        Inherits TCompexZipLine.APStatisticsFromReply

        ''' <summary>
        ''' The signal of the first station the access point lists, station 0.
        ''' </summary>
        Public Overloads ReadOnly Property SS(ByVal infostring) As String
            Get
                Return MyBase.SS(0, infostring)
            End Get
        End Property
    End Class

    Public Shadows Class ClientInfoFromReply
        Inherits TCompexZipLine.ClientInfoFromReply
    End Class
End Class
