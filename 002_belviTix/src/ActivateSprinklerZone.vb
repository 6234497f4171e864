''' <summary>
''' Turns off X10 units 1 to 6 on house code "_", then turns on the unit named by Parms unless it is
''' "0".
''' </summary>
Class ActivateSprinklerZone
    Public Sub Main(ByVal Parms As Object)
        Dim i As Integer
        Dim S As String = "_"
        Dim code As String

        code = Parms.ToString

        For i = 1 To 6
            hs.ExecX10(S & i.ToString, "Off", 0, 0, False)
        Next

        If code <> "0" Then
            hs.ExecX10(S & code, "On", 0, 0, False)
        End If
    End Sub
End Class
