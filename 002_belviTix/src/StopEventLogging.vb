' Sets bit 16384 in the misc flags of the named event, the bit StartEventLogging clears; other
' bits keep their values.
Imports Scheduler.Classes

Class StopEventLogging
    Public Sub Main(ByVal Parms As Object)
        StopLogging("NORVORO Loop")
    End Sub

    Private Sub StopLogging(ByVal EventName As String)
        Dim ThisEvent As EventClass

        ThisEvent = hs.GetEventEx(EventName)
        ThisEvent.misc = ThisEvent.misc Or 16384
    End Sub

End Class
