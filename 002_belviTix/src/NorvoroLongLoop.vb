''' <summary>
''' Enforces run-time limits on fans and heaters. Each checked device that is on, with DeviceTime
''' above its threshold, is switched off. The limits are 45 for the J and J and Master bath fans, 90
''' for the hot-tub fan and 30 for the rest. The cedar closet device "]6" is never switched; above
''' 15 it only triggers a spoken warning, which repeats on every call while the device stays on.
''' Each check is independent of the others. Last, any AC line status other than 1 announces that
''' the UPS is offline, with the battery percentage.
''' </summary>
Class NorvoroLongLoop
    Public Sub Main(ByVal Parms As Object)
        If hs.IsOn("]6") Then
            If hs.DeviceTime("]6") > 15 Then
                hs.Speak("The cedar closet door is open", False, "")
            End If
        End If

        If hs.IsOnByName("J and J Bath Ceiling Fan") Then
            If hs.DeviceTimeByName("J and J Bath Ceiling Fan") > 45 Then
                hs.ExecX10ByName("J and J Bath Ceiling Fan", "Off", 0, 0, False)
            End If
        End If
        If hs.IsOnByName("Master Bath Fan") Then
            If hs.DeviceTimeByName("Master Bath Fan") > 45 Then
                hs.ExecX10ByName("Master Bath Fan", "Off", 0, 0, False)
            End If
        End If
        If hs.IsOnByName("J and J Bath Ceiling Heat") Then
            If hs.DeviceTimeByName("J and J Bath Ceiling Heat") > 30 Then
                hs.ExecX10ByName("J and J Bath Ceiling Heat", "Off", 0, 0, False)
            End If
        End If
        If hs.IsOnByName("Basement Bath Fan") Then
            If hs.DeviceTimeByName("Basement Bath Fan") > 30 Then
                hs.ExecX10ByName("Basement Bath Fan", "Off", 0, 0, False)
            End If
        End If
        If hs.IsOnByName("Basement Bath Heat") Then
            If hs.DeviceTimeByName("Basement Bath Heat") > 30 Then
                hs.ExecX10ByName("Basement Bath Heat", "Off", 0, 0, False)
            End If
        End If
        If hs.IsOnByName("Guest Bathroom Fan") Then
            If hs.DeviceTimeByName("Guest Bathroom Fan") > 30 Then
                hs.ExecX10ByName("Guest Bathroom Fan", "Off", 0, 0, False)
            End If
        End If
        If hs.IsOnByName("Basement Hot Tub Fan") Then
            If hs.DeviceTimeByName("Basement Hot Tub Fan") > 90 Then
                hs.ExecX10ByName("Basement Hot Tub Fan", "Off", 0, 0, False)
            End If
        End If
        If hs.DeviceValueByName("tenHsPower AC Line Status") <> 1 Then
            hs.Speak("UPS Offline, Battery Level is " & CStr(hs.DeviceValueByName("tenHsPower Battery Life Percent")) & " Percent", False, "")
        End If
    End Sub
End Class
