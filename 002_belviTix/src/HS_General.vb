' Holds the state shared across the program: references to the host application objects, the main
' form, string-keyed tables of scripts and exports, a bindable list of triggers, a queue of
' pending script entries and a separator character built with Chr(182). ScriptData pairs a file,
' class and method name with a Type and an optional parameter string. TriggerData stores six
' strings but exposes each as Object, and each setter converts whatever it receives back to a
' String. A delegate taking a single Object is declared for device updates.
Option Strict On
Option Explicit On
Imports System.Reflection
Module HSmodule
    Public hsinterface As HomeSeer2.application
    Public hsp As Scheduler.hsp
    Public hs As Scheduler.hsapplication
    Public theMainForm As belviTix.MainForm
    ''' <summary>
    ''' SortedList keeps entries ordered by key, and Add throws if a key is already present, so each
    ''' script key maps to exactly one ScriptData.
    ''' </summary>
    Public Scripts As New SortedList(Of String, ScriptData)
    ''' <summary>
    ''' Each key maps to a collection of strings rather than a single value.
    ''' </summary>
    Public Exports As New SortedList(Of String, Specialized.StringCollection)
    ''' <summary>
    ''' BindingList raises list-changed notifications when triggers are added or removed, so
    ''' anything bound to it sees those changes.
    ''' </summary>
    Friend Triggers As New System.ComponentModel.BindingList(Of TriggerData)
    Friend sep As String = Chr(182)
    ''' <summary>
    ''' Entries come out first-in, first-out, in the order they were enqueued.
    ''' </summary>
    Friend qTriggers As New Queue(Of ScriptData)
    Friend ln As Long = 0

End Module

''' <summary>
''' File, class and method names are fixed at construction, while the Type and Parms can be
''' reassigned later; Parms is Nothing until it is set.
''' </summary>
Class ScriptData
    Dim _FileName As String
    Dim _ClassName As String
    Dim _MethodName As String
    Dim _oType As Type
    Dim _Parms As String

    Friend Sub New(ByVal FileName As String, ByVal ClassName As String, ByVal MethodName As String, ByVal oType As Type)
        _FileName = FileName
        _ClassName = ClassName
        _MethodName = MethodName
        _oType = oType
    End Sub
    Friend Property Parms() As String
        Get
            Return _Parms
        End Get
        Set(ByVal value As String)
            _Parms = value
        End Set
    End Property
    Friend ReadOnly Property Filename() As String
        Get
            Return _FileName
        End Get
    End Property
    Friend ReadOnly Property ClassName() As String
        Get
            Return _ClassName
        End Get
    End Property
    Friend ReadOnly Property MethodName() As String
        Get
            Return _MethodName
        End Get
    End Property
    Friend Property oType() As Type
        Get
            Return _oType
        End Get
        Set(ByVal value As Type)
            _oType = value
        End Set
    End Property
End Class
Class TriggerData
    Private _Device As String
    Private _Condition As String
    Private _File As String
    Private _Script As String
    Private _Method As String
    Private _Parms As String

    Public Sub New(ByVal Device As String, ByVal Condition As String, ByVal File As String, ByVal Script As String, ByVal Method As String, ByVal Parms As String)
        _Device = Device
        _Condition = Condition
        _File = File
        _Script = Script
        _Method = Method
        _Parms = Parms
    End Sub

    Public Property Device() As Object
        Get
            Return _Device
        End Get
        Set(ByVal value As Object)
            ' CStr turns a number such as 5 into "5" and throws InvalidCastException for values it
            ' cannot convert, so the field only ever holds a String.
            _Device = CStr(value)
        End Set
    End Property

    Public Property Condition() As Object
        Get
            Return _Condition
        End Get
        Set(ByVal value As Object)
            _Condition = CStr(value)
        End Set
    End Property

    Public Property File() As Object
        Get
            Return _File
        End Get
        Set(ByVal value As Object)
            _File = CStr(value)
        End Set
    End Property

    Public Property Script() As Object
        Get
            Return _Script
        End Get
        Set(ByVal value As Object)
            _Script = CStr(value)
        End Set
    End Property

    Public Property Method() As Object
        Get
            Return _Method
        End Get
        Set(ByVal value As Object)
            _Method = CStr(value)
        End Set
    End Property

    Public Property Parms() As Object
        Get
            Return _Parms
        End Get
        Set(ByVal value As Object)
            _Parms = CStr(value)
        End Set
    End Property

End Class

Friend Delegate Sub UpdateDevicesDelegate(ByVal parms As Object)
