''' <summary>
''' Activates the NightTime UPB link, and turns on the kitchen puck lights only when the house is
''' unoccupied.
''' </summary>
Class NowNightTime
    Public Sub Main(Optional ByVal Parms As String = "")
        hs.SetDeviceValueByName("UPB Device Link NightTime", 1) 'UPB activate
        If hs.IsOffByName("Virtual House Occupied") Then
            hs.ExecX10ByName("Kitchen Counter Puck Lights", "On", 0, 0, False)
        End If
    End Sub
End Class
