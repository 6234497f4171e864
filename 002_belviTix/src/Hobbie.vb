''' <summary>
''' Plays a bark sound file, then speaks a feeding reminder.
''' </summary>
Class Hobbie
    Public Sub Main(ByVal Parms As Object)
        hs.PlayWavFileEx("c:\files\sounds\bark.wav", 1, -1, -1, True, "")
        hs.Speak("it is time to feed hobbie", False, "")
    End Sub
End Class
