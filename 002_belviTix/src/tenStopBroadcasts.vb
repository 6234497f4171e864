''' <summary>
''' Logs that monitoring stopped and calls UnRegisterStatusChangeCB, the counterpart of
''' tenStartBroadcasts.
''' </summary>
Class tenStopBroadcasts

    Public Sub Main(ByVal Parms As Object)
        hs.WriteLog("tenBroadcasts", "tenBroadcastDeviceStatusChange Monitoring Stopped")
        hs.UnRegisterStatusChangeCB("")
    End Sub
End Class
