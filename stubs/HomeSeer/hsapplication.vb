' Stand-in for the HomeSeer 2 server (Scheduler.hsapplication), the host program that belviTix's
' scripts drive and that hosts plug-ins. It runs in-process: devices come from devices.txt beside
' the program, INI files are real files in its Config folder, the log is printed on standard
' output, and whoever registered for events is called back. What would act on the house or the PC
' (speech, sound, IR, launching programs) is written to the log instead.
Imports System.IO
Imports Scheduler.Classes

Namespace Scheduler
    Public Class hsapplication
        Friend Shared ReadOnly Instance As New hsapplication

        Private ReadOnly Devices As New List(Of DeviceClass)
        Private ReadOnly Events As New List(Of EventClass)
        Private ReadOnly Callbacks As New List(Of Object())
        Private ReadOnly Plugins As New List(Of Object)
        Friend ReadOnly Log As New List(Of String)
        Private StatusScript As String = ""
        Private StatusMethod As String = ""
        Private NextEventRef As Integer = 1
        ''' <summary>X10 commands by their code: 2 On, 3 Off, 4 Dim, 5 Bright.</summary>
        Private Shared ReadOnly X10Commands() As String = {"", "", "ON", "OFF", "DIM", "BRIGHT"}

        Public DebugMode As Integer = 0

        Private Sub New()
            For Each line As String In File.ReadAllLines(Path.Combine(GetAppPath(), "devices.txt"))
                If line.Trim = "" Or line.StartsWith("#") Then Continue For
                Dim f() As String = line.Split("|"c)
                Dim dv As New DeviceClass
                dv.Ref = Devices.Count + 1
                dv.hc = f(0).Substring(0, 1)
                dv.dc = f(0).Substring(1)
                dv.location = f(1)
                dv.Name = f(2)
                dv.Status = CInt(f(3))
                dv.Value = CDbl(f(4))
                dv.DevString = f(5)
                dv.LastChange = Now.AddMinutes(-CDbl(f(6)))
                Devices.Add(dv)
            Next
            For Each name As String In GetINISetting("Events", "Names", "").Split(","c)
                If name.Trim <> "" Then GetEventByRef(NewEventGetRef(name.Trim)).misc = CInt(GetINISetting("Events", name.Trim, "0"))
            Next
        End Sub

#Region "Callbacks and plug-ins"

        Friend Sub AddCallback(ByVal Mask As Integer, ByVal Target As Object, ByVal IsPlugin As Boolean)
            SyncLock Callbacks
                Callbacks.Add(New Object() {Mask, Target, IsPlugin})
            End SyncLock
        End Sub

        Friend Sub RemoveCallback(ByVal Target As Object)
            SyncLock Callbacks
                Callbacks.RemoveAll(Function(c) c(1) Is Target)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Calls back each registration whose mask has the bit parms(0): a client as
        ''' HSEvent(evtype, parms), a plug-in as HSEvent(parms). No lock is held while it calls.
        ''' </summary>
        Private Sub Notify(ByVal ParamArray parms() As Object)
            Dim targets As Object()()
            SyncLock Callbacks
                targets = Callbacks.ToArray
            End SyncLock
            For Each c As Object() In targets
                If (CInt(c(0)) And CInt(parms(0))) = 0 Then Continue For
                Try
                    If CBool(c(2)) Then
                        c(1).HSEvent(parms)
                    Else
                        c(1).HSEvent(parms(0), parms)
                    End If
                Catch ex As Exception
                    Console.WriteLine("HSEvent callback failed: " & ex.Message)
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Target.HSEvent(parms) is then called for each event whose bit is in Mask.
        ''' </summary>
        Public Sub RegisterEventCB(ByVal Mask As Integer, ByVal Target As Object)
            AddCallback(Mask, Target, True)
        End Sub

        ''' <summary>
        ''' Loads each HSPI_*.dll beside the program once, hands it the callback object and starts
        ''' it on the COM port of settings.ini.
        ''' </summary>
        Friend Sub LoadPlugins()
            If Plugins.Count > 0 Then Exit Sub
            For Each dll As String In Directory.GetFiles(GetAppPath(), "HSPI_*.dll")
                Dim asm As Reflection.Assembly = Reflection.Assembly.Load(Reflection.AssemblyName.GetAssemblyName(dll))
                For Each t As Type In asm.GetTypes
                    If t.Name <> "HSPI" Then Continue For
                    Dim plugin As Object = Activator.CreateInstance(t)
                    Plugins.Add(plugin)
                    plugin.RegisterCallback(New clsHSPI(Me))
                    Dim rsp As String = plugin.InitIO(CInt(GetINISetting("Plugins", "ComPort", "1")))
                    If rsp <> "" Then WriteLog("Plug-In", rsp)
                Next
            Next
        End Sub

        Friend Sub ShutDownPlugins()
            For Each plugin As Object In Plugins
                RemoveCallback(plugin)
                plugin.ShutDownIO()
            Next
            Plugins.Clear()
        End Sub

        Public Function Plugin(ByVal PluginName As String) As Object
            For Each p As Object In Plugins
                If p.Name = PluginName Then Return p
            Next
            Return Nothing
        End Function

        Public Function interfaceVersion() As Integer
            Return 3
        End Function

        Public Function GetAppPath() As String
            Return AppDomain.CurrentDomain.BaseDirectory
        End Function

        Public Function GetHSPRef() As Object
            Return New hsp
        End Function

        ''' <summary>After each status change, runs Method of the script class named by File.</summary>
        Public Sub RegisterStatusChangeCB(ByVal ScriptFile As String, ByVal Method As String)
            StatusScript = Path.GetFileNameWithoutExtension(ScriptFile)
            StatusMethod = Method
        End Sub

        Public Sub UnRegisterStatusChangeCB(ByVal ScriptFile As String)
            StatusScript = ""
        End Sub

        Private Sub RunStatusChangeScript(ByVal dv As DeviceClass)
            If StatusScript = "" Then Exit Sub
            For Each asm As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies
                For Each t As Type In asm.GetTypes
                    If t.Name <> StatusScript Then Continue For
                    ' {device ref, control code 4 (status change), value, device type}
                    Dim parms() As Object = {dv.Ref, 4, dv.Status, 0}
                    t.InvokeMember(StatusMethod, Reflection.BindingFlags.InvokeMethod Or Reflection.BindingFlags.Instance Or
                                   Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase,
                                   Nothing, Activator.CreateInstance(t), New Object() {parms})
                    Exit Sub
                Next
            Next
        End Sub

#End Region

#Region "Devices"

        Friend ReadOnly Property DeviceCount() As Integer
            Get
                Return Devices.Count
            End Get
        End Property

        Private Function FindByCode(ByVal Code As String) As DeviceClass
            Return Devices.Find(Function(d) String.Equals(d.hc & d.dc, Code.Trim, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function FindByName(ByVal DeviceName As String) As DeviceClass
            Return Devices.Find(Function(d) String.Equals(d.location & " " & d.Name, DeviceName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetDeviceRef(ByVal Code As String) As Integer
            Dim dv As DeviceClass = FindByCode(Code)
            Return If(dv Is Nothing, -1, dv.Ref)
        End Function

        Public Function GetDeviceRefByName(ByVal DeviceName As String) As Integer
            Dim dv As DeviceClass = FindByName(DeviceName)
            Return If(dv Is Nothing, -1, dv.Ref)
        End Function

        Public Function GetDeviceByRef(ByVal Ref As Integer) As DeviceClass
            Return Devices.Find(Function(d) d.Ref = Ref)
        End Function

        Public Function GetDeviceCode(ByVal DeviceName As String) As String
            Dim dv As DeviceClass = FindByName(DeviceName)
            Return If(dv Is Nothing, "", dv.hc & dv.dc)
        End Function

        Public Function GetDeviceEnumerator() As clsDeviceEnumeration
            Return New clsDeviceEnumeration(New List(Of DeviceClass)(Devices))
        End Function

        ''' <summary>2 On, 3 Off, 4 Dim; 17 for a code that names no device.</summary>
        Public Function DeviceStatus(ByVal Code As String) As Integer
            Dim dv As DeviceClass = FindByCode(Code)
            Return If(dv Is Nothing, 17, dv.Status)
        End Function

        Public Function DeviceValueByName(ByVal DeviceName As String) As Double
            Return FindByName(DeviceName).Value
        End Function

        Public Function IsOn(ByVal Code As String) As Boolean
            Return DeviceStatus(Code) = 2
        End Function

        Public Function IsOnByName(ByVal DeviceName As String) As Boolean
            Return FindByName(DeviceName).Status = 2
        End Function

        Public Function IsOffByName(ByVal DeviceName As String) As Boolean
            Return FindByName(DeviceName).Status = 3
        End Function

        ''' <summary>Whole minutes since the device last changed.</summary>
        Public Function DeviceTime(ByVal Code As String) As Integer
            Return CInt(Math.Floor((Now - FindByCode(Code).LastChange).TotalMinutes))
        End Function

        Public Function DeviceTimeByName(ByVal DeviceName As String) As Integer
            Return DeviceTime(GetDeviceCode(DeviceName))
        End Function

        ''' <summary>
        ''' Code is one device ("A1") or several units of one house code ("K1+2+3"). Each unit gets
        ''' the command as it would go out on the power line, then its new status.
        ''' </summary>
        Public Sub ExecX10(ByVal Code As String, ByVal Command As String, Optional ByVal DimLevel As Integer = 0,
                           Optional ByVal Data2 As Integer = 0, Optional ByVal Wait As Boolean = False)
            ' Wait is ignored and nothing goes out on a power line. HomeSeer would send the
            ' command, and with Wait set it would return only after the command had gone out.
            Dim cmd As Integer = Array.IndexOf(X10Commands, Command.Trim.ToUpper)
            If cmd < 2 Then cmd = 17
            Dim hc As String = Code.Trim.Substring(0, 1)
            For Each unit As String In Code.Trim.Substring(1).Split("+"c)
                Dim dv As DeviceClass = FindByCode(hc & unit)
                If dv Is Nothing Then
                    WriteLog("Error", "ExecX10: no device " & hc & unit)
                    Continue For
                End If
                Notify(1, dv.dc, dv.hc, cmd, DimLevel, Data2)
                Notify(16, dv.dc, dv.hc, cmd, DimLevel, 0, Data2)
                If cmd = 17 Then Continue For
                dv.Status = If(cmd = 5, 4, cmd)
                dv.LastChange = Now
                Notify(2048, dv.dc, dv.hc, dv.Status, 0, 0)
                Notify(4, dv.dc, dv.hc, dv.Status)
                RunStatusChangeScript(dv)
            Next
        End Sub

        Public Sub ExecX10ByName(ByVal DeviceName As String, ByVal Command As String, Optional ByVal DimLevel As Integer = 0,
                                 Optional ByVal Data2 As Integer = 0, Optional ByVal Wait As Boolean = False)
            ExecX10(GetDeviceCode(DeviceName), Command, DimLevel, Data2, Wait)
        End Sub

        Public Sub SetDeviceValue(ByVal Code As String, ByVal Value As Double)
            Dim dv As DeviceClass = FindByCode(Code)
            Dim old As Double = dv.Value
            dv.Value = Value
            dv.LastChange = Now
            Notify(1024, dv.dc, dv.hc, Value, old)
        End Sub

        Public Sub SetDeviceValueByName(ByVal DeviceName As String, ByVal Value As Double)
            SetDeviceValue(GetDeviceCode(DeviceName), Value)
        End Sub

        Public Sub SetDeviceString(ByVal Code As String, ByVal Text As String, Optional ByVal Reset As Boolean = True)
            Dim dv As DeviceClass = FindByCode(Code)
            dv.DevString = Text
            Notify(64, dv.hc & dv.dc, Text)
        End Sub

        Public Sub SetDeviceStringByName(ByVal DeviceName As String, ByVal Text As String, Optional ByVal Reset As Boolean = True)
            SetDeviceString(GetDeviceCode(DeviceName), Text, Reset)
        End Sub

        ''' <summary>
        ''' HomeSeer keeps these value and status pairs on the device. This stub only writes them to
        ''' the log and ignores Replace.
        ''' </summary>
        Public Sub DeviceValuesAdd(ByVal Code As String, ByVal Values As String, ByVal Replace As Boolean)
            WriteLog("DeviceValuesAdd", Code & ": " & Values.Replace(Chr(2), "=").Replace(Chr(1), ", "))
        End Sub

        Public Sub DeviceValuesGraphicsAdd(ByVal Code As String, ByVal Values As String)
            WriteLog("DeviceValuesGraphicsAdd", Code & ": " & Values.Replace(Chr(2), "=").Replace(Chr(1), ", "))
        End Sub

#End Region

#Region "Events"

        Public Function NewEventGetRef(ByVal EventName As String) As Integer
            Dim ev As New EventClass
            SyncLock Events
                ev.Name = EventName
                ev.Ref = NextEventRef
                NextEventRef += 1
                Events.Add(ev)
            End SyncLock
            Notify(32, 1)
            Return ev.Ref
        End Function

        Public Function GetEventByRef(ByVal Ref As Integer) As EventClass
            SyncLock Events
                Return Events.Find(Function(e) e.Ref = Ref)
            End SyncLock
        End Function

        Public Function GetEventEx(ByVal EventName As String) As EventClass
            SyncLock Events
                Return Events.Find(Function(e) String.Equals(e.Name, EventName, StringComparison.OrdinalIgnoreCase))
            End SyncLock
        End Function

        ''' <summary>Removes the event and anything it still has pending.</summary>
        Public Sub DeleteEvent(ByVal EventName As String)
            Dim ev As EventClass = GetEventEx(EventName)
            If ev Is Nothing Then Exit Sub
            SyncLock Events
                Events.Remove(ev)
                CancelPending(ev)
            End SyncLock
            Notify(32, 1)
        End Sub

        Private Sub CancelPending(ByVal ev As EventClass)
            If ev.Pending Is Nothing Then Exit Sub
            ev.Pending.Dispose()
            ev.Pending = Nothing
        End Sub

        Public Function AddAction(ByVal EventRef As Integer, ByVal ActionType As Integer, ByVal DeviceRef As Integer, ByVal Command As String,
                                  Optional ByVal Value As Object = Nothing, Optional ByVal Label As String = Nothing,
                                  Optional ByVal Extra As Object = Nothing) As String
            Dim ev As EventClass = GetEventByRef(EventRef)
            ev.Actions.Add(New Object() {DeviceRef, Command, Value})
            WriteLog("Event", "Action added to " & ev.Name & ": device " & DeviceRef & " " & Command &
                     If(Value Is Nothing, "", " value " & CStr(Value)) & If(String.IsNullOrEmpty(Label), "", " (" & Label & ")"))
            Return ""
        End Function

        ''' <summary>Carries out the event's actions once Seconds have passed.</summary>
        Public Sub DelayTrigger(ByVal Seconds As Integer, ByVal EventName As String)
            Dim ev As EventClass = GetEventEx(EventName)
            SyncLock Events
                CancelPending(ev)
                ev.Pending = New Threading.Timer(AddressOf RunEvent, ev, Seconds * 1000, Threading.Timeout.Infinite)
            End SyncLock
        End Sub

        Private Sub RunEvent(ByVal state As Object)
            Dim ev As EventClass = CType(state, EventClass)
            SyncLock Events
                If ev.Pending Is Nothing Then Exit Sub
                CancelPending(ev)
            End SyncLock
            WriteLog("Event", "Event Trigger """ & ev.Name & """")
            For Each action As Object() In ev.Actions.ToArray
                Dim dv As DeviceClass = GetDeviceByRef(CInt(action(0)))
                If dv Is Nothing Then Continue For
                If Array.IndexOf(X10Commands, CStr(action(1)).Trim.ToUpper) >= 2 Then ExecX10(dv.hc & dv.dc, CStr(action(1)))
                If action(2) IsNot Nothing Then SetDeviceValue(dv.hc & dv.dc, CDbl(action(2)))
            Next
        End Sub

        ''' <summary>Drops what is pending for the device, in the named event only when one is named.</summary>
        Public Sub RemoveDelayedEvent(ByVal Code As String, Optional ByVal EventName As String = "")
            Dim ref As Integer = GetDeviceRef(Code)
            SyncLock Events
                For Each ev As EventClass In Events
                    If EventName <> "" AndAlso Not String.Equals(ev.Name, EventName, StringComparison.OrdinalIgnoreCase) Then Continue For
                    If ev.Actions.Exists(Function(a) CInt(a(0)) = ref) Then CancelPending(ev)
                Next
            End SyncLock
        End Sub

