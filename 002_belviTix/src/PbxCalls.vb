' Short scripts that act through the shared hs reference: PbxCalls writes each line of a plugin's
' Lines collection to the log, and TwoMethods flips two fixed devices between on and off.
Imports System.Math, System.Reflection, System.Threading, System.Convert
Public Class PbxCalls

    Public Sub Main(ByVal Parms As String)
        ' CType throws InvalidCastException if the returned plugin object is not an HSPI_TEN.HSPI.
        Dim ten As HSPI_TEN.HSPI = CType(hs.Plugin("pelroVex HS Plugin"), HSPI_TEN.HSPI)
        Dim PbxLines As System.Collections.Specialized.StringCollection = ten.Lines
        For Each s As String In PbxLines
            hs.WriteLog("PbxCalls", s)
        Next
    End Sub

End Class
Public Class TwoMethods
    Public Sub ToggleFrontPorch(ByVal Parms As Object)
        ToggleDevice("A1")
    End Sub
    Public Sub ToggleBackPorch(ByVal Parms As Object)
        ToggleDevice("A2")
    End Sub

    Private Sub ToggleDevice(ByVal theDevice As String)
        ' Status 2, 4 or 5 sends Off and status 3 sends On; any other status matches no case, so
        ' nothing is sent.
        Select Case hs.DeviceStatus(theDevice)
            Case 2, 4, 5  'On, Level, Prev Level
                hs.ExecX10(theDevice, "Off", 0, 0, False)
            Case 3 'Off
                hs.ExecX10(theDevice, "On", 0, 0, False)
        End Select
    End Sub

End Class
