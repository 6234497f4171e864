''' <summary>
''' Writes to the log the integer value of the global variable for each of four devices, named by
''' the device name without spaces, e.g. "JandJBathFan".
''' </summary>
Class DisplayVars
    Public Sub Main(ByVal Parms As Object)
        LogVar("J and J Bath Ceiling Fan")
        LogVar("J and J Bath Ceiling Heat")
        LogVar("J and J Bath Night Light")
        LogVar("J and J Bath Ceiling Light")

    End Sub

    Private Sub LogVar(ByVal DeviceName As String)
        Dim VarName As String

        VarName = DeviceName.Replace(" ", "")
        hs.WriteLog("DisplayVars", VarName & "=" & CType(hs.GetVar(VarName), Integer).ToString)
    End Sub
End Class
