' Turns on five named UPB links immediately and schedules each to turn off later. Main calls
' LinkOnInterval for each link, which activates it and, only for a positive off delay, deactivates
' it. Each of those sets the device value directly when its delay is zero or less; otherwise
' ScheduleALink builds a named delayed event carrying the matching On or Off command.
Imports Scheduler.Classes

Class CarButtonPressed


    ''' <summary>
    ''' These values match the device values written directly: 1 for on, 2 for off.
    ''' </summary>
    Private Enum LinkAction
        Activate = 1
        Deactivate = 2
    End Enum

    Public Sub Main(Optional ByVal pParms As String = "")
        Dim OnDelaySeconds As Integer
        Dim OffDelaySeconds As Integer

        OnDelaySeconds = 0
        ' 10 * 30 = 300 seconds, so the links go off five minutes after the press.
        OffDelaySeconds = 10 * 30
        LinkOnInterval("UPB Device Link Front Porch Link", OnDelaySeconds, OffDelaySeconds)
        LinkOnInterval("UPB Device Link Coach Lights Link", OnDelaySeconds, OffDelaySeconds)
        LinkOnInterval("UPB Device Link Garage Ceiling Link", OnDelaySeconds, OffDelaySeconds)
        LinkOnInterval("UPB Device Link Side Porch Link", OnDelaySeconds, OffDelaySeconds)
        LinkOnInterval("UPB Device Link Garage Outdoor Link", OnDelaySeconds, OffDelaySeconds)
    End Sub

    Private Sub LinkOnInterval(ByVal LinkName As String, ByVal OnDelaySeconds As Integer, ByVal OffDelaySeconds As Integer)
        ActivateALink(LinkName, OnDelaySeconds)
        If OffDelaySeconds > 0 Then
            DeactivateALink(LinkName, OffDelaySeconds)
        End If
    End Sub

    Private Sub ActivateALink(ByVal LinkName As String, ByVal OnDelaySeconds As Integer)
        If OnDelaySeconds <= 0 Then
            hs.SetDeviceValueByName(LinkName, 1)
        Else
            ScheduleALink(LinkName, LinkAction.Activate, OnDelaySeconds)
        End If

    End Sub

    Private Sub DeactivateALink(ByVal LinkName As String, ByVal OffDelaySeconds As Integer)
        If OffDelaySeconds <= 0 Then
            hs.SetDeviceValueByName(LinkName, 2)
        Else
            ScheduleALink(LinkName, LinkAction.Deactivate, OffDelaySeconds)
        End If
    End Sub

    Private Sub ScheduleALink(ByVal LinkName As String, ByVal Action As LinkAction, ByVal DelaySeconds As Integer)
        Dim x10Name As String
        Dim EventRef As Integer
        Dim ThisEvent As EventClass

        ' For example, "UPB Device Link Front Porch Link" with Deactivate gives "Delayed_UPB
        ' Device Link Front Porch Link_Deactivate".
        x10Name = "Delayed_" & LinkName & "_"
        Select Case Action
            Case LinkAction.Activate
                x10Name &= "Activate"
            Case LinkAction.Deactivate
                x10Name &= "Deactivate"
        End Select
        ' Deleting the event of that name first keeps reruns from piling up copies.
        hs.DeleteEvent(x10Name)

        hs.RemoveDelayedEvent(hs.GetDeviceCode(LinkName)) 'remove any previously scheduled
        EventRef = hs.NewEventGetRef(x10Name)
        ThisEvent = hs.GetEventByRef(EventRef)
        ThisEvent.misc = 16 'enabled but do not log this scheduled event
        ThisEvent.ev_abs_time = trigger_type_values.REL_TIMER
        Select Case Action
            Case LinkAction.Activate
                hs.AddAction(EventRef, action_type_value.DEVICE_CMD, hs.GetDeviceRefByName(LinkName), "On", 1, "Activate")
            Case LinkAction.Deactivate
                hs.AddAction(EventRef, action_type_value.DEVICE_CMD, hs.GetDeviceRefByName(LinkName), "Off", 2, "Deactivate")
        End Select
        ' The relative-timer event set above runs DelaySeconds after this call.
        hs.DelayTrigger(DelaySeconds, x10Name)

    End Sub

End Class
