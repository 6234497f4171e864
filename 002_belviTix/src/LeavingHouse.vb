' Shuts the house down. It speaks a notice, activates the laundry ceiling link, sends Off to all
' sixteen units of house code K, powers off two TVs by IR and switches off a list of named bath,
' fan, heat and light devices. When DaylightFlash is true, it also activates the outdoor and
' garage links and turns on the kitchen puck lights. It then rebuilds the
' "TempMarkHouseUnoccupied" event. Five minutes later, that event marks the occupancy device
' Unoccupied and deactivates the laundry link, plus the links lit in darkness.
Imports System.Enum
Class LeavingHouse
    Public Sub Main(Optional ByVal Parms As String = "")
        Dim DaylightFlash As Boolean
        Dim RefName As String = "Virtual House Occupied"
        Dim EventName As String = "TempMarkHouseUnoccupied"
        Dim i As Integer
        Dim objEvent As Scheduler.Classes.EventClass

        ' True only when the time of day is before sunrise or after sunset, e.g. at 22:00 with
        ' sunset at 20:30 it is true.
        DaylightFlash = (Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay Or Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay)
        hs.Speak("shutting down house")
        ' Value 1 matches the Activate number in FrontDoorMotion's LinkAction; the delayed event
        ' later sends 2, Deactivate, to this link.
        hs.SetDeviceValueByName("UPB Device Link Laundry Ceiling Link", 1)
        hs.ExecX10("K1+2+3+4+5+6+7+8+9+10+11+12+13+14+15+16", "Off", 0, 0, False)
        hs.SendIR("Kitchen_TV,Power_OFF")
        hs.SendIR("MO_Room_TV,Power_Off")
        hs.ExecX10ByName("Office Office Desk", "Off", 0, 0, False)
        hs.ExecX10ByName("J and J Bath Ceiling Fan", "Off", 0, 0, False)
        hs.ExecX10ByName("J and J Bath Ceiling Heat", "Off", 0, 0, False)
        hs.ExecX10ByName("J and J Bath Night Light", "Off", 0, 0, False)
        hs.ExecX10ByName("J and J Bath Vanity Light", "Off", 0, 0, False)
        hs.ExecX10ByName("J and J Bath Ceiling Light", "Off", 0, 0, False)
        hs.ExecX10ByName("Guest Bathroom Ceiling Light", "Off", 0, 0, False)
        hs.ExecX10ByName("Guest Bathroom Fan", "Off", 0, 0, False)
        hs.ExecX10ByName("Basement Bath Heat", "Off", 0, 0, False)
        hs.ExecX10ByName("Basement Bath South Light", "Off", 0, 0, False)
        hs.ExecX10ByName("Basement Bath North Light", "Off", 0, 0, False)
        hs.ExecX10ByName("Basement Bath Fan", "Off", 0, 0, False)
        hs.ExecX10ByName("Basement Hot Tub Ceiling", "Off", 0, 0, False)
        hs.ExecX10ByName("Basement Hot Tub Fan", "Off", 0, 0, False)
        hs.ExecX10ByName("Basement Hutch", "Off", 0, 0, False)
        If DaylightFlash Then
            hs.SetDeviceValueByName("UPB Device Link Side Porch Link", 1)
            hs.SetDeviceValueByName("UPB Device Link Garage Outdoor Link", 1)
            hs.SetDeviceValueByName("UPB Device Link Garage Ceiling Link", 1)
            hs.SetDeviceValueByName("UPB Device Link Coach Lights Link", 1)
            hs.SetDeviceValueByName("UPB Device Link Front Porch Link", 1)
            hs.ExecX10ByName("Kitchen Counter Puck Lights", "On", 0, 0, False)
        End If
        ' Removing the old event and the delayed entry keyed by the occupancy device's code lets a
        ' second departure restart the five-minute countdown instead of stacking events.
        hs.DeleteEvent(EventName)
        hs.RemoveDelayedEvent(hs.GetDeviceCode(RefName))
        i = hs.NewEventGetRef(EventName)
        objEvent = hs.GetEventByRef(i)
        objEvent.misc = 16 'in script so show it in Elements
        objEvent.ev_abs_time = Scheduler.Classes.trigger_type_values.EXACT_TIME

        ' The occupancy device is set to the numeric Unoccupied house state, labelled with that
        ' member's name.
        hs.AddAction(i, _
            Scheduler.Classes.action_type_value.DEVICE, _
            hs.GetDeviceRefByName(RefName), _
            "Off", _
            CInt(UserInterface.HouseStates.Unoccupied), _
                     UserInterface.HouseStates.Unoccupied.ToString)
        hs.AddAction(i, _
            Scheduler.Classes.action_type_value.DEVICE, _
            hs.GetDeviceRefByName("UPB Device Link Laundry Ceiling Link"), _
            "Off", _
            2, _
                     "Deactivate")
        ' These deactivations mirror the darkness-only activations above, so the links lit in
        ' darkness are the only porch and garage links turned back off.
        If DaylightFlash Then
            hs.AddAction(i, _
            Scheduler.Classes.action_type_value.DEVICE, _
            hs.GetDeviceRefByName("UPB Device Link Side Porch Link"), _
            "Off", _
            2, _
                     "Deactivate")
            hs.AddAction(i, _
                Scheduler.Classes.action_type_value.DEVICE, _
                hs.GetDeviceRefByName("UPB Device Link Garage Outdoor Link"), _
                "Off", _
                2, _
                         "Deactivate")
            hs.AddAction(i, _
                Scheduler.Classes.action_type_value.DEVICE, _
                hs.GetDeviceRefByName("UPB Device Link Garage Ceiling Link"), _
                "Off", _
                2, _
                         "Deactivate")
            hs.AddAction(i, _
                Scheduler.Classes.action_type_value.DEVICE, _
                hs.GetDeviceRefByName("UPB Device Link Coach Lights Link"), _
                "Off", _
                2, _
                         "Deactivate")
            hs.AddAction(i, _
                Scheduler.Classes.action_type_value.DEVICE, _
                hs.GetDeviceRefByName("UPB Device Link Front Porch Link"), _
                "Off", _
                2, _
                         "Deactivate")
        End If
        ' DelayTrigger takes seconds, so 5 * 60 gives 300.
        hs.DelayTrigger(5 * 60, EventName) '5 minutes
    End Sub
End Class
