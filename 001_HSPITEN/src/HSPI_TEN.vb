' Connects the host automation application to a device on a serial port. The host passes in its
' interface through RegisterCallback, and then InitIO opens the port, starts a polling thread and
' registers this object for event callbacks. The polling thread splits incoming bytes into lines
' ending in a line feed, keeps the newest 50 in ReceivedLines, logs each line and raises tenEvent
' with it. HSEvent receives host events, records the last device code in LastX10Device and raises
' tenEvent for X10 commands and status changes. Most members log through Homeseer, so
' RegisterCallback must run before them.
Imports Scheduler
Imports System.Timers
Imports System.Text
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Collections.Specialized

<Serializable()> _
Public Class HSPI
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Capability bits are powers of two, so they can be combined; Capabilities reports only CA_IO.
    ''' </summary>
    Const CA_X10 As Short = 1
    Const CA_IR As Short = 2
    Const CA_IO As Short = 4
    Const CA_THERM As Short = &H10
    Const CA_MUSIC As Short = &H20

    Const ERR_NONE As Short = 0
    Const ERR_SEND As Short = 1
    Const ERR_INIT As Short = 2

    ''' <summary>
    ''' Event kinds are single bits. HSEvent compares parms(0) against them one value at a time, so
    ''' a combined value falls through to Case Else.
    ''' </summary>
    Const EV_TYPE_X10 As Short = 1
    Const EV_TYPE_LOG As Short = 2
    Const EV_TYPE_STATUS_CHANGE As Short = 4
    Const EV_TYPE_AUDIO As Short = 8
    Const EV_TYPE_X10_TRANSMIT As Short = &H10
    Const EV_TYPE_CONFIG_CHANGE As Short = &H20
    Const EV_TYPE_STRING_CHANGE As Short = &H40
    Const EV_TYPE_VALUE_CHANGE As Short = &H400

    ''' <summary>
    ''' This is compared against the house letter plus unit, trimmed and upper-cased. A status
    ''' change on this device switches the plugin's own logging on or off.
    ''' </summary>
    Const LOGGING_DEVICE_ENABLE As String = "Z4"

    Public LastX10Device As String = ""
    Private EnableLogging As Boolean = False

    ''' <summary>
    ''' The list is wrapped as synchronized because the host thread (through HSEvent) and the serial
    ''' thread both raise tenEvent.
    ''' </summary>
    Private EventHandlers As ArrayList = ArrayList.Synchronized(New ArrayList)

    Public Const IFACE_NAME As String = "pelroVex HS Plugin"

    Public CallBack As Scheduler.clsHSPI
    Public Homeseer As Scheduler.hsapplication
    Public InterfaceVersion As Short

    Public gX10Enabled As Boolean = False
    Public ComPort As Integer

    Public SerialPort1 As SerialPort = New SerialPort
    Dim SerialThread As Thread
    ''' <summary>
    ''' Holds received lines newest first, at most 50. It is cleared on each start attempt and
    ''' filled by the serial thread.
    ''' </summary>
    Private ReceivedLines As New StringCollection
#Region "Base Class Overrides"

    Public Delegate Sub deltenEvent(ByVal sender As Object, ByVal e As HSPI_TENeventargs)

    Public Custom Event tenEvent As deltenEvent
        AddHandler(ByVal value As deltenEvent)
            ' Logging here goes through Homeseer, so handlers can only be attached after
            ' RegisterCallback has set it.
            EventHandlers.Add(value)
            Homeseer.WriteLog(IFACE_NAME, "tenEvent.AddHandler added handler.  Total=" & EventHandlers.Count.ToString)
        End AddHandler

        RemoveHandler(ByVal value As deltenEvent)
            EventHandlers.Remove(value)
            Homeseer.WriteLog(IFACE_NAME, "tenEvent.RemmoveHandler removed handler.  Total=" & EventHandlers.Count.ToString)
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As HSPI_TENeventargs)
            Dim handler As deltenEvent
            Dim invalidHandler As deltenEvent = Nothing
            ' A copy is walked, so a handler added or removed on another thread meanwhile does
            ' not end the loop.
            For Each handler In EventHandlers.ToArray
                ' A Nothing entry is skipped, not invoked.
                If handler IsNot Nothing Then
                    Try
                        handler(sender, e)
                    Catch ex As Exception
                        Homeseer.WriteLog(IFACE_NAME, "tenEvent.RaiseEvent Exception " & ex.Message)
                        ' The handler is removed so that one which throws is not called again on
                        ' later raises.
                        invalidHandler = handler
                    End Try
                End If
            Next

            ' Removal waits until the loop ends. Only the handler recorded last is removed per
            ' raise.
            If invalidHandler IsNot Nothing Then
                EventHandlers.Remove(invalidHandler)
                Homeseer.WriteLog(IFACE_NAME, "tenEvent.RaiseEvent invalid handler removed")
            End If
        End RaiseEvent
    End Event

    Public Overrides Function InitializeLifetimeService() As Object
        'return  nothing to give the object an infinite lifetime
        InitializeLifetimeService = Nothing
    End Function

    Public Function Capabilities() As Integer
        Capabilities = CA_IO 'IOplugin
    End Function

    Public ReadOnly Property Name() As String
        Get
            Name = IFACE_NAME
        End Get
    End Property

    ''' <summary>
    ''' Every later log call depends on Homeseer. If GetHSIface returns Nothing, only a message box
    ''' is shown, and InterfaceVersion keeps its default.
    ''' </summary>
    Public Sub RegisterCallback(ByRef frm As Scheduler.clsHSPI)
        CallBack = frm
        Homeseer = frm.GetHSIface
        If Homeseer Is Nothing Then
            MsgBox("Unable to access HS interface", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Homeseer.WriteLog(IFACE_NAME, "Register callback completed")
        InterfaceVersion = Homeseer.interfaceVersion()
        Homeseer.WriteLog(IFACE_NAME, "Application path: " & Homeseer.GetAppPath())
    End Sub

    Public Function InterfaceStatus() As Short
        ' The status is always ERR_NONE, whatever the state of the port.
        InterfaceStatus = ERR_NONE
    End Function

    Public Function AccessLevel() As Short
        AccessLevel = 1
    End Function

    Public ReadOnly Property SupportsHS2() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property HSCOMPort() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns the live collection rather than a snapshot, and the serial thread may still be
    ''' inserting into it.
    ''' </summary>
    ReadOnly Property Lines() As StringCollection
        Get
            Return ReceivedLines
        End Get
    End Property


    Public Sub ShutDownIO()
        Homeseer.WriteLog(IFACE_NAME, "HSPI_TEN shutting down")
        ' Closing the port makes the polling thread's next BytesToRead or ReadByte throw, and its
        ' general Catch then ends the thread after logging.
        If SerialPort1.IsOpen Then SerialPort1.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Returns an empty string on success and a fixed message on any exception, including one
    ''' thrown while opening or registering. Once a start has succeeded, later calls return at once
    ''' without touching the port.
    ''' </summary>
    Public Function InitIO(ByRef port As Integer) As String
        Try
            If gX10Enabled Then
                InitIO = ""
                Exit Function
            End If

            ComPort = port
            Homeseer.WriteLog(IFACE_NAME, "InitX10 ComPort:" & ComPort.ToString)
            InitCommon()
            ' This is set only after InitCommon returns with the port open, so a failed start
            ' leaves it False, InitIO returns its error and the next InitIO tries again.
            If Not SerialPort1.IsOpen Then Throw New IOException("COM" & ComPort.ToString & " is not open")
            gX10Enabled = True

            InitIO = ""
        Catch
            InitIO = "Error Encountered in HSPI_TEN.HSPI.InitIO"
        End Try
    End Function

    ' This routine recieves all state change information. These events are directly registered
    ' with HS and have Direct communication between this routine and HS

    Public Sub HSEvent(ByRef parms() As Object)
        Dim EventType As Integer
        Dim ex As Exception

        Try
            ' parms(0) always holds the event kind. The meaning of the other slots depends on that
            ' kind, as the cases below read them.
            EventType = CInt(parms(0))

            Select Case EventType
                Case EV_TYPE_X10
                    If EnableLogging Then Homeseer.WriteLog(IFACE_NAME, "HSEvent Received X10 Command " & parms(2).ToString & parms(1).ToString & "  " & parms(3).ToString & " " & parms(4).ToString & " " & parms(5).ToString)
                    ' The device code is house letter then unit, for example parms(2)="A" and
                    ' parms(1)="5" give "A5".
                    LastX10Device = parms(2).ToString & parms(1).ToString
                    ' Raised with kind 3 and the string "device,p3,p4,p5"; for example, "A5,2,0,0"
                    ' when parms(3..5) are 2, 0 and 0.
                    RaiseEvent tenEvent(Me, New HSPI_TENeventargs(3, LastX10Device & "," & parms(3).ToString & "," & parms(4).ToString & "," & parms(5).ToString))
                Case EV_TYPE_LOG
                    ' We dont seem to get these events ???   
                Case EV_TYPE_STATUS_CHANGE
                    ' The code is trimmed and upper-cased only for this comparison. For example,
                    ' "z" and "4 " give "Z4" and match, while LastX10Device below keeps the raw
                    ' text.
                    Dim s As String = (parms(2).ToString & parms(1).ToString).Trim.ToUpper
                    If s = LOGGING_DEVICE_ENABLE Then
                        Select Case parms(3).ToString.Trim
                            ' Command "2" turns logging on and "3" turns it off. Any other command
                            ' leaves EnableLogging unchanged.
                            Case "2"
                                EnableLogging = True
                                Homeseer.WriteLog(IFACE_NAME, "Logging Enabled ............................")
                            Case "3"
                                EnableLogging = False
                                Homeseer.WriteLog(IFACE_NAME, "Logging Disabled ...........................")
                        End Select
                    End If
                    If EnableLogging Then Homeseer.WriteLog(IFACE_NAME, "HSEvent Status change " & parms(2).ToString & parms(1).ToString & " Command: " & parms(3).ToString)
                    LastX10Device = parms(2).ToString & parms(1).ToString
                    ' Raised with kind 1 and only the device code as the string.
                    RaiseEvent tenEvent(Me, New HSPI_TENeventargs(1, LastX10Device))

                Case EV_TYPE_AUDIO
                    ' This event triggers whenever a audio startes playing or stops playing
                    If EnableLogging Then
                        If CBool(parms(1)) Then
                            Homeseer.WriteLog(IFACE_NAME, "HSEvent Audio is started " & parms(2).ToString)
                        Else
                            Homeseer.WriteLog(IFACE_NAME, "HSEvent Audio has stopped " & parms(2).ToString)
                        End If
                    End If
                Case EV_TYPE_X10_TRANSMIT
                    If EnableLogging Then Homeseer.WriteLog(IFACE_NAME, "HSEvent Transmitted X10 Command " & parms(2).ToString & parms(1).ToString & "  " & parms(3).ToString & " " & parms(4).ToString & " " & parms(5).ToString)
                    ' Transmit, string and value events update LastX10Device but raise no
                    ' tenEvent.
                    LastX10Device = parms(2).ToString & parms(1).ToString
                Case EV_TYPE_CONFIG_CHANGE
                    ' We dont seem to get these events ???
                    If EnableLogging Then
                        Dim irc As Integer = CInt(parms(1))
                        Select Case irc
                            Case 0
                                Homeseer.WriteLog(IFACE_NAME, "HSEvent A device has changed")
                            Case Else
                                Homeseer.WriteLog(IFACE_NAME, "HSEvent An event has changed")
                        End Select
                    End If
                Case EV_TYPE_STRING_CHANGE
                    If EnableLogging Then Homeseer.WriteLog(IFACE_NAME, "HSEvent String change event for " & parms(1).ToString & " to string:" & parms(2).ToString)
                    ' String-change events carry the device reference in parms(1) alone, with no
                    ' house letter prepended.
                    LastX10Device = parms(1).ToString
                Case EV_TYPE_VALUE_CHANGE
                    If EnableLogging Then Homeseer.WriteLog(IFACE_NAME, "HSEvent X10 Device Value Change event for " & parms(2).ToString & parms(1).ToString & "  From: " & parms(4).ToString & "  To: " & parms(3).ToString)
                    LastX10Device = parms(2).ToString & parms(1).ToString
                Case Else
                    Homeseer.WriteLog(IFACE_NAME, "HSEvent: " & parms(0).ToString)
            End Select
        Catch ex
            ' A missing slot or a Nothing element in parms throws inside the Select and ends up
            ' here. The event is then dropped after logging.
            Homeseer.WriteLog(IFACE_NAME, "HSEvent Exception")
            Homeseer.WriteLog(IFACE_NAME, "HSEvent: " & parms(0).ToString)
            Homeseer.WriteLog(IFACE_NAME, ex.Message)
        End Try
    End Sub

    Private Sub InitCommon()
        ' Lines from an earlier start attempt are discarded before the port is opened again.
        ReceivedLines.Clear()
        OpenPort()
        Const HS_EVENT_FILTER_TARGET_ALL As Integer = 1149
        Homeseer.RegisterEventCB(HS_EVENT_FILTER_TARGET_ALL, Me) ' EV_TYPE_X10 And EV_TYPE_STATUS_CHANGE events for all devices
    End Sub

    Private Sub OpenPort()
        ' An already open port is neither reconfigured nor given a second reader thread.
        If Not SerialPort1.IsOpen() Then
            Try
                ' This is a little weird setup because we never know how many OCLbuffer lines are left over from failed initializations
                SerialThread = New Thread(AddressOf SerialProcessing)

                SerialPort1.PortName = "COM" & ComPort.ToString
                SerialPort1.BaudRate = 9600
                SerialPort1.DataBits = 8
                SerialPort1.Handshake = System.IO.Ports.Handshake.None
                SerialPort1.Parity = System.IO.Ports.Parity.None
                SerialPort1.StopBits = System.IO.Ports.StopBits.One
                ' The line split in SerialProcessing tests byte 10 directly, which matches this
                ' NewLine setting.
                SerialPort1.NewLine = vbLf
                SerialPort1.DtrEnable = True
                ' The ASCII encoding only affects the SerialPort text methods, because
                ' SerialProcessing reads raw bytes.
                SerialPort1.Encoding = System.Text.Encoding.ASCII
                SerialPort1.ParityReplace = 63
                SerialPort1.Open()
                If SerialPort1.IsOpen() Then
                    Homeseer.WriteLog(IFACE_NAME, "ComPort Successfully Opened")
                Else
                    Homeseer.WriteLog(IFACE_NAME, "ComPort Open Failed")
                End If

            Catch ex As Exception
                Homeseer.WriteLog(IFACE_NAME, "OpenPort Exception: " & ex.Message)
            End Try
            ' The start is outside the Try, so the reader thread runs after any open attempt.
            ' InitIO checks IsOpen separately.
            SerialThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Polls the port on its own thread and never blocks on a read. Bytes accumulate in s until a
    ''' line feed arrives, and then the whole line is published.
    ''' </summary>
    Friend Sub SerialProcessing()

        Dim s As New System.Text.StringBuilder
        Dim TheByte, Trace As Integer

        ' Trace records the last step reached, so the exception log shows where the failure
        ' happened; for example, "at 25" means ReadByte threw.
        Trace = 5
        Try
            Do While True
                Do While SerialPort1.BytesToRead > 0
                    Trace = 25
                    TheByte = SerialPort1.ReadByte  ' This will throw an exception is closed while bytes waiting
                    Trace = 50
                    ' The byte is appended before the test, so each published line includes its
                    ' trailing line feed and any carriage return before it.
                    s.Append(Chr(TheByte))
                    Trace = 100

                    If TheByte = 10 Then
                        ' Lets look for an OCL Buffer
                        Trace = 200
                        ReceivedLines.Insert(0, s.ToString)
                        ' Inserting at index 0 keeps the newest line first. When the 51st line
                        ' arrives, the count is 51 and index 50, the oldest line, is dropped,
                        ' which leaves 50.
                        If ReceivedLines.Count() > 50 Then ReceivedLines.RemoveAt(50)

                        Homeseer.WriteLog(IFACE_NAME, "KX-TA624:" & s.ToString)
                        Try
                            ' Raised with kind EV_TYPE_LOG (2) and the full received line as the
                            ' string.
                            RaiseEvent tenEvent(Me, New HSPI_TENeventargs(EV_TYPE_LOG, s.ToString))
                        Catch ex As Exception
                            Homeseer.WriteLog(IFACE_NAME, "SerialProcessing.RaiseEvent Exception: " & ex.Message)
                        End Try
                        ' The builder is emptied so that the next line starts fresh. Partial bytes
                        ' without a line feed stay in it across polls.
                        s.Remove(0, s.Length)
                    End If
                Loop

                ' When no bytes are waiting, the loop sleeps 100 ms before polling again.
                Threading.Thread.Sleep(100)
                Trace = 500
            Loop
        Catch ex As System.Threading.ThreadAbortException
            ' Lets just let the thread die
        Catch ex As Exception
            Homeseer.WriteLog(IFACE_NAME, "SerialProcessing Exception at " & Trace.ToString & ": " & ex.Message)
        End Try
    End Sub

End Class


''' <summary>
''' Carries a numeric kind and a string to tenEvent handlers. It is marked Serializable so it can be
''' passed by value to handlers outside this object's domain. The kinds used are 1 (status change,
''' device code), 2 (serial line) and 3 (X10 command, comma-separated fields).
''' </summary>
<Serializable()> _
Public Class HSPI_TENeventargs
    Inherits System.EventArgs

    Private _EventType As Integer
    Private _EventString As String

    ''' <summary>
    ''' With this constructor the kind stays 0 and the string stays Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Both values are set only here and are exposed read-only afterwards.
    ''' </summary>
    Public Sub New(ByVal EventType As Integer, ByVal EventString As String)
        Me.New()
        _EventType = EventType
        _EventString = EventString
    End Sub

    Public ReadOnly Property EventType() As Integer
        Get
            Return _EventType
        End Get
    End Property

    Public ReadOnly Property EventString() As String
        Get
            Return _EventString
        End Get
    End Property
End Class
