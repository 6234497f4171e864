Imports belviTix.HSmodule

''' <summary>
''' Runs belviTix's MainForm once for all tests, on a thread of its own with a message loop, from
''' no saved settings (the test command gives Mono an empty XDG_DATA_HOME) but the HomeSeer host
''' and a last choice. Tests act on it through Run, which executes on that
''' thread, and meet its dialogs through Dialog.
''' </summary>
Friend Module UI
    Friend Form As MainForm
    Friend UIThread As Threading.Thread
    ''' <summary>File, class and method as the form chose them at start.</summary>
    Friend StartChoice() As String
    ''' <summary>A control of the form's thread, to reach it once the form is gone.</summary>
    Friend Waker As Control

    Friend Function Settings() As Global.belviTix.My.MySettings
        Return Global.belviTix.My.MySettings.Default
    End Function

    Friend Function Main() As MainForm
        If Form IsNot Nothing Then Return Form
        Dim t As New Threading.Thread(
            Sub()
                Settings.HsComputer = "localhost"
                Settings.LastFile = "SampleScripts.vb"
                Settings.LastClass = "MultipleEntryPoints"
                Settings.LastMethod = "BackDoorMotion"
                Settings.Save()
                Waker = New Control
                Waker.CreateControl()
                Form = New MainForm
                Application.Run(Form)
            End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        UIThread = t
        Assert.True(WaitFor(Function() Form IsNot Nothing AndAlso Form.IsHandleCreated AndAlso Run(Function() Form.lblConnected.Text = "Connected"), 30))
        StartChoice = Run(Function() {Form.cboFiles.Text, Form.cboClasses.Text, Form.cboMethods.Text})
        Return Form
    End Function

    Friend Function Run(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    Friend Sub Run(ByVal a As Action)
        Form.Invoke(a)
    End Sub

    ''' <summary>Starts a on the form's thread without waiting, for what opens a modal dialog.</summary>
    Friend Sub Later(ByVal a As Action)
        Form.BeginInvoke(a)
    End Sub

    Friend Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            If condition() Then Return True
            Threading.Thread.Sleep(100)
        Loop While Now < until
        Return False
    End Function

    ''' <summary>The open form of type T other than MainForm, once one is shown.</summary>
    Friend Function Dialog(Of T As Form)() As T
        Dim found As T = Nothing
        Assert.True(WaitFor(Function()
                                found = Run(Function() Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f IsNot Form AndAlso f.Visible))
                                Return found IsNot Nothing
                            End Function))
        Return found
    End Function

    Friend Function Items(ByVal list As ListBox) As String()
        Return Run(Function() list.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
    End Function

    ''' <summary>Closes the message box shown over MainForm, or over the dialog given.</summary>
    Friend Sub CloseMessageBox(Optional ByVal under As Form = Nothing)
        Dim box As Form = Nothing
        Assert.True(WaitFor(Function()
                                box = Run(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot Form AndAlso f IsNot under AndAlso f.Visible))
                                Return box IsNot Nothing
                            End Function))
        Run(Sub() box.Close())
    End Sub

    ''' <summary>
    ''' Selects file, class and method as a user would, sets the parameters and runs it, then waits
    ''' for the run to finish; a run that fails is reported in a message box, which is closed.
    ''' </summary>
    Friend Sub RunScript(ByVal file As String, ByVal cls As String, ByVal method As String, ByVal parms As String,
                         Optional ByVal fails As Boolean = False)
        Dim done As Func(Of Integer) = Function() Items(Form.lstLog).Count(Function(l) l.EndsWith(cls & "." & method & " Finished"))
        Dim before As Integer = done()
        Later(Sub()
                  Form.cboFiles.SelectedItem = file
                  Form.cboClasses.SelectedItem = cls
                  Form.cboMethods.SelectedItem = method
                  Form.txtParms.Text = parms
                  Form.btnRunSubMain.PerformClick()
              End Sub)
        If fails Then CloseMessageBox()
        Assert.True(WaitFor(Function() done() > before))
    End Sub
End Module

<CollectionDefinition("belviTix")>
Public Class BelviTixCollection
    Implements ICollectionFixture(Of BelviTixCollection)
    Implements IDisposable

    ''' <summary>Closes belviTix after the last test, as a user would, and waits for it to end.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If UI.Form Is Nothing Then Exit Sub
        Dim server As Scheduler.hsapplication = hs
        UI.Run(Sub() UI.Form.Close())
        For i As Integer = 1 To 50
            If UI.UIThread.Join(200) Then Exit For
            UI.Waker.BeginInvoke(New Action(AddressOf Application.ExitThread))
        Next
        Assert.Null(hsinterface)
        Assert.Equal(0, server.DebugMode)
        Assert.Null(server.Plugin("pelroVex HS Plugin"))
    End Sub
End Class