#End Region

#Region "Log, INI files, house and PC"

        ''' <summary>
        ''' Keeps the entry, prints it, appends it to Debug\Debug_Composite.Log while DebugMode is
        ''' not 0, and sends it to those registered for log events.
        ''' </summary>
        Public Sub WriteLog(ByVal Source As String, ByVal Message As String)
            Dim entry As String = Format(Now, "yyyy-MM-dd HH:mm:ss") & " | " & Source & " | " & Message
            SyncLock Log
                Log.Add(entry)
                Console.WriteLine(entry)
                If DebugMode <> 0 Then
                    Directory.CreateDirectory(Path.Combine(GetAppPath(), "Debug"))
                    File.AppendAllText(Path.Combine(GetAppPath(), "Debug", "Debug_Composite.Log"), entry & Environment.NewLine)
                End If
            End SyncLock
            Notify(2, Now, Source, Message)
        End Sub

        Private Function IniFile(ByVal FileName As String) As String
            Return Path.Combine(GetAppPath(), "Config", FileName)
        End Function

        Public Function GetINISetting(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String,
                                      Optional ByVal FileName As String = "settings.ini") As String
            Dim inSection As Boolean = False
            If Not File.Exists(IniFile(FileName)) Then Return DefaultValue
            For Each line As String In File.ReadAllLines(IniFile(FileName))
                If line.Trim.StartsWith("[") Then
                    inSection = String.Equals(line.Trim.Trim("["c, "]"c), Section, StringComparison.OrdinalIgnoreCase)
                ElseIf inSection And line.Contains("=") AndAlso String.Equals(line.Split("="c)(0).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                    Return line.Substring(line.IndexOf("=") + 1).Trim
                End If
            Next
            Return DefaultValue
        End Function

        Public Sub SaveINISetting(ByVal Section As String, ByVal Key As String, ByVal Value As String,
                                  Optional ByVal FileName As String = "settings.ini")
            Dim lines As New List(Of String)
            If File.Exists(IniFile(FileName)) Then lines.AddRange(File.ReadAllLines(IniFile(FileName)))
            Dim at As Integer = lines.FindIndex(Function(l) String.Equals(l.Trim, "[" & Section & "]", StringComparison.OrdinalIgnoreCase))
            If at < 0 Then
                lines.Add("[" & Section & "]")
                at = lines.Count - 1
            End If
            Dim i As Integer = at + 1
            Do While i < lines.Count AndAlso Not lines(i).Trim.StartsWith("[")
                If String.Equals(lines(i).Split("="c)(0).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = Key & "=" & Value
                    File.WriteAllLines(IniFile(FileName), lines)
                    Exit Sub
                End If
                i += 1
            Loop
            lines.Insert(at + 1, Key & "=" & Value)
            Directory.CreateDirectory(Path.GetDirectoryName(IniFile(FileName)))
            File.WriteAllLines(IniFile(FileName), lines)
        End Sub

        ''' <summary>
        ''' HomeSeer works sunrise and sunset out from its configured location. This stub only reads
        ''' them from the [Location] section of settings.ini and falls back to fixed times.
        ''' </summary>
        Public Function Sunrise() As String
            Return GetINISetting("Location", "Sunrise", "06:30")
        End Function

        Public Function Sunset() As String
            Return GetINISetting("Location", "Sunset", "18:30")
        End Function

        ''' <summary>
        ''' In HomeSeer, GetVar returns a global variable stored with SaveVar. This stub reads the
        ''' key from the [Vars] section of settings.ini instead, and gives the string "0" when the
        ''' key is missing.
        ''' </summary>
        Public Function GetVar(ByVal VarName As String) As Object
            Return GetINISetting("Vars", VarName, "0")
        End Function

        Public Sub Speak(ByVal Text As String, Optional ByVal Wait As Boolean = False, Optional ByVal Host As String = "")
            WriteLog("Speak", Text)
            Notify(8, True, Text)
            Notify(8, False, Text)
        End Sub

        Public Sub PlayWavFileEx(ByVal FileName As String, ByVal Volume As Integer, ByVal Left As Integer, ByVal Right As Integer,
                                 ByVal Wait As Boolean, ByVal Host As String)
            WriteLog("Play", FileName)
            Notify(8, True, FileName)
            Notify(8, False, FileName)
        End Sub

        Public Sub SendIR(ByVal Command As String)
            WriteLog("SendIR", Command)
        End Sub

        Public Sub Launch(ByVal Program As String, ByVal Params As String, ByVal Folder As String, ByVal Priority As Integer)
            WriteLog("Launch", Program & " " & Params)
        End Sub

        Public Function IsApplicationRunning(ByVal AppName As String) As Boolean
            Return Process.GetProcessesByName(AppName).Length > 0
        End Function

#End Region

    End Class
End Namespace
