''' <summary>
''' Turns the named lights on at once and queues a delayed event that turns them off after the
''' number of seconds passed as the script parameter. Each run deletes the earlier same-named event
''' and pending delay first, so a repeat restarts the countdown rather than stacking timers.
''' </summary>
Class BasementMotion
    Public Sub Main(ByVal Parms As Object)
        Dim DelaySeconds As Integer
        Dim IsDark As Boolean

        ' A parameter that is not a whole number makes this implicit conversion throw.
        DelaySeconds = Parms.ToString
        IsDark = (Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay) Or (Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay)

        hs.ExecX10ByName("Basement Hot Tub Xmas Lights", "ON", 0, 0, False)

        ScheduleADeviceCommand("Basement Hot Tub Xmas Lights", "OFF", DelaySeconds)

    End Sub

    Private Sub ScheduleADeviceCommand(ByVal DeviceName As String, ByVal Action As String, ByVal DelaySeconds As Integer)
        Dim x10Name As String
        Dim EventRef As Integer
        Dim ThisEvent As Scheduler.Classes.EventClass

        x10Name = "Delayed_" & DeviceName & "_" & Action
        hs.DeleteEvent(x10Name)
        hs.RemoveDelayedEvent(hs.GetDeviceCode(DeviceName)) 'remove any previously scheduled
        EventRef = hs.NewEventGetRef(x10Name)
        ThisEvent = hs.GetEventByRef(EventRef)
        ThisEvent.misc = 16 'enabled but do not log this scheduled event
        ThisEvent.ev_abs_time = Scheduler.Classes.trigger_type_values.REL_TIMER
        hs.AddAction(EventRef, Scheduler.Classes.action_type_value.DEVICE_CMD, hs.GetDeviceRefByName(DeviceName), Action)
        hs.DelayTrigger(DelaySeconds, x10Name)
    End Sub

End Class
