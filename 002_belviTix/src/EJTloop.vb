''' <summary>
''' Logs and sets a paired device to value 2 when device "[23" stays on past DeviceTime 10 or device
''' "[11" past 15.
''' </summary>
Class EJTloop
    Public Sub Main(ByVal Parms As Object)
        If hs.IsOn("[23") Then
            If hs.DeviceTime("[23") > 10 Then
                hs.WriteLog("EJTloop", "Side Porch Light Turned OFF")
                hs.SetDeviceValue("\7", 2)
            End If
        End If
        If hs.IsOn("[11") Then
            If hs.DeviceTime("[11") > 15 Then
                hs.WriteLog("EJTloop", "Front Porch Light Turned OFF")
                hs.SetDeviceValue("\2", 2)
            End If
        End If

    End Sub
End Class
