''' <summary>
''' Renders upcoming appointments as an HTML table in a device's string. Main splits its parameter
''' on periods into folder, start date, day count and device code, and validates each part. Any
''' error is written as text to that device instead of the table. GetCalendar fetches the
''' appointment list from a remoting server whose address comes from an INI file. BuildTable turns
''' each entry into a styled row, with GetStyle supplying CSS from tenCalendar.ini and seeding
''' defaults. The Device field carries the target code from Main to the helpers that report errors.
''' </summary>
Class tenCalendar
    ''' <summary>
    ''' Main assigns this before calling GetCalendar, which writes its failure messages through it.
    ''' </summary>
    Private Device As String
    Public Sub Main(ByVal MainParms As Object)
        Dim SelectedFolder As String
        Dim ParameterList As String
        Dim S As String
        Dim Parts(4) As String

        Dim DateString As String
        Dim Days As String
        Dim StartDate As Date
        Dim Month As Integer
        Dim Day As Integer
        Dim Year As Integer
        Dim Calendar As ArrayList

        S = CStr(MainParms)
        ' Split gives one more part than there are periods, so exactly three periods give four
        ' parts, e.g. "...z10" gives three empty fields and device "z10".
        Parts = S.Split(".")
        If Parts.Length <> 4 Then
            hs.WriteLog("tenCalendar", "Invalid parameters")
            hs.WriteLog("tenCalendar", "  Must be four parameters, even if some are null")
            hs.WriteLog("tenCalendar", "    (exactly three periods ('.')")
            hs.WriteLog("tenCalendar", "  Example: (""Main"",""MyCalendar.01012998.30.z10"")")
            hs.WriteLog("tenCalendar", "  Example:  (""Main"",""...z10"")")
            Exit Sub
        End If
        SelectedFolder = Parts(0)
        DateString = Parts(1)
        Days = Parts(2)
        Device = Parts(3)
        ' Echoed in every validation message so the device shows exactly what was received.
        ParameterList = "Parameters: folder=" & SelectedFolder & " start=" & DateString & " days=" & Days & " device=" & Device
        If DateString.Length < 1 Then
            ' An empty start means today, put into the same eight-digit form so the checks below
            ' apply unchanged.
            DateString = Format(Today, "MMddyyyy")
        End If

        If DateString.Length <> 8 Then
            WriteOutput(Device, "Invalid 'start' parameter.  Must be in form: mmddyyyy<br />" & ParameterList)
            Exit Sub
        End If
        ' CInt throws on non-digit text and the Catch reports it with the same message as the
        ' range checks, so every bad start yields one error form.
        Try
            Month = CInt(DateString.Substring(0, 2))
            Day = CInt(DateString.Substring(2, 2))
            Year = CInt(DateString.Substring(4, 4))
            If Month < 1 Or Month > 12 Then
                WriteOutput(Device, "Invalid 'start' parameter.  Must be in form: mmddyyyy<br />" & ParameterList)
                Exit Sub
            End If
            If Day < 1 Or Day > 31 Then
                WriteOutput(Device, "Invalid 'start' parameter.  Must be in form: mmddyyyy<br />" & ParameterList)
                Exit Sub
            End If
            If Year < 1950 Or Year > 9999 Then
                WriteOutput(Device, "Invalid 'start' parameter.  Must be in form: mmddyyyy<br />" & ParameterList)
                Exit Sub
            End If
            StartDate = DateSerial(Year, Month, Day)
        Catch
            WriteOutput(Device, "Invalid 'start' parameter.  Must be in form: mmddyyyy<br />" & ParameterList)
            Exit Sub
        End Try

        ' An empty day count defaults to 7.
        If Days.Length < 1 Then
            Days = "7"
        End If
        ' OrElse keeps Long.Parse from running on text TryParse rejected; accepted counts are 1 to
        ' 1000 inclusive.
        If Not Long.TryParse(Days, Nothing) OrElse (Long.Parse(Days) < 1 Or Long.Parse(Days) > 1000) Then
            WriteOutput(Device, "Invalid 'days' parameter.  Must be 0 to 1000<br />" & ParameterList)
            Exit Sub
        End If

        'all good, build the style table for the device
        Calendar = GetCalendar(SelectedFolder, StartDate, Long.Parse(Days))
        ' GetCalendar has already written its error to the device when it returns Nothing, so Main
        ' just stops.
        If Calendar Is Nothing Then
            Exit Sub
        End If

        S = BuildTable(Calendar)
        WriteOutput(Device, S)


    End Sub
    Private Function GetCalendar(ByVal Folder As String, ByVal StartDate As Date, ByVal NumberOfDays As Long) As ArrayList
        Dim tenAppts As tenRemoteInterfaces.ItenAppts
        ' The host is the trimmed IpAddress setting from tenHsOutlookCalendar.ini, or the built-in
        ' fallback, on port 7373 with path tenRemoting.
        Dim RemotingConnection As String = "tcp://" & hs.GetINISetting("tenOutlookServer", "IpAddress", "192.168.1.1", "tenHsOutlookCalendar.ini").Trim & ":7373/tenRemoting"
        Dim Calendar As ArrayList
        Dim S As String

        Try
            ' Activator.GetObject builds a proxy without contacting the server, so connection
            ' faults usually surface in the GetAppointments call below.
            tenAppts = CType(Activator.GetObject(GetType(tenRemoteInterfaces.ItenAppts), RemotingConnection), tenRemoteInterfaces.ItenAppts)
            If tenAppts Is Nothing Then
                S = "Could not access tenOutlookServer</br />" &
                    "Folder:" & Folder &
                    "<br />Start:" & StartDate.ToShortDateString &
                    "<br />Days:" & NumberOfDays.ToString &
                    "<br />tenOutlookServer Connection:" & RemotingConnection
                WriteOutput(Device, S)
                Return Nothing
            End If
        Catch ex As Exception
            S = "Could not access tenOutlookServer</br />" &
                "Exception:" & ex.Message &
                "<br />Folder:" & Folder &
                "<br />Start:" & StartDate.ToShortDateString &
                "<br />Days:" & NumberOfDays.ToString &
                "<br />tenOutlookServer Connection:" & RemotingConnection
            WriteOutput(Device, S)
            Return Nothing
        End Try

        Try
            ' Each returned item must be a string array read by BuildTable as start, end, subject
            ' and all-day flag.
            Calendar = tenAppts.GetAppointments(Folder, StartDate, NumberOfDays)
            tenAppts = Nothing
        Catch ex As Exception
            S = "tenOutlookServer.GetAppointments Failure</br />" &
                "Exception:" & ex.Message &
                "<br />Folder:" & Folder &
                "<br />Start:" & StartDate.ToShortDateString &
                "<br />Days:" & NumberOfDays.ToString &
                "<br />tenOutlookServer Connection:" & RemotingConnection
            WriteOutput(Device, S)
            Return Nothing
        End Try
        Return Calendar

    End Function
    ''' <summary>
    ''' Builds one div-wrapped table with a header row and one row per appointment; every style
    ''' attribute comes from GetStyle, already quoted.
    ''' </summary>
    Private Function BuildTable(ByVal Calendar As ArrayList) As String
        Dim S As String
        Dim Parts() As String
        Dim dstring As String = ""
        Dim AllDayEvent As Boolean
        Dim D As Date
        Dim SB As New System.Text.StringBuilder
        SB.Append("<div style=" & GetStyle("div") & ">")
        SB.Append("<table style=" & GetStyle("table") & ">")
        SB.Append("<tr style=" & GetStyle("heading") & ">")
        SB.Append("<td style=" & GetStyle("heading") & ">Date</td>")
        SB.Append("<td style=" & GetStyle("heading") & ">From</td>")
        SB.Append("<td style=" & GetStyle("heading") & ">To</td>")
        SB.Append("<td style=" & GetStyle("heading") & ">Appointment</td></tr>")

        ' For Each casts each ArrayList item to a string array, so an item of another type throws
        ' here.
        For Each Parts In Calendar
            AllDayEvent = Convert.ToBoolean(Parts(3))
            SB.Append("<tr style=" & GetStyle("row") & ">")
            SB.Append("<td style=" & GetStyle("date") & ">")
            D = Convert.ToDateTime(Parts(0))
            S = Format(D, "MM/dd/yy")
            ' Only the first of consecutive same-day rows shows the date, e.g. two entries on
            ' 03/05/24 print it once; grouping relies on the list's order.
            If S <> dstring Then
                SB.Append(S)
            End If
            dstring = S
            SB.Append("</td>")
            SB.Append("<td style=" & GetStyle("from") & ">")
            If AllDayEvent Then
                S = ""
            Else
                D = Convert.ToDateTime(Parts(0))
                ' "hh:mmt" gives twelve-hour time with a one-letter AM/PM marker, e.g. 02:30P.
                S = Format(D, "hh:mmt")
            End If
            SB.Append(S)
            SB.Append("</td>")
            SB.Append("<td style=" & GetStyle("to") & ">")
            If AllDayEvent Then
                S = ""
            Else
                D = Convert.ToDateTime(Parts(1))
                S = Format(D, "hh:mmt")
            End If
            SB.Append(S)
            SB.Append("</td>")
            SB.Append("<td style=" & GetStyle("appointment") & ">")
            ' DateDiff counts day boundaries, so an end-date prefix appears only for a span over
            ' one boundary, e.g. start 03/05 and end 03/08 shows "(End=03/08/xx)".
            If DateDiff("d", Convert.ToDateTime(Parts(0)), Convert.ToDateTime(Parts(1))) > 1 Then
                SB.Append("(End=")
                D = Convert.ToDateTime(Parts(1))
                SB.Append(Format(D, "MM/dd/yy"))
                SB.Append(") ")
            End If
            ' The subject is HTML-encoded so its text cannot break the table markup.
            SB.Append(System.Net.WebUtility.HtmlEncode(Parts(2)))
            SB.Append("</td>")
            SB.Append("</tr>")
        Next
        SB.Append("</table></div>")

        Return SB.ToString
    End Function
    ''' <summary>
    ''' Reads the key from the Styles section of tenCalendar.ini. An empty value is replaced by a
    ''' built-in default and saved back, so later edits to the file take over. The value is wrapped
    ''' in single quotes to form the attribute; an unknown key returns an error text unquoted.
    ''' </summary>
    Public Function GetStyle(ByVal Style As String) As String
        Dim S As String
        S = hs.GetINISetting("Styles", Style, "", "tenCalendar.ini")
        Select Case Style
            Case "div"
                If S = "" Then
                    S = "height: 150px; overflow: auto; width: 300px;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case "table"
                If S = "" Then
                    S = "padding: 0px; margin: 0px; table-layout: auto; border-spacing: 0px; empty-cells: show; border-style: solid; border-width: 1px; border-collapse: collapse;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case "heading"
                If S = "" Then
                    S = "font-size: smaller; border-style: solid; border-width: 1px; text-align: center;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case "row"
                If S = "" Then
                    S = "border-style: solid; border-width: 1px; padding: 0px; margin: 0px;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case "date"
                If S = "" Then
                    S = "padding: 1px; margin: 0px; border-style: solid;  border-width: 1px; border-spacing: 0px;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case "from"
                If S = "" Then
                    S = "padding: 1px; margin: 0px; border-style: solid;  border-width: 1px; border-spacing: 0px;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case "to"
                If S = "" Then
                    S = "padding: 1px; margin: 0px; border-style: solid;  border-width: 1px; border-spacing: 0px;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case "appointment"
                If S = "" Then
                    S = "padding: 1px; margin: 0px; border-style: solid;  border-width: 1px; border-spacing: 0px; width: 275px;"
                    hs.SaveINISetting("Styles", Style, S, "tenCalendar.ini")
                End If
            Case Else
                Return "invalid GetStyle parameter"
        End Select
        Return "'" & S & "'"
    End Function
    ''' <summary>
    ''' Results and error messages both end up as this device's string.
    ''' </summary>
    Friend Sub WriteOutput(ByVal d As String, ByVal S As String)
        hs.SetDeviceString(d, S, False)
    End Sub
End Class
