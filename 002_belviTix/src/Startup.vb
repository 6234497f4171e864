''' <summary>
''' Logs that scripting works, then launches Speaker.exe if Speaker is not running.
''' </summary>
Class Startup
    Public Sub Main(ByVal Parms As Object)
        hs.WriteLog("Startup", "Scripting is OK")
        If Not hs.IsApplicationRunning("Speaker") Then
            hs.Launch("Speaker.exe", "", "", -1)
        End If
    End Sub
End Class
