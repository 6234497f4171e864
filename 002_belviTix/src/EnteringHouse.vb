' Speaks that the house is occupied, then turns the "Virtual House Occupied" device on and sets
' its status string to "Occupied".
Imports System.Enum
Class EnteringHouse
    Public Sub Main(Optional ByVal Parms As String = "")
        Dim DaylightFlash As Boolean
        DaylightFlash = (Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay Or Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay)
        hs.Speak("the house is now occupied")
        hs.ExecX10ByName("Virtual House Occupied", "On", 0, 0, False)
        hs.SetDeviceStringByName("Virtual House Occupied", "Occupied", False)
    End Sub
End Class
