' Runs public methods of user script classes against a HomeSeer server. At startup it reads the
' .vb files in the folder above bin and finds each public class and its public Subs by text
' matching. It then binds each Class.Method key to the compiled type of the same name in the
' running assembly, so the method can be created and invoked by reflection. After connecting, it
' registers for event callbacks: HSEvent moves each event onto the UI thread, where UpdateDevices
' logs it and, when triggers are enabled, queues matching trigger scripts. tmrTriggers_Tick runs
' one queued script per tick through RunScript, the same path the Run button uses. Triggers and
' per-method parameter text are kept in My.Settings between sessions.
Imports System.ComponentModel
Imports Microsoft.VisualBasic


Public Class MainForm

    ''' <summary>
    ''' When True, new lines in lstChanges no longer select the last item, so the list stops
    ''' auto-scrolling; btnFreeze toggles it.
    ''' </summary>
    Friend FreezeEvents As Boolean = False
    ''' <summary>
    ''' Same auto-scroll switch for lstHomeseerLog, toggled by btnFreezeLog.
    ''' </summary>
    Friend FreezeLog As Boolean = False
    ''' <summary>
    ''' Same auto-scroll switch for lstLog, the list MyLog writes to, toggled by btnScriptingLog.
    ''' </summary>
    Friend ScriptingLog As Boolean = False
    Friend ScriptTable As ArrayList

    ''' <summary>
    ''' Only starts tmrStartup; the real initialization runs on its first tick, after Load has
    ''' returned and the form can be drawn.
    ''' </summary>
    Private Sub belviTix_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        tmrStartup.Start()
    End Sub

    Private Sub tmrStartup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStartup.Tick
        ' Stopped first so the initialization below runs only once.
        tmrStartup.Stop()
        MyLog("belviTix Starting")

        theMainForm = Me
        lblDeviceName.Text = ""
        ' Trigger monitoring is forced off and saved at every start, so trigger scripts are only
        ' queued after the user ticks chkTriggers.
        My.Settings.TriggersEnabled = False
        My.Settings.Save()
        chkTriggers.Checked = My.Settings.TriggersEnabled
        btnTriggers.Visible = Not My.Settings.TriggersEnabled

        GetTriggers()

        GetScripts()

        btnTriggers.Visible = True
        MenuStrip1.Visible = True
        ConnectToHomeseer()
        MyLog("belviTix Initialization Complete")
    End Sub

    ''' <summary>
    ''' Works in two passes. GetClasses text-parses every non-excluded .vb file into Exports and
    ''' Scripts. Reflection over the compiled assembly then gives each entry the real type whose
    ''' Name and method name form the same key. Entries with no matching compiled type keep the
    ''' MainForm placeholder type set in GetMethods.
    ''' </summary>
    Private Sub GetScripts()

        ' this code gets the scripts from the VB source files in the folder above "bin"
        ' and creates a list of available methods that the user can run.
        ' all candidate scripts must be Public Class X in a Public Method Y that accepts a string as the only parameter

        Dim lstModules() As Reflection.Module
        Dim oModule As Reflection.Module
        Dim oAss As Reflection.Assembly
        Dim types() As Type
        Dim ii As Integer

        ' Upper-case names of the program's own source files; the lookup below compares the
        ' upper-cased file name against this list, so the exclusion ignores case.
        Dim sf As New List(Of String) From {
                    "FRMCONNECTION.DESIGNER.VB",
                    "FRMCONNECTION.VB",
                    "FRMDEBUGSETTINGS.DESIGNER.VB",
                    "FRMDEBUGSETTINGS.VB",
                    "FRMSCRIPTEXPORT.DESIGNER.VB",
                    "FRMSCRIPTEXPORT.VB",
                    "MAINFORM.DESIGNER.VB",
                    "MAINFORM.VB",
                    "FRMWEBPORT.VB",
                    "FRMWEBPORT.DESIGNER.VB",
                    "APPLICATIONEVENTS.VB",
                    "FRMTRIGGERS.VB",
                    "FRMTRIGGERS.DESIGNER.VB"
                }

        ' we don't want any exports from these scripting engine source files

        Dim pth As String = My.Application.Info.DirectoryPath
        ' Cuts the application path at the first "bin", e.g. C:\Proj\bin\Debug becomes C:\Proj\,
        ' the folder whose .vb files are scanned.
        ii = pth.IndexOf("bin")
        Dim ss As String = pth.Substring(0, ii)
        Dim di As New System.IO.DirectoryInfo(ss)
        ' GetFiles with no pattern lists only files directly in that folder, not in subfolders.
        Dim fa() As System.IO.FileInfo = di.GetFiles

        ' this pulls the scripts directly from the VB files
        ' no need to export. you must recompile everytime you change the code
        Exports.Clear()

        For Each fi As System.IO.FileInfo In fa
            If fi.Extension.ToUpper = ".VB" Then

                ii = Array.IndexOf(sf.ToArray, fi.Name.ToUpper)
                If ii = -1 Then

                    cboFiles.Items.Add(fi.Name)
                    GetClasses(fi.FullName)
                End If
            End If
        Next


        ' Index 0 is selected first so there is always a selection, even when LastFile is absent;
        ' a matching LastFile then moves it. Each change raises cboFiles_SelectedIndexChanged,
        ' which fills the classes and, through them, the methods and parameter text.
        If cboFiles.Items.Count > 0 Then
            cboFiles.SelectedIndex = 0
            For ie As Integer = 0 To cboFiles.Items.Count - 1
                If cboFiles.Items(ie) = My.Settings.LastFile Then
                    cboFiles.SelectedIndex = ie
                    Exit For
                End If
            Next
        End If
        cboFiles.Refresh()

        ' Only the first loaded module of the executing assembly is searched for types.
        oAss = System.Reflection.Assembly.GetExecutingAssembly()
        lstModules = oAss.GetLoadedModules
        oModule = lstModules(0)
        types = oModule.GetTypes()
        Dim d As ScriptData

        For Each t As Type In types
            For Each method As System.Reflection.MethodInfo In t.GetMethods
                ' Keys use the short type Name, matching the Class.Method keys GetMethods builds
                ' from source text, e.g. Lights.TurnOn. GetMethods on a type also lists inherited
                ' members such as ToString, which simply find no key.
                Dim key = t.Name & "." & method.Name
                If Scripts.ContainsKey(key) Then
                    d = Scripts(key)
                    ' Replaces the MainForm placeholder with the compiled type that RunScript will
                    ' instantiate.
                    d.oType = t
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Reads one source file line by line and keeps the Imports lines seen so far. Each line
    ''' containing "CLASS " starts a class. Its body lines, up to the first line containing "END
    ''' CLASS", are stored in Exports under the class name with those Imports prepended. GetMethods
    ''' then registers the class's public Subs.
    ''' </summary>
    Friend Sub GetClasses(ByVal fn As String)

        Dim cn As String
        Dim lstLines As Specialized.StringCollection
        Dim lstImports As New Specialized.StringCollection
        Dim s As String

        Dim oSR As System.IO.StreamReader = System.IO.File.OpenText(fn)
        Do While Not oSR.EndOfStream
            s = oSR.ReadLine()

            ' The length test keeps Substring(0, 7) from running on lines shorter than seven
            ' characters.
            If s.Trim.ToUpper.Length > 6 Then
                If s.Trim.ToUpper.Substring(0, 7) = "IMPORTS" Then
                    lstImports.Add(s)
                End If

            End If

            ' Any line containing "CLASS " counts, wherever the word appears; neither this line
            ' nor the closing END CLASS line is stored.
            If s.Trim.ToUpper.Contains("CLASS ") Then

                lstLines = New Specialized.StringCollection

                ' IndexOf finds "CLASS", and +6 skips those five letters and the space after them,
                ' keeping the original case: "Public Class Lights" gives "Lights".
                cn = s.Substring(s.ToUpper.IndexOf("CLASS") + 6).Trim
                Do
                    s = oSR.ReadLine()
                    If s.Trim.ToUpper.Contains("END CLASS") Then
                        Exit Do
                    End If

                    lstLines.Add(s)
                Loop

                ' Each Imports line is inserted at position 0 in turn, so they sit ahead of the
                ' body in reverse file order; only Imports that appeared before this class line
                ' are included.
                For Each si As String In lstImports
                    lstLines.Insert(0, si)
                Next

                Exports.Add(cn, lstLines)
                GetMethods(fn, cn)
            End If

        Loop

        oSR.Close()
        oSR = Nothing

    End Sub

    ''' <summary>
    ''' Scans the stored body of class cn for lines containing both "SUB " and "PUBLIC ". Each one
    ''' is registered as a ScriptData keyed Class.Method, with MainForm's type as a placeholder
    ''' until GetScripts finds the compiled type.
    ''' </summary>
    Friend Sub GetMethods(ByVal fn As String, ByVal cn As String)

        Dim s As Specialized.StringCollection = Exports.Item(cn)
        Dim i As Integer = 0
        Dim ss As String
        Dim sd As ScriptData
        Do While i <= s.Count - 1
            If s(i).Trim.ToUpper.Contains("SUB ") And s(i).Trim.ToUpper.Contains("PUBLIC ") Then
                ' +4 skips "SUB" and the space, and the name runs to the first "(": "    Public
                ' Sub TurnOn(ByVal s As String)" gives "TurnOn".
                ss = s(i).Substring(s(i).ToUpper.IndexOf("SUB") + 4).Trim
                ss = ss.Substring(0, ss.IndexOf("(")).Trim

                sd = New ScriptData(fn, cn, ss, Me.GetType)
                Scripts.Add(sd.ClassName & "." & sd.MethodName, sd)

                ' Skips the method body so lines inside it are not read as further methods; the
                ' outer increment then steps past the END SUB line.
                i = i + 1
                Do While Not s(i).Trim.ToUpper.Contains("END SUB")
                    i = i + 1
                Loop
            End If
            i = i + 1
        Loop

    End Sub

    Private Sub btnConnectToHomeseer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ConnectToHomeseer()

    End Sub

    ''' <summary>
    ''' Creates the HomeSeer client and connects with the stored host and credentials. On success it
    ''' keeps the references from GetHSRef and GetHSPRef, enables the Run button and registers this
    ''' form for event callbacks. A failed connect or an exception ends with the form closing.
    ''' </summary>
    Private Sub ConnectToHomeseer()
        Dim hsHost As String
        Dim hsMsg As String
        Dim hsFrm As frmConnection


        Try
            lblConnected.Text = ".. Connecting .."
            Refresh()
            hsinterface = New HomeSeer2.application

            hsHost = My.Settings.HsComputer

            ' The port is appended only when set: HsComputer "homepc" with HsPort "8080" gives
            ' "homepc:8080".
            If My.Settings.HsPort.Length > 0 Then
                hsHost = hsHost & ":" & My.Settings.HsPort
            End If

            hsinterface.SetHost(hsHost)
            hsMsg = hsinterface.Connect(My.Settings.HsUsername, My.Settings.HsPassword)
            ' Connect reports success with an empty string; any other text is treated as a failure
            ' message.
            If hsMsg = "" Then
                hs = hsinterface.GetHSRef

                If My.Settings.DebugLoggingEnabled Then
                    ' Runs before DebugMode is set, so the previous Debug_Composite.Log is gone
                    ' when debug mode starts.
                    DeleteDebugLog()
                    hs.DebugMode = 15
                    btnDebugLogs.Visible = True
                End If

                hsp = CType(hs.GetHSPRef, Scheduler.hsp)
                MyLog("Homeseer Connection Successful")
                lblConnected.Text = "Connected"
                picHS.Visible = True
                Refresh()
                btnRunSubMain.Enabled = True
                ' log, X10 transmit, string, Z-Wave, value and status events
                Dim rsp As String = hsinterface.RegisterEventCB(3666, Me)
                ' 3666 is 2+16+64+512+1024+2048, the same event codes UpdateDevices handles, with
                ' this form registered as the callback target. A registration failure is only
                ' logged, and the connection stays open.
                If rsp <> "" Then
                    MyLog("RegisterEventCB Failed:" & rsp)
                End If

                hs.WriteLog("belviTix", "Connection Successful")


            Else
                lblConnected.Text = "Connection Failed"
                Refresh()
                ' The connection dialog is shown modally and the form then closes, so anything
                ' changed there is only used on the next start.
                hsinterface = Nothing
                hsFrm = New frmConnection
                hsFrm.ShowDialog()
                hsFrm = Nothing
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes Debug_Composite.Log from DebugLogPath. A trailing backslash is added first, so
    ''' "C:\Logs" and "C:\Logs\" give the same file path.
    ''' </summary>
    Friend Sub DeleteDebugLog()
        Dim s As String = My.Settings.DebugLogPath
        ' An empty DebugLogPath stays empty and is reported as not found.
        If s.Length > 0 AndAlso s.Substring(s.Length - 1, 1) <> "\" Then
            s = s & "\"
        End If

        If System.IO.Directory.Exists(s) Then
            If System.IO.File.Exists(s & "Debug_Composite.Log") Then
                System.IO.File.Delete(s & "Debug_Composite.Log")
                MyLog("Deleted: " & s & "Debug_Composite.Log")
            End If
        Else
            MyLog("Debug Log Directory Not Found: " & s)
        End If

    End Sub

    ''' <summary>
    ''' Invoke runs UpdateDevices on the thread that owns the form and blocks the caller until it
    ''' returns, so the list boxes are only touched from that thread. evtype is not used;
    ''' UpdateDevices reads the event code from parms(0).
    ''' </summary>
    Public Sub HSEvent(ByVal evtype As Integer, ByVal parms As Object)
        Invoke(New UpdateDevicesDelegate(AddressOf UpdateDevices), New Object() {parms})
    End Sub

    ''' <summary>
    ''' The first part queues matching triggers for value (1024) and status (2048) events. The
    ''' second part appends one line per event code to lstHomeseerLog or lstChanges. lstChanges
    ''' lines start with a two-digit counter, minutes:seconds and "(" before the device name, a
    ''' layout lstChanges_SelectedIndexChanged depends on.
    ''' </summary>
    Public Sub UpdateDevices(ByVal parms As Object)
        ' this code test to see if there is action listener on the given device
        ' it listens to Xmit X10 and Events and logs the event
        ' it also adds the script to a queue for later execution
        Dim actions() As String = {"", "", "On", "Off", "Dim", "Dim", "", "", "", "", "", "", "", "", "", "", "", "Unknown"}

        Dim evt As Integer
        Dim dv As Scheduler.Classes.DeviceClass
        Dim nm As String
        Dim ts, tm As String
        Dim dr As Integer
        Dim dl As Integer
        Dim ac As String
        Dim ca As String
        Dim sd As ScriptData

        If My.Settings.TriggersEnabled Then
            evt = parms(0)
            If evt = 1024 Or evt = 2048 Then
                ' The device name is parms(2) followed by parms(1), upper-cased and trimmed, e.g.
                ' "a" and "1" give "A1"; each trigger's Device is normalized the same way before
                ' comparing.
                nm = (parms(2).ToString & parms(1).ToString).ToUpper.Trim
                For Each tg As TriggerData In Triggers
                    If tg.Device.toupper.trim = nm Then
                        ' A STATUS CHANGE trigger fires only on code 2048 and a VALUE CHANGE
                        ' trigger only on 1024, with Condition compared upper-cased. Every
                        ' matching trigger is queued, so one event can queue several scripts.
                        If (tg.Condition.toupper = "STATUS CHANGE" And evt = 2048) _
                        Or (tg.Condition.toupper = "VALUE CHANGE" And evt = 1024) Then
                            If Scripts.ContainsKey(tg.Script & "." & tg.Method) Then
                                sd = Scripts(tg.Script & "." & tg.Method)
                                ' A copy per trigger, so two queued runs of one method keep
                                ' their own parameters.
                                sd = New ScriptData(sd.Filename, sd.ClassName, sd.MethodName, sd.oType)
                                sd.Parms = tg.Parms

                                ' The script is queued rather than run here, which keeps this
                                ' handler, and the Invoke waiting on it, short. tmrTriggers_Tick
                                ' dequeues under the same lock.
                                SyncLock qTriggers
                                    qTriggers.Enqueue(sd)
                                End SyncLock

                                MyLog("Device Triggered for:" & nm & " " & tg.Condition & " " & tg.Script & "." & tg.Method)
                            Else
                                MyLog("SCRIPT TRIGGER METHOD MISSING: " & tg.Script & "." & tg.Method)
                            End If

                        End If

                    End If
                Next

            End If
        End If

        Dim dat As Date = Now()
        ' Format with "mm:ss (" gives minutes, seconds and " (", e.g. "07:42 (". After the
        ' three-character "00 " counter prefix, this puts the device name at character 10.
        ts = Format(dat, "mm:ss (")
        nm = ""
        evt = parms(0)
        Select Case evt
            Case 2 ' HomeSeer log entry

                ' Log entries carry their own time in parms(1); the other cases use the local time
                ' taken above.
                dat = parms(1)
                tm = parms(2).ToString
                ' ln Mod 100 keeps the prefix at two digits, so a count of 137 shows as "37 ". ln
                ' is advanced here, in every other case and in MyLog, so the numbering runs across
                ' all three lists.
                lstHomeseerLog.Items.Add(Format(ln Mod 100, "00 ") & Format(dat, "mm:ss") & " | " & tm & " | " & parms(3).ToString)
                ln += 1
                If Not FreezeLog Then
                    lstHomeseerLog.SelectedIndex = lstHomeseerLog.Items.Count - 1
                    lstHomeseerLog.Refresh()
                End If

            Case 16 ' X10 transmit
                dr = parms(3)
                ac = parms(3).ToString
                ca = ""
                ' Command codes 0 to 16 index actions to get a readable suffix: 3 gives "(Off)",
                ' and 4 or 5 give "(Dim)". Codes of 17 and above show only the number.
                If dr < 17 Then ca = "(" & actions(dr) & ")"
                nm = parms(2).ToString & parms(1).ToString


                lstChanges.Items.Add(Format(ln Mod 100, "00 ") & ts & nm & ") " _
                & "Xmit X10" & ", " _
                & "Command=" & ac & ca & "  " _
                & "Level=" & parms(4).ToString & "  " _
                & "Data1=" & parms(5).ToString & "  " _
                & "Data2=" & parms(6).ToString)
                ln += 1
                If Not FreezeEvents Then
                    lstChanges.SelectedIndex = lstChanges.Items.Count - 1
                    lstChanges.Refresh()
                End If

            Case 64 ' device string change
                nm = parms(1).ToString
                lstChanges.Items.Add(Format(ln Mod 100, "00 ") & ts & nm & ") " _
                & "New DeviceString=" & parms(2).ToString)
                ln += 1
                If Not FreezeEvents Then
                    lstChanges.SelectedIndex = lstChanges.Items.Count - 1
                    lstChanges.Refresh()
                End If

            Case 512 ' Z-Wave value change
                dl = parms(1)
                ' These events carry a device reference rather than name parts, so the name is
                ' rebuilt from the device object's hc and dc.
                dv = hs.GetDeviceByRef(dl)
                nm = dv.hc & dv.dc
                lstChanges.Items.Add(Format(ln Mod 100, "00 ") & ts & nm & ") " _
                & "Z-Wave New Value=" & parms(2).ToString)
                ln += 1
                If Not FreezeEvents Then
                    lstChanges.SelectedIndex = lstChanges.Items.Count - 1
                    lstChanges.Refresh()
                End If

            Case 1024 ' value change
                nm = parms(2).ToString & parms(1).ToString
                lstChanges.Items.Add(Format(ln Mod 100, "00 ") & ts & nm & ") " _
                & "Old Value=" & parms(4).ToString & "  " _
                & "New Value=" & parms(3).ToString)
                ln += 1
                If Not FreezeEvents Then
                    lstChanges.SelectedIndex = lstChanges.Items.Count - 1
                    lstChanges.Refresh()
                End If

            Case 2048 ' status change

                dr = parms(3)
                ac = parms(3).ToString
                ca = ""
                If dr < 17 Then ca = "(" & actions(dr) & ")"
                nm = parms(2).ToString & parms(1).ToString

                lstChanges.Items.Add(Format(ln Mod 100, "00 ") & ts & nm & ") " _
                & "Status Changed" & ", " _
                & "Command=" & ac & ca & "  " _
                & "Ex1=" & parms(4).ToString & "  " _
                & "Ex2=" & parms(5).ToString)
                ln += 1
                If Not FreezeEvents Then
                    lstChanges.SelectedIndex = lstChanges.Items.Count - 1
                    lstChanges.Refresh()
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Shows the call the Run button will make: class Lights, method TurnOn and parameter text
    ''' kitchen give Lights.TurnOn("kitchen"). The whole text is shown, but only the part before the
    ''' first comma is passed. With no methods listed, the button shows only the quoted parameter
    ''' text.
    ''' </summary>
    Private Sub SetRunButtonText()
        Dim sc As String
        Dim cm As String

        If cboMethods.Items.Count > 0 Then
            cm = cboClasses.Items(cboClasses.SelectedIndex) & "." & cboMethods.Items(cboMethods.SelectedIndex).ToString
        Else
            cm = ""
        End If

        sc = Chr(34) & txtParms.Text & Chr(34)
        btnRunSubMain.Text = cm & "(" & sc & ")"
    End Sub

    ''' <summary>
    ''' Saves the selection and the parameter text, then runs the chosen method.
    ''' </summary>
    Private Sub btnRunSubMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunSubMain.Click
        Dim s As String
        Dim mth As String

        ' tmrTriggers stays stopped for the run, so a queued trigger script cannot start while
        ' this one is in progress, for instance while its error MsgBox pumps messages. It is
        ' restarted afterwards whether or not triggers are enabled.
        tmrTriggers.Stop()

        My.Settings.LastFile = cboFiles.Items(cboFiles.SelectedIndex)
        My.Settings.LastClass = cboClasses.Items(cboClasses.SelectedIndex)
        My.Settings.LastMethod = cboMethods.Items(cboMethods.SelectedIndex)
        My.Settings.Save()

        mth = cboClasses.Items(cboClasses.SelectedIndex).ToString & "." & cboMethods.Items(cboMethods.SelectedIndex).ToString

        ' My.Settings.Parms holds "CLASS.METHOD=text" entries, e.g. "LIGHTS.TURNON=kitchen". The
        ' first entry whose prefix matches, ignoring case, is removed, and the loop exits right
        ' after RemoveAt so it never indexes the shortened collection.
        For i As Integer = 0 To My.Settings.Parms.Count - 1
            s = My.Settings.Parms.Item(i)
            ' Length guard so Substring cannot read past a short entry.
            If mth.Length + 1 <= s.Length Then
                If s.Substring(0, mth.Length + 1).ToUpper = mth.ToUpper & "=" Then
                    My.Settings.Parms.RemoveAt(i)
                    Exit For
                End If
            End If
        Next

        My.Settings.Parms.Add(mth.ToUpper & "=" & txtParms.Text.ToString)
        My.Settings.Save()

        ' Only the text before the first comma is passed: "kitchen,50" passes "kitchen", and text
        ' with no comma is passed whole.
        mth = txtParms.Text.ToString
        If mth.IndexOf(",") >= 0 Then
            mth = mth.Substring(0, mth.IndexOf(","))
        End If

        RunScript(cboClasses.Items(cboClasses.SelectedIndex).ToString, cboMethods.Items(cboMethods.SelectedIndex).ToString, mth)

        tmrTriggers.Start()

    End Sub

    ''' <summary>
    ''' Looks up the ScriptData for Class.Method and creates a new instance of its type with
    ''' Activator.CreateInstance, which needs a public parameterless constructor. It then calls the
    ''' method by name, ignoring case, with pParms as the single argument.
    ''' </summary>
    Friend Sub RunScript(ByVal pClass As String, ByVal pMethod As String, ByVal pParms As String)
        btnDebugLogs.Visible = False
        lblScriptRunning.Visible = True
        lblScriptRunning.Refresh()

        Dim sk As String = pClass & "." & pMethod
        Dim sd As ScriptData = Scripts(sk)
        Dim t As Type = sd.oType


        ' A fresh instance is made for each run, so field values do not carry over between runs.
        Dim instance = Activator.CreateInstance(t)
        Dim parms(0) As Object
        parms(0) = pParms

        MyLog("Running " & sd.ClassName & "." & sd.MethodName)
        hs.WriteLog("belviTix", ">>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>> Debug Started for " & sd.ClassName & "." & sd.MethodName)

        Try
            ' run the script
            t.InvokeMember(sd.MethodName,
                           Reflection.BindingFlags.InvokeMethod Or
                           Reflection.BindingFlags.Instance Or
                           Reflection.BindingFlags.Public Or
                           Reflection.BindingFlags.IgnoreCase,
                           Nothing,
                           instance,
                           parms)

        Catch e As Exception
            ' InvokeMember wraps an exception thrown by the script in a TargetInvocationException,
            ' so the script's own message and stack trace are in InnerException. The exception is
            ' handled here, so the Finished line is logged after failures too.
            MyLog(">>> Exception")
            MyLog(">>> " & e.Message)
            If Not IsNothing(e.InnerException) Then
                MyLog(">>>>> " & e.InnerException.Message)
                MyLog(">>>>> " & e.InnerException.StackTrace)
            End If
            Beep()
            MsgBox("Execution Error in " & sd.ClassName & "." & sd.MethodName & ", see belviTix Log")
        Finally
            ' The end marker is in Finally, so the HomeSeer log is bracketed even when the script
            ' throws.
            hs.WriteLog("belviTix", ">>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>> Debug Ended for " & sd.ClassName & "." & sd.MethodName)
            lblScriptRunning.Visible = False
            btnDebugLogs.Visible = My.Settings.DebugLoggingEnabled
        End Try

        MyLog(sd.ClassName & "." & sd.MethodName & " Finished")
    End Sub

    ''' <summary>
    ''' Appends a numbered line to lstLog and, unless ScriptingLog is set, selects it so the list
    ''' scrolls to the newest entry.
    ''' </summary>
    Friend Sub MyLog(ByVal t As String)

        lstLog.Items.Add(Format(ln Mod 100, "00 ") & t)
        ln += 1
        If Not ScriptingLog Then
            lstLog.SelectedIndex = lstLog.Items.Count - 1
            lstLog.Refresh()
        End If

    End Sub

    Private Sub txtParms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParms.TextChanged
        SetRunButtonText()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes the closing line and resets DebugMode while the connection is still open, then
    ''' disconnects and clears the references. Runs from FormClosed, including after a failed
    ''' startup.
    ''' </summary>
    Private Sub ExitbelviTix()
        ' hs is Nothing when the connection failed at startup.
        If Not IsNothing(hs) Then
            hs.WriteLog("belviTix", "belviTix Closing")
            hs.DebugMode = 0
        End If
        If Not IsNothing(hsinterface) Then
            hsinterface.Disconnect()
            hsinterface = Nothing
        End If
        If Not IsNothing(hs) Then
            hs = Nothing
        End If
        If Not IsNothing(hsp) Then
            hsp = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Passes the discovered file names to the export dialog, shown modally.
    ''' </summary>
    Private Sub ExportScriptsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportScriptsToolStripMenuItem.Click
        Dim s As String
        Dim x As New frmScriptExport
        For Each s In cboFiles.Items
            x.cboFiles.Items.Add(s)
        Next
        x.ShowDialog()
        x = Nothing
    End Sub

    Private Sub DonationToCysticFibrosisFoundationToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                                         ByVal e As System.EventArgs)
        Dim urlAddress As String = "http://www.scriptauthor.example/CharityWare/"
        System.Diagnostics.Process.Start(urlAddress)

    End Sub
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ExitbelviTix()
    End Sub
    ''' <summary>
    ''' The dialog opens with the current settings. Afterwards the setting is read back and applied
    ''' to DebugMode, and btnDebugLogs is visible only while debug logging is on.
    ''' </summary>
    Private Sub mnuHsLogSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHsLogSettings.Click

        Dim frm As New frmDebugSettings

        frm.chkEnableDebugLog.Checked = My.Settings.DebugLoggingEnabled
        frm.txtDebugLogPath.Visible = My.Settings.DebugLoggingEnabled
        frm.lblDebugLogPath.Visible = My.Settings.DebugLoggingEnabled
        frm.txtDebugLogPath.Text = My.Settings.DebugLogPath
        frm.ShowDialog()

        btnDebugLogs.Visible = My.Settings.DebugLoggingEnabled
        If My.Settings.DebugLoggingEnabled Then
            hs.DebugMode = 15
        Else
            hs.DebugMode = 0
        End If
        frm = Nothing

    End Sub

    Private Sub CFFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CFFToolStripMenuItem.Click
        Dim urlAddress As String = "http://www.scriptauthor.example/ware2/CharityWare.aspx"
        System.Diagnostics.Process.Start(urlAddress)
    End Sub

    Private Sub ConnectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectionToolStripMenuItem.Click
        Dim frm As New frmConnection
        frm.ShowDialog()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Loads the saved parameter text for the selected Class.Method, matching the "CLASS.METHOD="
    ''' prefix without regard to case; if none is saved, the text is left empty. The Run button text
    ''' is then refreshed.
    ''' </summary>
    Private Sub cboMethods_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMethods.SelectedIndexChanged
        Dim s As String
        Dim m As String

        m = cboClasses.Items(cboClasses.SelectedIndex).ToString & "." & cboMethods.Items(cboMethods.SelectedIndex).ToString

        txtParms.Text = ""
        For Each s In My.Settings.Parms
            If m.Length + 1 <= s.Length Then
                If s.Substring(0, m.Length + 1).ToUpper = m.ToUpper & "=" Then
                    txtParms.Text = s.Substring(m.Length + 1)
                    Exit For
                End If
            End If
        Next

        SetRunButtonText()

    End Sub

    ''' <summary>
    ''' Takes the device name from the selected line: in "37 07:42 (A1) Xmit X10, ..." it starts at
    ''' index 10 and ends before the first ")", giving "A1". If the device lookup gives nothing
    ''' usable for the label, the label is cleared.
    ''' </summary>
    Private Sub lstChanges_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstChanges.SelectedIndexChanged
        Dim x As String
        Dim ii As Integer
        Dim nm As String
        Dim d As Scheduler.Classes.DeviceClass

        x = lstChanges.Items(lstChanges.SelectedIndex).ToString
        ii = x.IndexOf(")")
        nm = x.Substring(10, ii - 10)


        ii = hs.GetDeviceRef(nm)
        d = hs.GetDeviceByRef(ii)
        Try
            lblDeviceName.Text = nm & ": " & d.location & " - " & d.Name
        Catch ex As Exception
            lblDeviceName.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' The button text doubles as the state: while it reads "Scroll", FreezeEvents is True and new
    ''' lines do not scroll the list.
    ''' </summary>
    Private Sub btnFreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFreeze.Click

        If btnFreeze.Text = "Freeze" Then
            btnFreeze.Text = "Scroll"
            FreezeEvents = True
        Else
            btnFreeze.Text = "Freeze"
            FreezeEvents = False
        End If

    End Sub

    ''' <summary>
    ''' Lists each distinct class in Scripts whose source file name matches the selected file,
    ''' ignoring case and folder. It then selects LastClass if present, else the first class; that
    ''' selection fills the methods.
    ''' </summary>
    Private Sub cboFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFiles.SelectedIndexChanged
        Dim fn As String
        Dim s As String

        fn = cboFiles.Items(cboFiles.SelectedIndex).ToString.ToUpper()
        cboClasses.Items.Clear()

        For Each sd As ScriptData In Scripts.Values
            s = System.IO.Path.GetFileName(sd.Filename).ToUpper

            If s = fn Then
                Dim inArray As Boolean = False
                For Each c As String In cboClasses.Items
                    If c = sd.ClassName Then
                        inArray = True
                        Exit For
                    End If
                Next
                If Not inArray Then
                    cboClasses.Items.Add(sd.ClassName)
                End If
            End If
        Next

        If cboClasses.Items.Count > 0 Then
            cboClasses.SelectedIndex = 0
            For ie As Integer = 0 To cboClasses.Items.Count - 1
                If cboClasses.Items(ie) = My.Settings.LastClass Then
                    cboClasses.SelectedIndex = ie
                    Exit For
                End If
            Next
        End If
        cboClasses.Refresh()

    End Sub


    ''' <summary>
    ''' Lists every method in Scripts whose class name matches the selected class, ignoring case;
    ''' GetFileName returns a bare class name unchanged. LastMethod is then selected if present.
    ''' </summary>
    Private Sub cboClasses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboClasses.SelectedIndexChanged
        Dim cl As String
        Dim s As String
        cl = cboClasses.Items(cboClasses.SelectedIndex).ToString.ToUpper()
        cboMethods.Items.Clear()

        For Each sd As ScriptData In Scripts.Values
            s = System.IO.Path.GetFileName(sd.ClassName).ToUpper
            If s = cl Then
                cboMethods.Items.Add(sd.MethodName)
            End If
        Next

        If cboMethods.Items.Count > 0 Then
            cboMethods.SelectedIndex = 0
            For ie As Integer = 0 To cboMethods.Items.Count - 1
                If cboMethods.Items(ie) = My.Settings.LastMethod Then
                    cboMethods.SelectedIndex = ie
                    Exit For
                End If
            Next
        End If
        cboMethods.Refresh()

    End Sub

    Private Sub BelviTixWebSiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BelviTixWebSiteToolStripMenuItem.Click
        Dim urlAddress As String = "http://www.scriptauthor.example/ware2/belviTix"
        System.Diagnostics.Process.Start(urlAddress)
    End Sub

    ''' <summary>
    ''' Places the port text box between the two labels so the dialog reads as a URL; the port text
    ''' is saved when the dialog closes.
    ''' </summary>
    Private Sub SetHomeSeerWebPortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetHomeSeerWebPortToolStripMenuItem.Click
        Dim frm As New frmWebPort

        frm.txtPort.Text = My.Settings.WebServerPort
        frm.lblPort1.Text = "http://" & My.Settings.HsComputer & ":"
        frm.txtPort.Left = frm.lblPort1.Right
        frm.lblPort2.Left = frm.txtPort.Right

        frm.ShowDialog()
        My.Settings.WebServerPort = frm.txtPort.Text
        My.Settings.Save()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' The help URLs combine HsComputer and WebServerPort with a fixed path and are opened through
    ''' the shell's default handler.
    ''' </summary>
    Private Sub HomeSeerHelpFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeSeerHelpFileToolStripMenuItem.Click
        Dim urlAddress As String
        urlAddress = "http://" & My.Settings.HsComputer & ":" & My.Settings.WebServerPort & "/WebHelp/HomeSeer.htm"
        System.Diagnostics.Process.Start(urlAddress)
    End Sub

    Private Sub HomeSeerSDKToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeSeerSDKToolStripMenuItem.Click
        Dim urlAddress As String
        urlAddress = "http://" & My.Settings.HsComputer & ":" & My.Settings.WebServerPort & "/Developer/WebHelp/HomeSeer_Plug-In_SDK.htm"
        System.Diagnostics.Process.Start(urlAddress)
    End Sub

    Private Sub btnFreezeLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFreezeLog.Click
        If btnFreezeLog.Text = "Freeze" Then
            btnFreezeLog.Text = "Scroll"
            FreezeLog = True
        Else
            btnFreezeLog.Text = "Freeze"
            FreezeLog = False
        End If

    End Sub

    Private Sub btnScriptingLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScriptingLog.Click
        If btnScriptingLog.Text = "Freeze" Then
            btnScriptingLog.Text = "Scroll"
            ScriptingLog = True
        Else
            btnScriptingLog.Text = "Freeze"
            ScriptingLog = False
        End If

    End Sub

    Private Sub picHS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHS.Click
        Dim urlAddress As String = "http://" & My.Settings.HsComputer & ":" & My.Settings.WebServerPort
        System.Diagnostics.Process.Start(urlAddress)

    End Sub

    ''' <summary>
    ''' The Notepad process last started by btnDebugLogs, kept so a later click can replace it.
    ''' </summary>
    Friend DebugLogProccess As Diagnostics.Process

    ''' <summary>
    ''' Opens Debug_Composite.Log in Notepad. A previously started Notepad that is still running is
    ''' killed first, so only one viewer is tracked and the new one shows the file's current
    ''' contents.
    ''' </summary>
    Private Sub btnDebugLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDebugLogs.Click
        Dim s As String = My.Settings.DebugLogPath
        If s.Length > 0 AndAlso s.Substring(s.Length - 1, 1) <> "\" Then
            s = s & "\"
        End If

        If System.IO.File.Exists(s & "Debug_Composite.Log") Then
            If DebugLogProccess Is Nothing Then
                DebugLogProccess = Diagnostics.Process.Start("Notepad.exe", s & "Debug_Composite.Log")
            Else
                If Not DebugLogProccess.HasExited Then
                    DebugLogProccess.Kill()
                    DebugLogProccess = Nothing
                    DebugLogProccess = Diagnostics.Process.Start("Notepad.exe", s & "Debug_Composite.Log")
                Else
                    DebugLogProccess = Nothing
                    DebugLogProccess = Diagnostics.Process.Start("Notepad.exe", s & "Debug_Composite.Log")
                End If
            End If
        Else
            MyLog("Could not find Debug Log: " & s & "Debug_Composite.Log")
        End If

    End Sub

    Private Sub lstHomeseerLog_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstHomeseerLog.DrawItem

        Dim fnt As Font = e.Font

        ' The background is painted before the index check so an empty list still redraws. Lines
        ' written by this program, containing "belviTix", are drawn in red.
        e.DrawBackground()
        If e.Index < 0 Then Exit Sub

        Dim br As Brush

        If lstHomeseerLog.Items(e.Index).ToString.Contains("belviTix") Then
            br = Brushes.Red
            fnt = New Font(fnt.FontFamily, fnt.Size, FontStyle.Regular)
        Else
            br = Brushes.Black
        End If

        e.Graphics.DrawString(lstHomeseerLog.Items(e.Index).ToString(), fnt, _
         br, e.Bounds.X, e.Bounds.Y)
        ' Only a Font created for a red line is disposed; e.Font belongs to the event arguments.
        If fnt IsNot e.Font Then fnt.Dispose()

    End Sub

    ''' <summary>
    ''' UpdateDevices checks this saved setting before queuing triggers. Checking the box starts
    ''' tmrTriggers. Unchecking it leaves the timer running, so scripts already queued still run but
    ''' no new ones are added. btnTriggers is hidden while monitoring is on.
    ''' </summary>
    Private Sub chkTriggers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTriggers.CheckedChanged
        My.Settings.TriggersEnabled = chkTriggers.Checked
        My.Settings.Save()
        btnTriggers.Visible = Not My.Settings.TriggersEnabled
        If My.Settings.TriggersEnabled Then
            MyLog("Monitoring Device Triggers")
            tmrTriggers.Start()
        Else
            MyLog("Device Trigger Monitoring Stopped")
        End If

    End Sub

    ''' <summary>
    ''' The trigger editor gets the discovered file list, and Triggers is saved after the dialog
    ''' closes.
    ''' </summary>
    Private Sub btnTriggers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTriggers.Click
        Dim s As String
        Dim x As New frmTriggers
        For Each s In cboFiles.Items
            x.cboFile.Items.Add(s)
        Next
        If x.cboFile.Items.Count > 0 Then x.cboFile.SelectedIndex = 0

        x.ShowDialog()
        x = Nothing
        SaveTriggers()

    End Sub

    ''' <summary>
    ''' Each saved entry is split on sep into fields, in the order SaveTriggers writes them: device,
    ''' condition, file, script, method, parms. Fields past the sixth are ignored, and a missing
    ''' setting loads nothing.
    ''' </summary>
    Friend Sub GetTriggers()
        Dim lst As New Specialized.StringCollection
        Dim s As String
        Dim sd As TriggerData
        Dim arr() As String
        lst = My.Settings.Triggers
        If lst Is Nothing Then Exit Sub

        If lst.Count > 0 Then
            For Each s In lst
                arr = s.Split(sep)
                sd = New TriggerData(arr(0), arr(1), arr(2), arr(3), arr(4), arr(5))
                Triggers.Add(sd)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the whole Triggers setting from the in-memory list, one sep-joined entry per
    ''' trigger, replacing what was stored.
    ''' </summary>
    Friend Sub SaveTriggers()
        Dim lst As New Specialized.StringCollection
        Dim s As String
        For Each t As TriggerData In Triggers
            s = t.Device & sep & t.Condition & sep & t.File & sep & t.Script & sep & t.Method & sep & t.Parms
            lst.Add(s)
        Next
        My.Settings.Triggers = lst
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Runs at most one queued script per tick. The timer is stopped during the run so ticks cannot
    ''' pile up when a script outlasts the interval. Because RunScript handles script exceptions,
    ''' the restart after it always happens.
    ''' </summary>
    Private Sub tmrTriggers_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTriggers.Tick
        tmrTriggers.Stop()
        If qTriggers.Count > 0 Then
            Dim sd As ScriptData
            SyncLock qTriggers
                sd = qTriggers.Dequeue
            End SyncLock
            RunScript(sd.ClassName, sd.MethodName, sd.Parms)
        End If
        tmrTriggers.Start()
    End Sub

End Class
