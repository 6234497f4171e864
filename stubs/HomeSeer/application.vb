' Stand-in for HomeSeer 2's remote client object (HomeSeer2.application), with which belviTix
' reaches the HomeSeer server. The "server" is the in-process Scheduler.hsapplication of this folder.
Namespace HomeSeer2
    Public Class application
        Private Host As String = ""
        Private Server As Scheduler.hsapplication
        Private ReadOnly Registered As New List(Of Object)

        Public Sub SetHost(ByVal HostAndPort As String)
            Host = HostAndPort
        End Sub

        ''' <summary>
        ''' Returns "" when the host names this machine, else why HomeSeer can't be reached there.
        ''' Credentials are not checked.
        ''' </summary>
        Public Function Connect(ByVal UserName As String, ByVal Password As String) As String
            Dim name As String = Host.Split(":"c)(0).Trim
            For Each local As String In New String() {"localhost", "127.0.0.1", Environment.MachineName}
                If String.Equals(name, local, StringComparison.OrdinalIgnoreCase) Then
                    Server = Scheduler.hsapplication.Instance
                    Return ""
                End If
            Next
            Return "Unable to connect to HomeSeer at '" & Host & "': no HomeSeer server is reachable there"
        End Function

        Public Function GetHSRef() As Scheduler.hsapplication
            Return Server
        End Function

        ''' <summary>
        ''' Target.HSEvent(evtype, parms) is then called for each event whose bit is in Mask. The
        ''' first client to register also has the server load its plug-ins.
        ''' </summary>
        Public Function RegisterEventCB(ByVal Mask As Integer, ByVal Target As Object) As String
            Server.AddCallback(Mask, Target, False)
            Registered.Add(Target)
            Server.LoadPlugins()
            Return ""
        End Function

        Public Sub Disconnect()
            If Server Is Nothing Then Exit Sub
            For Each target As Object In Registered
                Server.RemoveCallback(target)
            Next
            Registered.Clear()
            Server.ShutDownPlugins()
            Server = Nothing
        End Sub
    End Class
End Namespace
