Imports System.Net
Imports System.Net.Sockets

Class tenBroadcastDeviceStatusChange
    Private Const UDPPORT As Short = 3738

    Public Sub tenDeviceStatusChanged(ByVal Parms() As Object)
        'Fields are:
        '   1. Device Reference
        '   2. ControlCode: CControl.ControlType:
        '       1=Control/status change for error, battery, offline, etc
        '       2=Control/status change
        '       3=dimmer
        '       4=statuschange
        '       5=doublecontrol
        '   3. ControlValue
        '   4. Device Type

        Dim tenMessageData As String
        Dim pad As String


        tenMessageData = Parms(0).ToString.Trim
        ' The reference stays as is; code and value keep their last two digits and type its last
        ' five, so reference 123, code 4, value 100 and type 7 give "123040000007".
        pad = "00" + Parms(1).ToString.Trim
        tenMessageData &= pad.Substring(pad.Length - 2)
        pad = "00" + CInt(Parms(2)).ToString.Trim
        tenMessageData &= pad.Substring(pad.Length - 2)
        pad = "00000" + CInt(Parms(3)).ToString.Trim
        tenMessageData &= pad.Substring(pad.Length - 5)

        SendBroadcast(tenMessageData, UDPPORT)

    End Sub

    Private Sub SendBroadcast(ByVal pBroadcastMessage As String, ByVal pUdpPort As Short)
        Dim UdpSender As New UdpClient
        Dim bBroadcastMessage() As Byte = System.Text.Encoding.UTF8.GetBytes(pBroadcastMessage)
        Dim ipep As New System.Net.IPEndPoint(IPAddress.Parse(hs.GetINISetting("tenBroadcasts", "IpAddress", "255.255.255.255")), pUdpPort)
        UdpSender.Send(bBroadcastMessage, bBroadcastMessage.Length, ipep)
        UdpSender.Close()
    End Sub

End Class
