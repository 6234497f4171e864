' Stand-in for the tenOutlookServer, the calendar server that tenCalendar.vb reaches by .NET Remoting
' at tcp://IpAddress:7373/tenRemoting. It serves the appointments of appointments.txt beside it,
' bound to 127.0.0.1, until it is stopped.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels

Module tenOutlookServer
    Sub Main()
        Dim props As New Hashtable From {{"port", 7373}, {"bindTo", "127.0.0.1"}}
        ChannelServices.RegisterChannel(New Tcp.TcpChannel(props, Nothing, Nothing), False)
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(Appointments), "tenRemoting", WellKnownObjectMode.Singleton)
        Console.WriteLine("tenOutlookServer listening on tcp://127.0.0.1:7373/tenRemoting")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

Public Class Appointments
    Inherits MarshalByRefObject
    Implements tenRemoteInterfaces.ItenAppts

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' The folder's appointments that start on or after FromDate and before FromDate + NumberOfDays,
    ''' in start order, each {start, end, subject, all-day}. An unknown folder is an error.
    ''' </summary>
    Public Function GetAppointments(ByVal Folder As String, ByVal FromDate As Date, ByVal NumberOfDays As Long) As ArrayList Implements tenRemoteInterfaces.ItenAppts.GetAppointments
        Dim found As New List(Of String())
        Dim known As Boolean = False
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "appointments.txt"))
            If line.Trim = "" Or line.StartsWith("#") Then Continue For
            Dim f() As String = line.Split("|"c)
            If Not String.Equals(f(0), Folder, StringComparison.OrdinalIgnoreCase) Then Continue For
            known = True
            Dim start As Date = Date.Parse(f(1), CultureInfo.InvariantCulture)
            If start >= FromDate And start < FromDate.AddDays(NumberOfDays) Then found.Add(New String() {f(1), f(2), f(3), f(4)})
        Next
        If Not known Then Throw New ArgumentException("No calendar folder named '" & Folder & "'")
        Return New ArrayList(found.OrderBy(Function(a) Date.Parse(a(0), CultureInfo.InvariantCulture)).ToArray)
    End Function
End Class
