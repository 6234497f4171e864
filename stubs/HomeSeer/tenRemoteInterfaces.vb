' Stand-in for the remoting interface of the tenOutlookServer calendar server (see
' stubs/tenOutlookServer). Each appointment is a String array {start, end, subject, all-day}.
Namespace tenRemoteInterfaces
    Public Interface ItenAppts
        Function GetAppointments(ByVal Folder As String, ByVal FromDate As Date, ByVal NumberOfDays As Long) As ArrayList
    End Interface
End Namespace
