' Sample scripts that drive home-automation devices through the hs object. The two motion handlers
' switch a porch light on and pass an optional delay, defaulting to 60, to ScheduleDeviceAction.
' ScheduleDeviceAction deletes any pending event of the same name and creates a relative-timer
' event that sends the off command when the delay expires, so repeated motion restarts the
' countdown. The other classes read a device status and either toggle it or store it as text,
' register value and graphic lists for one device, and log every device, restarting the scan
' whenever the device count changes.
Imports Scheduler
Imports Scheduler.Classes

Class MultipleEntryPoints

    Public Sub FrontDoorMotion(ByVal Parms As Object)
        Dim Delay As Integer

        ' An empty parameter falls back to 60. Any other text must be numeric, or CInt fails.
        If Parms.ToString.Length < 1 Then
            Delay = 60
        Else
            Delay = CInt(Parms.ToString)
        End If

        ' turn on the light
        hs.ExecX10ByName("OutSide Front Porch", "ON", 0, 0, False)
        ' schedule it to be turn off
        ScheduleDeviceAction("Outside Front Porch", "OFF", Delay)

    End Sub

    Public Sub BackDoorMotion(ByVal Parms As Object)
        Dim Delay As Integer

        If Parms.ToString.Length < 1 Then
            Delay = 60
        Else
            Delay = CInt(Parms.ToString)
        End If

        ' turn on the light
        hs.ExecX10ByName("OutSide Back Porch", "ON", 0, 0, False)
        ' schedule it to be turn off
        ScheduleDeviceAction("Outside Back Porch", "OFF", Delay)

    End Sub

    Private Sub ScheduleDeviceAction(ByVal theDevice As String, ByVal theAction As String, ByVal theDelay As Integer)
        Dim EventName As String
        Dim EventRef As Integer
        Dim Event_action As Classes.EventClass
        Dim err As String

        ' The name is fixed per device and action, for example "Delayed_Outside Back Porch_OFF",
        ' so a later trigger finds and replaces the same event.
        EventName = "Delayed_" & theDevice & "_" & theAction.ToString

        ' A zero or negative delay sends the command at once and creates no event.
        If theDelay <= 0 Then
            'just do it
            hs.ExecX10ByName(theDevice, theAction, 0, 0, False)
            Exit Sub
        End If

        ' first delete any sending off of the light event that is already scheduled - whether the original or a previous trigger
        hs.DeleteEvent(EventName)
        ' This also clears delayed events queued for the device's code, not just the named event.
        hs.RemoveDelayedEvent(hs.GetDeviceCode(theDevice), "")

        ' create the event
        EventRef = hs.NewEventGetRef(EventName)

        ' get a reference to the event object
        Event_action = hs.GetEventByRef(EventRef)
        ' set the time of the event object to AFTER the trigger time passed
        Event_action.misc = 16

        Event_action.ev_abs_time = Scheduler.Classes.trigger_type_values.RELATIVETIMER

        ' The action is attached before the delay is started below, so the event already has
        ' something to run when it fires.
        err = hs.AddAction(EventRef, Scheduler.Classes.action_type_value.DEVICE_CONTROL, hs.GetDeviceRefByName(theDevice), theAction, Nothing, Nothing, Nothing)

        hs.DelayTrigger(theDelay, EventName)
    End Sub
End Class

Class ToggleDeviceSample
    Public Sub Main(ByVal Parms As String)
        Dim dev As String
        Dim dvalue As Integer

        dev = Parms.ToString
        dvalue = hs.DeviceStatus(dev)
        ' Statuses 4 to 5 and 2 are switched off and 3 is switched on, matching the DIM, ON and
        ' OFF labels used in SaveDeviceStatusIntoDeviceString.
        Select Case dvalue
            Case 4 To 5
                hs.ExecX10(Parms, "Off", 0, 0, False)
            Case 3
                hs.ExecX10(Parms, "On", 0, 0, False)
            Case 2
                hs.ExecX10(Parms, "Off", 0, 0, False)
        End Select
    End Sub
End Class

Class SaveDeviceStatusIntoDeviceString
    Public Sub Main(ByVal Parms As Object)
        Dim dev As String
        Dim dvalue As Integer

        dev = Parms.ToString
        dvalue = hs.DeviceStatus(dev)
        Select Case dvalue
            Case 4 To 5
                hs.SetDeviceString(dev, "DIM", False)
            Case 2
                hs.SetDeviceString(dev, "ON", False)
            Case 3
                hs.SetDeviceString(dev, "OFF", False)
            ' Any status outside 2 to 5 is recorded as "????".
            Case Else
                hs.SetDeviceString(dev, "????", False)
        End Select

    End Sub
End Class

Class DeviceValuesGraphicsAdd
    Public Sub Main(ByVal Parms As Object)
        Dim dev As String = "a1"
        Dim vals As String

        ' Chr(2) separates a label from its value and Chr(1) separates the pairs, giving One=1 and
        ' Two=2.
        vals = "One" & Chr(2) & "1"
        vals = vals & Chr(1)
        vals = vals & "Two" & Chr(2) & "2"

        hs.DeviceValuesAdd(dev, vals, True)

        ' The same layout pairs each image file with the value it depicts.
        vals = "one.gif" & Chr(2) & "1"
        vals = vals & Chr(1)
        vals = vals & "two.gif" & Chr(2) & "2"

        hs.DeviceValuesGraphicsAdd(dev, vals)
    End Sub
End Class

Class EnumerateDevices
    Public Sub Main(ByVal Parms As String)
        GetAllDevices()
    End Sub

    Private Sub GetAllDevices()
        Dim DeviceEnum As Scheduler.clsDeviceEnumeration
        Dim dv As DeviceClass
        Do
            DeviceEnum = hs.GetDeviceEnumerator
            Do While Not (DeviceEnum.Finished)
                ' A count change during the scan stops this pass, and the outer loop then starts a
                ' fresh enumerator so no device list is mixed across changes.
                If DeviceEnum.CountChanged Then
                    hs.WriteLog("EnumerateDevices", "HS Devices Changed, Restarting Enumeration")
                    Exit Do
                End If
                dv = DeviceEnum.GetNext()
                hs.WriteLog("EnumerateDevices", "Found Device:  " & dv.location & "-" & dv.Name)
            Loop
        Loop Until Not DeviceEnum.CountChanged()
    End Sub

End Class
