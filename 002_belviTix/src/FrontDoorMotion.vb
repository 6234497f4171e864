' Plays a doorbell sound, activates the front porch UPB link at once and schedules a Snap_Off of
' that link five minutes later. ScheduleALink does the work: with no delay it sets the link
' device's value to the LinkAction number right away. With a positive delay it rebuilds a named
' event holding that value-set action and starts it through DelayTrigger.
Imports System.Enum
Class FrontDoorMotion
    ''' <summary>
    ''' Members are numbered from 0 in declaration order, and that ordinal is the value written to
    ''' the link device, e.g. Activate=1 and Snap_Off=6.
    ''' </summary>
    Private Enum LinkAction
        Unknown
        Activate
        Deactivate
        Fade_On
        Fade_Off
        Snap_On
        Snap_Off
        Dim_To_10
        Dim_To_20
        Dim_To_30
        Dim_To_40
        Dim_To_50
        Dim_To_60
        Dim_To_70
        Dim_To_80
        Dim_To_90
        Blink
        Last_On_Level
    End Enum
    Public Sub Main(ByVal Parms As Object)
        Dim DaylightFlash As Boolean

        DaylightFlash = (Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay Or Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay)
        hs.PlayWavFileEx("c:\files\sounds\doorbell3.wav", 1, -1, -1, True, "*")
        ScheduleALink("UPB Device Link Front Porch Link", LinkAction.Activate)
        ScheduleALink("UPB Device Link Front Porch Link", LinkAction.Snap_Off, 5 * 60)
    End Sub
    Private Sub ScheduleALink(ByVal LinkName As String, ByVal Action As LinkAction, Optional ByVal DelaySeconds As Integer = 0)
        Dim i As Integer
        Dim objEvent As Scheduler.Classes.EventClass
        Dim s As String

        ' IndexOf returns 0 only when the name starts with the prefix, so any other name is logged
        ' and rejected.
        If LinkName.IndexOf("UPB Device Link") <> 0 Then
            hs.WriteLog("ScheduleALink", "Error, '" & LinkName & "' is not a UPB Link Device")
            Exit Sub
        End If
        ' The event name is unique per link and action, e.g. "Delayed_UPB Device Link Front Porch
        ' Link_Snap_Off".
        s = "Delayed_" & LinkName & "_" & GetName(GetType(LinkAction), Action)
        If DelaySeconds <= 0 Then
            hs.SetDeviceValueByName(LinkName, Action)
            Exit Sub
        End If
        ' Dropping the same-named event and the pending delayed entry first means a repeat trigger
        ' restarts the countdown rather than adding a second event.
        hs.DeleteEvent(s)
        hs.RemoveDelayedEvent(hs.GetDeviceCode(LinkName))
        i = hs.NewEventGetRef(s)
        objEvent = hs.GetEventByRef(i)
        objEvent.misc = 16 'in script so show it in Elements
        objEvent.ev_abs_time = Scheduler.Classes.trigger_type_values.EXACT_TIME
        hs.AddAction(i, Scheduler.Classes.action_type_value.DEVICE, hs.GetDeviceRefByName(LinkName), "Value Set", Action, GetName(GetType(LinkAction), Action))
        hs.DelayTrigger(DelaySeconds, s)
    End Sub
End Class
