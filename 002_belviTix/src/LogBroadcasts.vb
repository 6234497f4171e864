' Listens without end on UDP port 3738, the port tenBroadcastDeviceStatusChange sends to, and
' shows each datagram as ASCII text in a message box.
Imports System.Net
Imports System.Net.Sockets


Class LogBroadcasts

    Public Sub Main(ByVal Parms As Object)
        Dim sReturnData As String
        Dim RemoteEndPoint As New IPEndPoint(IPAddress.Any, 0)
        Dim oUdpClient As New UdpClient(3738)

        Do
            Dim bReturnData As Byte() = oUdpClient.Receive(RemoteEndPoint)
            sReturnData = System.Text.Encoding.ASCII.GetString(bReturnData)
            MsgBox(sReturnData)
        Loop

    End Sub

End Class
