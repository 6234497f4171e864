Imports System.Net
Imports System.Net.Sockets
Imports belviTix.HSmodule

''' <summary>The scripts that rest on HomeSeer's events, its plug-in and the calendar server, run from belviTix.</summary>
<Collection("belviTix")>
Public Class ScriptTests

    ''' <summary>
    ''' Counts every line of the list that contains text anywhere in it, reading the items on the
    ''' form's thread through UI.Items.
    ''' </summary>
    Private Function Lines(ByVal list As ListBox, ByVal text As String) As Integer
        Return UI.Items(list).Count(Function(l) l.Contains(text))
    End Function

    <Fact>
    Public Sub FrontDoorMotionSwitchesThePorchOffOnceAfterTheDelayThatARepeatRestarts()
        Dim f As MainForm = UI.Main()
        ' The form is shared by the whole collection, so earlier tests may already have left
        ' switch-off lines; the count taken here is the baseline.
        Dim offs As Integer = Lines(f.lstChanges, "(A1) Status Changed, Command=3")
        UI.RunScript("SampleScripts.vb", "MultipleEntryPoints", "FrontDoorMotion", "2")
        Assert.Equal(2, hs.DeviceStatus("A1"))
        ' The second motion comes 1.2 s after the first, and the check after the next sleep falls
        ' 2.4 s after the first run; if status is still 2 then, the repeat restarted the delay
        ' rather than letting the first run's timer switch the porch off.
        Threading.Thread.Sleep(1200)
        UI.RunScript("SampleScripts.vb", "MultipleEntryPoints", "FrontDoorMotion", "2")
        Threading.Thread.Sleep(1200)
        Assert.Equal(2, hs.DeviceStatus("A1"))
        Assert.True(UI.WaitFor(Function() hs.DeviceStatus("A1") = 3, 3))
        ' Gives a second, late switch-off half a second to appear, so that the count proves
        ' exactly one happened.
        Threading.Thread.Sleep(500)
        Assert.Equal(offs + 1, Lines(f.lstChanges, "(A1) Status Changed, Command=3"))
    End Sub

    <Fact>
    Public Sub StopAndStartEventLoggingSetAndClearBit16384OfTheLoopEvent()
        UI.Main()
        UI.RunScript("StopEventLogging.vb", "StopEventLogging", "Main", "")
        ' The loop event's misc must gain 16384 on top of 16, and the start script must clear only
        ' that bit.
        Assert.Equal(16 Or 16384, hs.GetEventEx("NORVORO Loop").misc)
        UI.RunScript("StartEventLogging.vb", "StartEventLogging", "Main", "")
        Assert.Equal(16, hs.GetEventEx("NORVORO Loop").misc)
    End Sub

    <Fact>
    Public Sub Z4SwitchesThePluginsLoggingOnAndOff()
        Dim f As MainForm = UI.Main()
        ' Moves Z4 off status 2 first, whatever an earlier test left, so that the next toggle is
        ' the one that logs "Logging Enabled".
        If hs.DeviceStatus("Z4") = 2 Then UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "Z4")
        UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "Z4")
        Assert.Equal(1, Lines(f.lstHomeseerLog, "Logging Enabled"))
        UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "A2")
        Assert.Equal(1, Lines(f.lstHomeseerLog, "HSEvent Received X10 Command A2"))
        UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "Z4")
        Assert.True(Lines(f.lstHomeseerLog, "Logging Disabled") > 0)
        UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "A2")
        ' The count stays at 1: the toggle made after logging was disabled adds no line.
        Assert.Equal(1, Lines(f.lstHomeseerLog, "HSEvent Received X10 Command A2"))
    End Sub

    <Fact>
    Public Sub ThePluginRelaysX10CommandsAndStatusChangesToTenEvent()
        UI.Main()
        Dim plugin As HSPI_TEN.HSPI = CType(hs.Plugin("pelroVex HS Plugin"), HSPI_TEN.HSPI)
        Dim got As New List(Of String)
        ' Each event is recorded as "type:string", in the order the plugin raises it.
        Dim handler As HSPI_TEN.HSPI.deltenEvent = Sub(s, e) got.Add(e.EventType & ":" & e.EventString)
        AddHandler plugin.tenEvent, handler
        Run(Sub() hs.ExecX10("K3", "Dim", 40, 0, False))
        ' Removing the handler keeps later tests' X10 traffic out of the list.
        RemoveHandler plugin.tenEvent, handler
        ' One Dim command yields the command event first, then the status event for K3.
        Assert.Equal({"3:K3,4,40,0", "1:K3"}, got)
        Assert.False(plugin.gX10Enabled)
    End Sub

    <Fact>
    Public Sub PbxCallsFindsThePlugin()
        Dim f As MainForm = UI.Main()
        ' If the counts before and after are equal, the script's run logged no exception.
        Dim errors As Integer = Lines(f.lstLog, ">>> Exception")
        UI.RunScript("PbxCalls.vb", "PbxCalls", "Main", "")
        Assert.Equal(errors, Lines(f.lstLog, ">>> Exception"))
    End Sub

    <Fact>
    Public Sub StatusChangesAreBroadcastBetweenStartAndStop()
        UI.Main()
        ' The socket is bound before broadcasts start, so the first datagram cannot be missed.
        Using udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 3738))
            Dim sender As IPEndPoint = Nothing
            udp.Client.ReceiveTimeout = 3000
            UI.RunScript("tenStartBroadcasts.vb", "tenStartBroadcasts", "Main", "")
            UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "A1")
            ' For a device reference 12 at status 3, the expected payload is "12040300000".
            Assert.Equal(hs.GetDeviceRef("A1") & "04" & hs.DeviceStatus("A1").ToString("00") & "00000",
                         Text.Encoding.ASCII.GetString(udp.Receive(sender)))
            UI.RunScript("tenStopBroadcasts.vb", "tenStopBroadcasts", "Main", "")
            UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "A1")
            udp.Client.ReceiveTimeout = 1000
            ' After the stop script, a toggle must send nothing, so the 1 s receive times out.
            Assert.Throws(Of SocketException)(Function() udp.Receive(sender))
        End Using
    End Sub

    ''' <summary>The last string tenCalendar wrote into device z10, as HomeSeer Events shows it.</summary>
    Private Function Calendar(ByVal parms As String) As String
        UI.RunScript("tenCalendar.vb", "tenCalendar", "Main", parms)
        Return UI.Items(UI.Form.lstChanges).Last(Function(l) l.Contains("(Z10) New DeviceString="))
    End Function

    <Fact>
    Public Sub TenCalendarShowsTheWeeksAppointmentsOrTheError()
        UI.Main()
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..",
                                            "stubs", "tenOutlookServer", "bin", "Debug", "net48", "tenOutlookServer.exe")
        ' Standard output is redirected so that the server's first line can be awaited before any
        ' query is sent.
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.GetFullPath(exe) & """") With {
                                              .UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            server.StandardOutput.ReadLine()
            ' The calendar starts 12152026 and covers 7 days, which is why the Ski trip's end
            ' shows as 12/22/26; "&" comes back escaped as "&amp;".
            Dim table As String = Calendar("Main.12152026.7.z10")
            Assert.Matches("Dentist.*Haircut.*Office party \(Tom &amp; Ann\).*\(End=12/22/26\) Ski trip</td></tr></table>", table)
            Assert.DoesNotContain("Lunch", table)
            Assert.DoesNotContain("Car service", table)
            Assert.DoesNotContain("Standup", table)
            ' Month 13 makes the start parameter invalid.
            Assert.Contains("Invalid 'start' parameter", Calendar("Main.13012026.7.z10"))
        Finally
            ' The server is killed even when an assertion fails, so it never outlives the test.
            server.Kill()
            server.WaitForExit()
        End Try
        ' With the server gone, the same query must now report a failure.
        Assert.Contains("GetAppointments Failure", Calendar("Main.12152026.7.z10"))
    End Sub

End Class
