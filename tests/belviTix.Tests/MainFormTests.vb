Imports belviTix.HSmodule

''' <summary>The jobs of belviTix itself, through MainForm and its dialogs against the HomeSeer stand-in.</summary>
<Collection("belviTix")>
Public Class MainFormTests

    ''' <summary>
    ''' The file list must hold the script sources but not the program's own form sources. Choosing
    ''' a file fills the class list, and choosing a class fills the method list, each in the order
    ''' asserted.
    ''' </summary>
    <Fact>
    Public Sub ListsScriptSourcesAndRestoresTheLastChoice()
        Dim f As MainForm = UI.Main()
        Dim files() As String = Run(Function() f.cboFiles.Items.Cast(Of String).ToArray)
        Assert.Contains("ToggleDevice.vb", files)
        Assert.Contains("PbxCalls.vb", files)
        Assert.DoesNotContain("MainForm.vb", files)
        Assert.DoesNotContain("frmWebPort.vb", files)
        ' StartChoice is the file, class and method picked when the form opens, restored from the
        ' last session.
        Assert.Equal({"SampleScripts.vb", "MultipleEntryPoints", "BackDoorMotion"}, UI.StartChoice)
        Run(Sub() f.cboFiles.SelectedItem = "PbxCalls.vb")
        Assert.Equal({"PbxCalls", "TwoMethods"}, Run(Function() f.cboClasses.Items.Cast(Of String).ToArray))
        Run(Sub() f.cboClasses.SelectedItem = "TwoMethods")
        Assert.Equal({"ToggleBackPorch", "ToggleFrontPorch"}, Run(Function() f.cboMethods.Items.Cast(Of String).ToArray))
    End Sub

    ''' <summary>
    ''' Only "A2" reaches the script, but the whole text "A2,kept" is remembered under the
    ''' upper-cased key Class.Method.
    ''' </summary>
    <Fact>
    Public Sub RunsAScriptWithTheTextBeforeTheFirstCommaAndRemembersTheParameters()
        Dim f As MainForm = UI.Main()
        Dim before As Integer = hs.DeviceStatus("A2")
        UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "A2,kept")
        ' ToggleDevice flips A2 between On and Off, so its status must differ from the one read
        ' before the run.
        Assert.NotEqual(before, hs.DeviceStatus("A2"))
        Assert.Contains("TOGGLEDEVICE.MAIN=A2,kept", Settings.Parms.Cast(Of String))
        ' The events list shows the new status code, read back from the stub after the run, for
        ' example 2 after a switch to On.
        Assert.Contains(UI.Items(f.lstChanges), Function(l) l.Contains("(A2) Status Changed, Command=" & hs.DeviceStatus("A2")))
        Assert.Contains(UI.Items(f.lstHomeseerLog), Function(l) l.Contains("Debug Started for ToggleDevice.Main"))

        ' Hobbie.vb has no saved parameters, so the box empties. Going back to ToggleDevice.vb
        ' refills it with the remembered text.
        Run(Sub() f.cboFiles.SelectedItem = "Hobbie.vb")
        Assert.Equal("", Run(Function() f.txtParms.Text))
        Run(Sub() f.cboFiles.SelectedItem = "ToggleDevice.vb")
        Assert.Equal("A2,kept", Run(Function() f.txtParms.Text))
    End Sub

    ''' <summary>
    ''' The log must show the exception line and also a Finished line, so a failing script still
    ''' ends its run normally.
    ''' </summary>
    <Fact>
    Public Sub AScriptErrorIsLoggedAndReported()
        Dim f As MainForm = UI.Main()
        UI.RunScript("BasementMotion.vb", "BasementMotion", "Main", "soon", True)
        Assert.Contains(UI.Items(f.lstLog), Function(l) l.EndsWith(">>> Exception"))
        Assert.Contains(UI.Items(f.lstLog), Function(l) l.EndsWith("BasementMotion.Main Finished"))
    End Sub

    ''' <summary>
    ''' Selecting the last A2 line in the events list puts the code, location and name of the device
    ''' in the label.
    ''' </summary>
    <Fact>
    Public Sub ClickingAnEventLineShowsTheDevice()
        Dim f As MainForm = UI.Main()
        UI.RunScript("PbxCalls.vb", "TwoMethods", "ToggleBackPorch", "")
        Run(Sub() f.lstChanges.SelectedIndex = Array.FindLastIndex(UI.Items(f.lstChanges), Function(l) l.Contains("(A2)")))
        Assert.Equal("A2: OutSide - Back Porch", Run(Function() f.lblDeviceName.Text))
    End Sub

    ''' <summary>
    ''' Triggers are built in the dialog, saved to Settings on close, then reloaded with GetTriggers
    ''' and fired by a status change on the stub.
    ''' </summary>
    <Fact>
    Public Sub ATriggerIsSavedLoadedAndRunsItsScriptOnAStatusChange()
        Dim f As MainForm = UI.Main()
        Later(Sub() f.btnTriggers.PerformClick())
        Dim d As frmTriggers = UI.Dialog(Of frmTriggers)()
        Run(Sub()
                d.txtDevice.Text = "u1"
                d.cboFile.SelectedItem = "ToggleDevice.vb"
                d.btnAdd.PerformClick()
                d.txtDevice.Text = "a1"
                d.cboFile.SelectedItem = "SampleScripts.vb"
                d.cboScript.SelectedItem = "SaveDeviceStatusIntoDeviceString"
                d.txtParms.Text = "A1"
                d.btnAdd.PerformClick()
                d.txtParms.Text = "A2"
                d.btnAdd.PerformClick()
                d.cboMethod.SelectedIndex = -1
                d.btnAdd.PerformClick()
                d.grdTriggers.ClearSelection()
                d.grdTriggers.Rows(0).Selected = True
                ' Button1 is pressed with only row 0 (the u1 trigger) selected. Afterwards "u1"
                ' must be back in the device box.
                d.Button1.PerformClick()
            End Sub)
        Assert.Equal("u1", Run(Function() d.txtDevice.Text))
        Run(Sub() d.btnClose.PerformClick())
        ' WaitFor is needed because the triggers reach Settings only after the dialog closes. Two
        ' remain from the four adds.
        Assert.True(UI.WaitFor(Function() Settings.Triggers IsNot Nothing AndAlso Settings.Triggers.Count = 2))
        Run(Sub() d.Dispose())
        ' Each saved trigger is one string: device, trigger kind, file, class, method and
        ' parameters, joined by sep.
        Assert.Equal(Join({"a1", "Status Change", "SampleScripts.vb", "SaveDeviceStatusIntoDeviceString", "Main", "A1"}, sep),
                     Settings.Triggers(0))
        ' Clearing Triggers first shows that GetTriggers really reloads them from Settings. The
        ' stub's ExecX10 then reports A1's change to whoever registered for it.
        Run(Sub()
                Triggers.Clear()
                f.GetTriggers()
                f.chkTriggers.Checked = True
                hs.ExecX10("A1", "On", 0, 0, False)
            End Sub)
        Assert.Equal("Main", Triggers(0).Method)
        ' Both a1 triggers run SaveDeviceStatusIntoDeviceString, one for A1 and one for A2. The
        ' lines arrive asynchronously, hence WaitFor.
        Assert.True(UI.WaitFor(Function() UI.Items(f.lstChanges).Any(Function(l) l.Contains("(A1) New DeviceString=ON"))))
        Assert.True(UI.WaitFor(Function() UI.Items(f.lstChanges).Any(Function(l) l.Contains("(A2) New DeviceString="))))
        Run(Sub() f.chkTriggers.Checked = False)
    End Sub

    ''' <summary>
    ''' The first export has an empty directory and writes into the current directory. The second
    ''' writes into the temp folder, which is then remembered with a trailing backslash.
    ''' </summary>
    <Fact>
    Public Sub ExportsTheCheckedScripts()
        Dim f As MainForm = UI.Main()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "belviTixExport")
        IO.Directory.CreateDirectory(folder)
        ' Deleting any earlier copy ensures that the text read at the end comes from this export.
        IO.File.Delete(IO.Path.Combine(folder, "ToggleDevice.vb"))
        Dim closed As Boolean
        Dim exported As Integer = 0
        ' The menu click goes through Later so the test keeps control while the modal export
        ' dialog is open. closed turns true once the dialog has returned.
        Later(Sub()
                  f.ExportScriptsToolStripMenuItem.PerformClick()
                  closed = True
              End Sub)
        Dim x As frmScriptExport = UI.Dialog(Of frmScriptExport)()
        Assert.True(UI.WaitFor(Function() Run(Function() x.clbScripts.Items.Count > 0)))
        ' Each export raises a message box. The exported counter tells the test which click has
        ' returned after UI.CloseMessageBox dismissed that box.
        Later(Sub()
                  x.cboFiles.SelectedItem = "ToggleDevice.vb"
                  x.txtExportDirectory.Text = ""
                  x.clbScripts.SetItemChecked(0, True)
                  x.btnExportScripts.PerformClick()
                  exported = 1
                  x.txtExportDirectory.Text = folder
                  x.btnExportScripts.PerformClick()
                  exported = 2
              End Sub)
        UI.CloseMessageBox(x)
        Assert.True(UI.WaitFor(Function() exported = 1))
        Assert.True(IO.File.Exists("ToggleDevice.vb"))
        IO.File.Delete("ToggleDevice.vb")
        UI.CloseMessageBox(x)
        Assert.True(UI.WaitFor(Function() exported = 2))
        Run(Sub() x.Close())
        Assert.True(UI.WaitFor(Function() closed))
        Run(Sub() x.Dispose())
        Dim text As String = IO.File.ReadAllText(IO.Path.Combine(folder, "ToggleDevice.vb"))
        Assert.Contains("Public Sub Main(ByVal Parms As Object)", text)
        Assert.Equal(folder & "\", Settings.ExportDirectory)
    End Sub

    ''' <summary>
    ''' "homeseer.example" names neither this machine nor localhost, so the stub's Connect fails and
    ''' the connection dialog opens.
    ''' </summary>
    <Fact>
    Public Sub AFailedConnectionShowsTheConnectionDialog()
        Dim f As MainForm = UI.Main()
        ' The global HomeSeer references are kept here and put back in Finally, so later tests
        ' still find a working connection.
        Dim saved() As Object = {hsinterface, hs, hsp}
        ' Cancelling FormClosing stops ExitbelviTix and the failed connect from closing the shared
        ' main form.
        Dim keepOpen As FormClosingEventHandler = Sub(s, e) e.Cancel = True
        Dim returned As Boolean = False
        AddHandler f.FormClosing, keepOpen
        Try
            Settings.HsComputer = "homeseer.example"
            hs = Nothing
            hsp = Nothing
            ' ConnectToHomeseer is private, so it is called by reflection. It runs under Later
            ' because it blocks on the modal frmConnection.
            Later(Sub()
                      GetType(MainForm).GetMethod("ConnectToHomeseer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
                      returned = True
                  End Sub)
            Dim c As frmConnection = UI.Dialog(Of frmConnection)()
            Assert.Equal("homeseer.example", Run(Function() c.txtHsComputer.Text))
            Assert.Equal("Connection Failed", Run(Function() f.lblConnected.Text))
            Assert.Null(hsinterface)
            Run(Sub() c.Close())
            Assert.True(UI.WaitFor(Function() returned))
            Run(Sub() GetType(MainForm).GetMethod("ExitbelviTix", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing))
        Finally
            ' Waiting here keeps the background connect from running on after the globals are
            ' restored.
            UI.WaitFor(Function() returned)
            RemoveHandler f.FormClosing, keepOpen
            Run(Sub() Application.OpenForms.OfType(Of frmConnection).ToList.ForEach(Sub(c) c.Dispose()))
            Settings.HsComputer = "localhost"
            hsinterface = CType(saved(0), HomeSeer2.application)
            hs = CType(saved(1), Scheduler.hsapplication)
            hsp = CType(saved(2), Scheduler.hsp)
            Run(Sub() f.lblConnected.Text = "Connected")
        End Try
    End Sub

    ''' <summary>
    ''' The port box drops non-digits, so "80a" gives "80". The host box drops a colon, so
    ''' "localhost:" gives "localhost".
    ''' </summary>
    <Fact>
    Public Sub TheConnectionDialogKeepsDigitsInThePortAndNoColonInTheHost()
        UI.Main()
        Run(Sub()
                Dim c As New frmConnection
                c.txtHsPort.Text = "80a"
                c.txtHsComputer.Text = "localhost:"
                Assert.Equal("80", c.txtHsPort.Text)
                Assert.Equal("localhost", c.txtHsComputer.Text)
                c.Dispose()
            End Sub)
    End Sub
    ''' <summary>
    ''' While frozen, the button reads "Scroll" and the selection stays put as lines arrive. A
    ''' second click resumes following, so the last line is selected.
    ''' </summary>
    <Fact>
    Public Sub FreezeStopsTheEventsListFollowingNewLines()
        Dim f As MainForm = UI.Main()
        Run(Sub() f.btnFreeze.PerformClick())
        Dim selected As Integer = Run(Function() f.lstChanges.SelectedIndex)
        UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "A2")
        Assert.Equal({"Scroll", selected.ToString}, Run(Function() {f.btnFreeze.Text, f.lstChanges.SelectedIndex.ToString}))
        Run(Sub() f.btnFreeze.PerformClick())
        UI.RunScript("ToggleDevice.vb", "ToggleDevice", "Main", "A2")
        Assert.Equal(Run(Function() f.lstChanges.Items.Count - 1), Run(Function() f.lstChanges.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Enabling the debug log sets the stub's DebugMode to 15, and the stub then writes
    ''' Debug_Composite.Log into the Debug folder beside the program. That is why this folder is
    ''' chosen.
    ''' </summary>
    <Fact>
    Public Sub TheDebugLogSettingsSwitchHomeSeersDebugLogWhichIsDeletedAtConnect()
        Dim f As MainForm = UI.Main()
        Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Debug")
        Later(Sub() f.mnuHsLogSettings.PerformClick())
        Dim d As frmDebugSettings = UI.Dialog(Of frmDebugSettings)()
        Run(Sub()
                d.chkEnableDebugLog.Checked = True
                d.txtDebugLogPath.Text = folder
                d.Button1.PerformClick()
            End Sub)
        Assert.True(UI.WaitFor(Function() hs.DebugMode = 15))
        Run(Sub() d.Dispose())
        Run(Sub() hs.WriteLog("test", "into the debug log"))
        Assert.Contains("into the debug log", IO.File.ReadAllText(IO.Path.Combine(folder, "Debug_Composite.Log")))
        ' DeleteDebugLog removes the file from the chosen folder.
        Run(Sub() f.DeleteDebugLog())
        Assert.False(IO.File.Exists(IO.Path.Combine(folder, "Debug_Composite.Log")))

        Later(Sub() f.mnuHsLogSettings.PerformClick())
        d = UI.Dialog(Of frmDebugSettings)()
        Run(Sub()
                ' With an empty path, DeleteDebugLog logs "Debug Log Directory Not Found: "
                ' followed by the empty path.
                d.txtDebugLogPath.Text = ""
                d.Button1.PerformClick()
                f.DeleteDebugLog()
            End Sub)
        Assert.EndsWith("Debug Log Directory Not Found: ", UI.Items(f.lstLog).Last)
        Run(Sub() d.Dispose())

        Later(Sub() f.mnuHsLogSettings.PerformClick())
        d = UI.Dialog(Of frmDebugSettings)()
        Run(Sub()
                ' Disabling sets DebugMode back to 0 and saves DebugLoggingEnabled as False.
                d.chkEnableDebugLog.Checked = False
                d.Button1.PerformClick()
            End Sub)
        Assert.True(UI.WaitFor(Function() hs.DebugMode = 0))
        Run(Sub() d.Dispose())
        Assert.False(Settings.DebugLoggingEnabled)
    End Sub

    ''' <summary>
    ''' The dialog opens with the default port 80. Its OK click only closes it, so the port reaches
    ''' Settings once it has closed, which is why WaitFor is used.
    ''' </summary>
    <Fact>
    Public Sub TheWebPortDialogShowsAndSavesThePort()
        Dim f As MainForm = UI.Main()
        Later(Sub() f.SetHomeSeerWebPortToolStripMenuItem.PerformClick())
        Dim w As frmWebPort = UI.Dialog(Of frmWebPort)()
        Assert.Equal({"http://localhost:", "80"}, Run(Function() {w.lblPort1.Text, w.txtPort.Text}))
        Run(Sub()
                w.txtPort.Text = "8080"
                w.btnOK.PerformClick()
            End Sub)
        Assert.True(UI.WaitFor(Function() Settings.WebServerPort = "8080"))
        Run(Sub() w.Dispose())
    End Sub

End Class
