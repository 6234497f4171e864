' Stand-in for the HomeSeer 2 types that scripts and plug-ins are handed: devices, events and
' their enumerations, the plug-in callback object and the device enumerator.
Namespace Scheduler.Classes
    Public Class DeviceClass
        Public hc As String
        Public dc As String
        Public location As String
        Public Name As String
        Friend Ref As Integer
        Friend Status As Integer
        Friend Value As Double
        Friend DevString As String
        Friend LastChange As Date
    End Class

    Public Class EventClass
        Public misc As Integer
        Public ev_abs_time As Integer
        Friend Name As String
        Friend Ref As Integer
        ''' <summary>Each action is {device ref, command, value}; value is Nothing for a plain command.</summary>
        Friend ReadOnly Actions As New List(Of Object())
        Friend Pending As Threading.Timer
    End Class

    Public Enum trigger_type_values
        EXACT_TIME = 1
        RELATIVETIMER = 2
        REL_TIMER = 2
    End Enum

    Public Enum action_type_value
        DEVICE_CONTROL = 1
        DEVICE_CMD = 1
        DEVICE = 2
    End Enum
End Namespace

Namespace Scheduler
    Public Class hsp
    End Class

    Public Class clsHSPI
        Private ReadOnly Server As hsapplication

        Friend Sub New(ByVal Server As hsapplication)
            Me.Server = Server
        End Sub

        Public Function GetHSIface() As hsapplication
            Return Server
        End Function
    End Class

    ''' <summary>Walks the devices as they were when it was made.</summary>
    Public Class clsDeviceEnumeration
        Private ReadOnly Devices As List(Of Classes.DeviceClass)
        Private Index As Integer = 0

        Friend Sub New(ByVal Devices As List(Of Classes.DeviceClass))
            Me.Devices = Devices
        End Sub

        Public ReadOnly Property Finished() As Boolean
            Get
                Return Index >= Devices.Count
            End Get
        End Property

        Public ReadOnly Property CountChanged() As Boolean
            Get
                Return Devices.Count <> hsapplication.Instance.DeviceCount
            End Get
        End Property

        Public Function GetNext() As Classes.DeviceClass
            Index += 1
            Return Devices(Index - 1)
        End Function
    End Class
End Namespace
