Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's main window on one UI thread for all tests, answers its modal dialogs
''' and starts the board stand-in at /dev/ttyUSB0, where the port setting Auto finds it.
''' </summary>
Public Module Harness
    Dim uiThread As Thread
    Dim board As Process
    Public Root As String = FindRoot()

    Private Function FindRoot() As String
        Dim dir As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        While Not Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        Return dir
    End Function

    ''' <summary>Runs action on the main window's thread, starting the window the first time.</summary>
    Public Sub OnUI(ByVal action As Action)
        If uiThread Is Nothing Then
            Dim shown As New ManualResetEvent(False)
            uiThread = New Thread(Sub()
                                      My.Settings.showgs = False
                                      My.Settings.connectLaunchC = False
                                      Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                                      AddHandler Application.ThreadException, Sub(s, e) Tracer(e.Exception.ToString, 1)
                                      Dim f As New MainForm
                                      AddHandler f.Shown, Sub() shown.Set()
                                      Application.Run(f)
                                  End Sub)
            ' At the end the stand-in is stopped and the window closed, as the runtime does not end
            ' while the window's thread waits for X events.
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                StopBoard()
                                                                mf.BeginInvoke(New Action(AddressOf mf.Close))
                                                                uiThread.Join(10000)
                                                            End Sub
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
            shown.WaitOne(30000)
        End If
        Dim failure As Exception = Nothing
        mf.Invoke(Sub()
                      Try
                          action()
                      Catch ex As Exception
                          failure = ex
                      End Try
                  End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Runs action on the UI thread and hands each modal dialog it opens to answer, with the
    ''' dialog's text; answer closes it. Returns the texts of the dialogs seen.
    ''' </summary>
    Public Function WithDialogs(ByVal action As Action, Optional ByVal answer As Action(Of Form, String) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim answerFailure As Exception = Nothing
        OnUI(Sub()
                 Dim t As New Windows.Forms.Timer With {.Interval = 100}
                 AddHandler t.Tick, Sub()
                                        ' A dialog whose Load is still running (Preferences pumps events while it
                                        ' stops the port) is not ready to be answered.
                                        If New StackTrace().GetFrames().Any(Function(fr) fr.GetMethod().Name = "OnLoad") Then Return
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If f Is mf OrElse Not f.Visible OrElse handled.Contains(f) Then Continue For
                                            If TypeOf f Is Status AndAlso Not CType(f, Status).okB.Enabled Then Continue For
                                            handled.Add(f)
                                            Dim text As String = DialogText(f)
                                            seen.Add(text)
                                            Console.WriteLine("dialog {0}: {1}", f.GetType.Name, text)
                                            Try
                                                If answer Is Nothing Then f.Close() Else answer(f, text)
                                            Catch ex As Exception
                                                ' A failed check closes the dialog, so the test ends with it.
                                                answerFailure = ex
                                                f.Close()
                                            End Try
                                        Next
                                    End Sub
                 t.Start()
                 Try
                     action()
                 Finally
                     t.Dispose()
                 End Try
             End Sub)
        If answerFailure IsNot Nothing Then Throw New Exception(answerFailure.Message, answerFailure)
        Return seen
    End Function

    Private Function DialogText(ByVal f As Form) As String
        If TypeOf f Is Status Then Return CType(f, Status).Msg.Text
        Dim field As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(f))
        Return f.Text
    End Function

    ''' <summary>Starts the board stand-in announcing cfg, in place of one already running.</summary>
    Public Sub StartBoard(ByVal cfg As String)
        StopBoard()
        File.Delete("/dev/ttyUSB0")
        Dim exe As String = Path.Combine(Root, "stubs/board/bin/Release/net48/board.exe")
        ' The string goes through the environment, so that one with spaces stays one argument.
        Dim start As New ProcessStartInfo("socat", String.Format("pty,raw,echo=0,link=/dev/ttyUSB0 ""SYSTEM:exec mono {0} \\\""$BOARD_CFG\\\""""", exe)) With {.UseShellExecute = False}
        start.EnvironmentVariables("BOARD_CFG") = cfg
        board = Process.Start(start)
        For i As Integer = 1 To 50
            If File.Exists("/dev/ttyUSB0") Then Exit For
            Thread.Sleep(100)
        Next
        Thread.Sleep(500)
    End Sub

    Public Sub StopBoard()
        If board Is Nothing Then Return
        Process.Start("kill", board.Id.ToString).WaitForExit()
        board.WaitForExit()
        board = Nothing
        File.Delete("/dev/ttyUSB0")
        Thread.Sleep(300)
    End Sub

    ''' <summary>Disconnects and puts back the settings that tests change.</summary>
    Public Sub Disconnect()
        OnUI(Sub()
                 pio.stopIO()
                 My.Settings.connectLaunchC = False
                 My.Settings.connectInactiveC = False
                 My.Settings.doTrace = False
                 My.Settings.showgs = False
                 My.Settings.binFolder = "."
             End Sub)
    End Sub

    ''' <summary>Clicks a control as the user would, through its Click event.</summary>
    Public Sub Press(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>The control with that name in the channel panel's Edit or Trigger group.</summary>
    Public Function Panel(ByVal group As String, ByVal name As String) As Control
        Return mf.dchP.Controls.OfType(Of GroupBox).First(Function(g) g.Text = group).Controls(name)
    End Function

    ''' <summary>Waits up to ten seconds, pumping the UI thread, until test is true.</summary>
    Public Function WaitFor(ByVal test As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 100
            Dim ok As Boolean
            OnUI(Sub() ok = test())
            If ok Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function
End Module
