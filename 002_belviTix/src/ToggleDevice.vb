''' <summary>
''' Flips the X10 device whose code is Parms: status 2, 4 or 5 sends Off, 3 sends On, any other
''' status nothing.
''' </summary>
Class ToggleDevice
    Public Sub Main(ByVal Parms As Object)
        Dim s As String = Parms.ToString
        Dim status As Integer
        status = hs.DeviceStatus(s)
        Select Case status
            Case 2, 4, 5
                hs.ExecX10(Parms, "Off", 0, 0, False)
            Case 3
                hs.ExecX10(Parms, "On", 0, 0, False)
        End Select
    End Sub
End Class
