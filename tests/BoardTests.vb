Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' The jobs that talk to the board, through PropCom and Channels against the board stand-in.
''' </summary>
Public Class BoardTests
    Implements IDisposable
    ''' <summary>
    ''' count, level, slider, flag and frame take 4 bytes each and small (%) takes 1, so a packet is
    ''' 5 × 4 + 1 = 21 bytes and frame (*) starts at byte 17.
    ''' </summary>
    Public Const Cfg As String = "Test:1ms/div:dso:count+,level=+,slider#50.0.255+,flag!+,small%+,frame*@+"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test begins with the New menu item
    ''' clicked and a board started with Cfg, and Dispose disconnects afterwards.
    ''' </summary>
    Public Sub New()
        OnUI(Sub() mf.NewToolStripMenuItem.PerformClick())
        StartBoard(Cfg)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Disconnect()
    End Sub

    Private Sub Connect()
        Assert.Empty(WithDialogs(Sub() Press(mf.SConnectB)))
        Assert.True(pio.connected)
    End Sub

    ''' <summary>The value of a channel in the newest packet.</summary>
    Private Function Last(ByVal ch As Integer) As Integer
        Return d.getLast(ch)
    End Function

    <Fact>
    Public Sub ConnectBuildsThePanelAndStreams()
        Connect()
        OnUI(Sub()
                 Assert.StartsWith("Connected to /dev/ttyUSB0", mf.CstatusL.Text)
                 Assert.True(mf.SConnectB.Checked)
                 Assert.Equal("Test", mf.TitleT.Text)
                 Assert.Equal("1 ms/div", mf.TimeL.Text)
                 Assert.Equal({"count", "level", "slider", "flag", "small", "frame"}, mf.ChannelL.Items.Cast(Of String))
                 Assert.Equal(6, dch.numView)
                 ' Edit controls are numbered among editable channels only: T0 is level's text box
                 ' (=), S1 slider's scroll bar (#), C2 flag's check box (!).
                 Assert.IsType(Of TextBox)(Panel("Edit", "T0"))
                 Assert.IsType(Of HScrollBar)(Panel("Edit", "S1"))
                 Assert.IsType(Of CheckBox)(Panel("Edit", "C2"))
                 ' Trigger controls likewise count only channels marked @, so Y0 belongs to frame.
                 Assert.IsType(Of ComboBox)(Panel("Trigger", "Y0"))
                 Assert.Equal(21, d.packetLen)
                 Assert.Equal(17, d.bufferOffset)
             End Sub)
        ' The board raises count by one each packet, so more than ten newer packets must arrive.
        Dim first As Integer = Last(0)
        Assert.True(WaitFor(Function() Last(0) > first + 10))
        ' The board's other variables hold only what the PC wrote, so slider reaching 50, the
        ' first number after # in Cfg, shows that value was sent.
        Assert.True(WaitFor(Function() Last(2) = 50))
        OnUI(Sub() Press(mf.SConnectB))
        Assert.False(pio.connected)
    End Sub

    <Fact>
    Public Sub EditsSendTheirValuesToTheBoard()
        Connect()
        OnUI(Sub()
                 Panel("Edit", "T0").Text = "1234"
                 Press(Panel("Edit", "E0"))
                 Assert.Equal("Sent long 1234 to level", mf.SendL.Text)
             End Sub)
        Assert.True(WaitFor(Function() Last(1) = 1234))
        OnUI(Sub() CType(Panel("Edit", "S1"), HScrollBar).Value = 77)
        Assert.True(WaitFor(Function() Last(2) = 77))
        OnUI(Sub() Press(Panel("Edit", "C2")))
        Assert.True(WaitFor(Function() Last(3) = 1), "check box")
        ' $ marks hexadecimal: $1F is 31.
        OnUI(Sub() Panel("Edit", "T0").Text = "$1F")
        OnUI(Sub() Press(Panel("Edit", "E0")))
        Assert.True(WaitFor(Function() Last(1) = 31), "hex")
        OnUI(Sub() Panel("Edit", "T0").Text = "")
        ' An empty entry brings up this message although the port stays connected.
        Assert.Equal({"Please connect to Propeller before sending data"}, WithDialogs(Sub() Press(Panel("Edit", "E0"))))
        Assert.True(pio.connected)
    End Sub

    <Fact>
    Public Sub FrameFollowsTheTriggerSent()
        Connect()
        OnUI(Sub()
                 ' Index 3 gives mask 8 and value 8 on frame, channel 5.
                 CType(Panel("Trigger", "Y0"), ComboBox).SelectedIndex = 3
                 Press(Panel("Trigger", "W0"))
                 Assert.Equal(8, d.triggerMask(5))
                 Assert.Equal(8, d.triggerValue(5))
                 Assert.Equal(" Trigger+, ", mf.SendL.Text)
             End Sub)
        ' The frame holds the counter's last 400 values and completes only with bit 3 set.
        Assert.True(WaitFor(Function()
                                ' Slot 399 of the 4-byte values holds the newest count, slot 0 the
                                ' oldest; past 400 packets they differ by 399.
                                Dim newest As Integer = BitConverter.ToInt32(d.fastBuffer, 399 * 4)
                                Return newest - BitConverter.ToInt32(d.fastBuffer, 0) = 399 AndAlso newest > 400
                            End Function))
        For i As Integer = 1 To 5
            ' The board ends a frame with its count only when count And 8 = 8 (408 does, 400 does
            ' not), else with count - 1.
            OnUI(Sub() Assert.Equal(8, BitConverter.ToInt32(d.fastBuffer, 399 * 4) And 8))
            Thread.Sleep(50)
        Next
    End Sub

    <Fact>
    Public Sub MaskAndBitTriggersAreSetSideBySide()
        ' Here level and frame both carry @, so trigger index 0 belongs to level (channel 1) and
        ' index 1 to frame (channel 2).
        StartBoard("Two:1ms/div:dso:count+,level=+@1.1.1,frame*@+")
        Connect()
        OnUI(Sub()
                 Dim group = mf.dchP.Controls.OfType(Of GroupBox).First(Function(g) g.Text = "Trigger")
                 ' Every trigger control must lie within the group box's height, with both kinds
                 ' of trigger set side by side.
                 Assert.All(group.Controls.Cast(Of Control), Sub(c) Assert.True(c.Bottom <= group.Height, c.Name))
                 CType(Panel("Trigger", "Y1"), ComboBox).SelectedIndex = 3
                 Press(Panel("Trigger", "W1"))
                 Assert.Equal({8, 8}, {d.triggerMask(2), d.triggerValue(2)})
                 Panel("Trigger", "T0").Text = "3"
                 Panel("Trigger", "V0").Text = "2"
                 mf.SendL.Text = ""
                 Press(Panel("Trigger", "R0"))
                 Assert.Equal({3, 2}, {d.triggerMask(1), d.triggerValue(1)})
                 Assert.Equal(" Trigger+, ", mf.SendL.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ReconnectsWhenTheWindowIsActiveAgain()
        Connect()
        OnUI(Sub()
                 My.Settings.connectInactiveC = True
                 inmsg = False
                 ' Reflection calls Form's protected OnDeactivate and OnActivated to raise the
                 ' events without moving focus.
                 GetType(Form).GetMethod("OnDeactivate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mf, {EventArgs.Empty})
                 Assert.False(pio.connected)
                 GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mf, {EventArgs.Empty})
             End Sub)
        Assert.True(WaitFor(Function() pio.connected))
    End Sub

    <Fact>
    Public Sub FrameThatNeverUpdatesAsksWhatToDo()
        Connect()
        OnUI(Sub()
                 Press(Panel("Trigger", "P0"))
                 Panel("Trigger", "T0").Text = "1"
                 ' No count can match: count And 1 is 0 or 1, never 2, so the board always ends
                 ' the frame with count - 1 and it never completes.
                 Panel("Trigger", "V0").Text = "2"
                 Press(Panel("Trigger", "R0"))
                 Assert.Equal(1, d.triggerMask(5))
                 Assert.Equal(2, d.triggerValue(5))
             End Sub)
        Dim wait As TriggerWait = Nothing
        ' Polls for the dialog for up to 200 × 100 ms, 20 seconds.
        For i As Integer = 1 To 200
            wait = Application.OpenForms.OfType(Of TriggerWait).FirstOrDefault
            If wait IsNot Nothing Then Exit For
            Thread.Sleep(100)
        Next
        Assert.NotNull(wait)
        ' Invoke runs the click on the dialog's own thread.
        wait.Invoke(Sub() wait.Button1.PerformClick())
        ' The first button must set ignoreA to 1; pressing TimeUB clears it to 0 and the dialog
        ' must appear again.
        Assert.True(WaitFor(Function() pio.ignoreA = 1))
        OnUI(Sub() Press(mf.TimeUB))
        Assert.Equal(0, pio.ignoreA)
        For i As Integer = 1 To 200
            wait = Application.OpenForms.OfType(Of TriggerWait).FirstOrDefault
            If wait IsNot Nothing Then Exit For
            Thread.Sleep(100)
        Next
        wait.Invoke(Sub() wait.Button2.PerformClick())
        Assert.True(WaitFor(Function() Not pio.connected))
    End Sub

    <Fact>
    Public Sub IdentifyFindsVersionOneAndResetNeedsAPort()
        ' The board answers the handshake's last eight bits with 1 then seven 0s, which is read as
        ' version 1.
        Assert.Equal({"Found Propeller 1 on port:/dev/ttyUSB0"}, WithDialogs(Sub() mf.IdentifyHardwareToolStripMenuItem.PerformClick()))
        OnUI(Sub()
                 ' With the port set to Auto there is no port to reset.
                 pio.portName = "Auto"
                 mf.ResetToolStripMenuItem.PerformClick()
                 Assert.Equal("Can't reset with AUTO COM setting", mf.CstatusL.Text)
             End Sub)
        Connect()
    End Sub

    <Fact>
    Public Sub AppletsUploadToRamAndEepromThenConnect()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "applets")
        Directory.CreateDirectory(dir)
        ' blink.binary holds 400 bytes counting 0 to 255 and round again; huge.binary holds 4008
        ' zero bytes, which loadRam refuses.
        File.WriteAllBytes(Path.Combine(dir, "blink.binary"), Enumerable.Range(0, 400).Select(Function(i) CByte(i Mod 256)).ToArray)
        File.WriteAllText(Path.Combine(dir, "blink.spin"), "CON" & vbLf & "' blinks a pin")
        File.WriteAllBytes(Path.Combine(dir, "huge.binary"), New Byte(4 * 1002 - 1) {})
        OnUI(Sub()
                 My.Settings.binFolder = dir
                 ' doTrace makes Tracer collect into traceIt, which each pass clears so that
                 ' "Success" must come from its own upload.
                 My.Settings.doTrace = True
             End Sub)
        For Each button As String In {"LoadRAMB", "LoadEpromB"}
            traceIt = ""
            ' Any form but the applet chooser is closed; in the chooser blink is selected, its
            ' .spin text previewed and this pass's button pressed.
            Dim seen = WithDialogs(Sub() mf.doUpload(), Sub(f, text)
                                                            Dim chooser = TryCast(f, AppletChooser)
                                                            If chooser Is Nothing Then
                                                                f.Close()
                                                                Return
                                                            End If
                                                            Assert.Equal({"blink", "huge"}, chooser.LV.Items.Cast(Of ListViewItem).Select(Function(x) x.Text).OrderBy(Function(x) x))
                                                            chooser.LV.Items.Cast(Of ListViewItem).First(Function(x) x.Text = "blink").Selected = True
                                                            Assert.StartsWith("CON", chooser.PreviewT.Text)
                                                            CType(chooser.Controls.Find(button, True)(0), Button).PerformClick()
                                                        End Sub)
            Assert.Equal(1, seen.Count)
            Assert.Contains("Success", traceIt)
            Assert.True(pio.connected)
        Next
        Assert.Contains("Problem with file", String.Join("", WithDialogs(Sub() pio.loadRam(Path.Combine(dir, "huge.binary")))))
    End Sub

    <Fact>
    Public Sub ConnectsAtLaunchAndTellsWhenNoBoardAnswers()
        OnUI(Sub()
                 My.Settings.connectLaunchC = True
                 ' With connectLaunchC on, enabling StartIOatLaunch must make the program connect
                 ' with no button pressed.
                 mf.StartIOatLaunch.Enabled = True
             End Sub)
        Assert.True(WaitFor(Function() pio.connected))
        OnUI(Sub() pio.stopIO())
        ' With the board stopped, a connect attempt finds nothing answering and shows exactly one
        ' message.
        StopBoard()
        Dim seen = WithDialogs(Sub() Press(mf.SConnectB))
        Assert.Contains("Please make sure your Propeller is turned on", seen.Single)
        Assert.False(pio.connected)
    End Sub
End Class
