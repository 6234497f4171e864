' Clears bit 16384 in the misc flags of the named event, the bit StopEventLogging sets, leaving
' other bits unchanged.
Imports Scheduler.Classes

Class StartEventLogging
    Public Sub Main(ByVal Parms As Object)
        StartLogging("NORVORO Loop")
    End Sub

    Private Sub StartLogging(ByVal EventName As String)
        Dim ThisEvent As EventClass

        ThisEvent = hs.GetEventEx(EventName)
        ThisEvent.misc = ThisEvent.misc And Not 16384
    End Sub

End Class
