''' <summary>
''' Logs a start message and registers tenDeviceStatusChanged in tenBroadcastDeviceStatusChange.vb
''' as the status-change callback.
''' </summary>
Class tenStartBroadcasts
    Public Sub Main(ByVal Parms As Object)
        hs.WriteLog("tenBroadcasts", "tenBroadcastDeviceStatusChange Monitoring Started")
        hs.RegisterStatusChangeCB("tenBroadcastDeviceStatusChange.vb", "tenDeviceStatusChanged")
    End Sub
End Class
