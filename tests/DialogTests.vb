Imports System.IO

''' <summary>Preferences, the configuration string tool, Welcome, New, Properties, channel buttons.</summary>
Public Class DialogTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Disconnect()
        StopBoard()
    End Sub

    ''' <summary>
    ''' Channel a holds i for 200 rows, and channel b holds i Mod 7, repeating 0 to 6. The rows are
    ''' joined with vbLf and have no final line break.
    ''' </summary>
    Private Sub LoadCsv()
        Dim f As String = Path.Combine(Path.GetTempPath(), "dialog.csv")
        File.WriteAllText(f, "Title,T,Channels,2,Time,0.01,LSA,False" & vbLf & "Name,a,b" & vbLf & "Offset,0,0" & vbLf & "Scale,200,200" & vbLf & "IsDC,True,True" & vbLf &
                          String.Join(vbLf, Enumerable.Range(0, 200).Select(Function(i) String.Format("{0},{0},{1}", i, i Mod 7))))
        OnUI(Sub()
                 ' As File > Open does, AutoCenter is off while the loaded data is shown.
                 If mf.AutoB.Checked Then Press(mf.AutoB)
                 Assert.False(mf.AutoB.Checked)
                 dch.opencsv(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub PreferencesAreSavedTakeEffectAndReset()
        ' The answer callback receives the Preferences dialog opened by the menu item. Pressing OK
        ' closes it and saves the choices.
        WithDialogs(Sub() mf.PreferencesToolStripMenuItem.PerformClick(),
                    Sub(f, text)
                        Dim p = CType(f, Preferences)
                        Assert.Equal("Auto", p.comL.Items(0))
                        Assert.Equal({"Auto", "1", "10", "100", "1000"}, p.bufferL.Items.Cast(Of Object).Select(Function(x) x.ToString))
                        Assert.Equal("1", p.AutoL.SelectedItem.ToString)
                        ' Index 2 of bufferL is "10". The stored value for AutoL index 1 is "2",
                        ' as checked below.
                        p.bufferL.SelectedIndex = 2
                        p.AutoL.SelectedIndex = 1
                        p.doTraceC.Checked = True
                        p.OK_Button.PerformClick()
                    End Sub)
        ' A new instance reads the saved file, as the next start does.
        OnUI(Sub()
                 Dim saved As New My.MySettings
                 Assert.Equal({"Auto", "10", "2"}, {saved.comL, saved.bufferL, saved.autoL})
                 Assert.True(saved.doTrace)
             End Sub)
        ' The choice "10" gives d.buffersize 1000000. After the reset, Auto gives 100000000.
        Assert.Equal(1000000, d.buffersize)
        WithDialogs(Sub() mf.PreferencesToolStripMenuItem.PerformClick(),
                    Sub(f, text)
                        Dim p = CType(f, Preferences)
                        Assert.Equal(2, p.bufferL.SelectedIndex)
                        ' defaultB resets the dialog's own controls before OK: the buffer goes
                        ' back to index 0 (Auto) and tracing is switched off.
                        p.defaultB.PerformClick()
                        Assert.Equal(0, p.bufferL.SelectedIndex)
                        Assert.False(p.doTraceC.Checked)
                        p.OK_Button.PerformClick()
                    End Sub)
        Assert.Equal("Auto", My.Settings.bufferL)
        Assert.Equal(100000000, d.buffersize)
    End Sub

    <Fact>
    Public Sub PreferencesLeaveAutoCenterOffWhileUnticked()
        LoadCsv()
        ' Opening Preferences and pressing OK must leave AutoCenter unticked.
        WithDialogs(Sub() mf.PreferencesToolStripMenuItem.PerformClick(), Sub(f, text) CType(f, Preferences).OK_Button.PerformClick())
        ' The value 7 is a marker. It must survive 1.5 s while AutoB is unticked and change once
        ' AutoB is pressed.
        OnUI(Sub() d.cntPfull(0) = 7)
        ' The sleep runs on the test thread, so the UI thread keeps running its timers meanwhile.
        Threading.Thread.Sleep(1500)
        OnUI(Sub() Assert.Equal(7.0F, d.cntPfull(0)))
        OnUI(Sub() Press(mf.AutoB))
        Assert.True(WaitFor(Function() d.cntPfull(0) <> 7))
    End Sub

    <Fact>
    Public Sub ToolStringIsOneTheBoardAnnouncesAndReadsBack()
        ' Nothing captures the built string so it can be used outside the dialog callback.
        Dim made As String = Nothing
        WithDialogs(Sub() mf.ConfigurationStringToolToolStripMenuItem.PerformClick(),
                    Sub(f, text)
                        Dim c = CType(f, ConfigMaster)
                        c.TitleT.Text = "Tool"
                        c.TimeL.SelectedItem = "1 ms/div"
                        c.modeL.SelectedIndex = 0
                        c.longT.Text = "a,b"
                        c.byteT.Text = "c"
                        c.SFrameT.Text = "f"
                        c.LFrameT.Text = ""
                        c.viewT.Text = "a,c,f"
                        c.editT.Text = "b"
                        c.triggerT.Text = "f"
                        ' toCfgB builds cfgT from the fields. The fields are then cleared, so the
                        ' values fromCfgB restores can only come from cfgT.
                        c.toCfgB.PerformClick()
                        made = c.cfgT.Text
                        For Each t In {c.TitleT, c.longT, c.byteT, c.SFrameT, c.viewT, c.editT, c.triggerT}
                            t.Text = ""
                        Next
                        c.TimeL.SelectedIndex = 0
                        c.fromCfgB.PerformClick()
                        ' modeL index 0 reads back as DSO.
                        Assert.Equal({"Tool", "a,b", "c", "f", "a,c,f", "b", "f", "1 ms/div", "DSO"},
                                     {c.TitleT.Text, c.longT.Text, c.byteT.Text, c.SFrameT.Text, c.viewT.Text, c.editT.Text, c.triggerT.Text, c.TimeL.Text, c.modeL.Text})
                        ' Building from empty fields puts an error message into cfgT instead of a
                        ' string.
                        For Each t In {c.TitleT, c.longT, c.byteT, c.SFrameT, c.LFrameT, c.viewT, c.editT, c.triggerT, c.cfgT}
                            t.Text = ""
                        Next
                        c.toCfgB.PerformClick()
                        Assert.Equal("Sorry, problem parsing your variables", c.cfgT.Text)
                        c.OK_Button.PerformClick()
                    End Sub)
        ' Here is how the string follows from the fields. a is long and viewed, giving "a+". b is
        ' long and edited, giving "b=". c is a byte and viewed, giving "c%+". f is a frame, viewed
        ' and a trigger, giving "f*+@".
        Assert.Equal("Tool:1 ms/div:DSO:a+,b=,c%+,f*+@", made)
        StartBoard(made)
        Assert.Empty(WithDialogs(Sub() Press(mf.SConnectB)))
        OnUI(Sub()
                 Assert.Equal("Tool", mf.TitleT.Text)
                 Assert.Equal({"a", "b", "c", "f"}, mf.ChannelL.Items.Cast(Of String))
                 Assert.Equal(3, dch.numView)
                 Assert.Equal(1, dch.numEdit)
                 Assert.Equal(1, dch.numTrigger)
             End Sub)
    End Sub

    <Fact>
    Public Sub ProcessCfgRefusesMalformedStrings()
        ' ProcessCfg returns Nothing on success and an error text otherwise.
        OnUI(Sub()
                 Dim s As New Status
                 ' "a:b+" contains one ':', but only zero or three are accepted.
                 Assert.Equal(" You may only use 0 or 3 ':'- Please correct", dch.ProcessCfg("a:b+", s))
                 ' A timescale missing from the list is reported together with its text.
                 Assert.Equal("timescale:3ms/div", dch.ProcessCfg("T:3ms/div:dso:a+", s))
                 Assert.Equal("lsa/dso mode:xyz", dch.ProcessCfg("T:1ms/div:xyz:a+", s))
                 ' A frame channel is refused unless it comes last.
                 Assert.Equal("Only one frame allowed and it must be the last Channel", dch.ProcessCfg("f*,a+", s))
                 ' "x%+" is a byte channel that is viewed. "y#5.0.9" gives channel y an edit value
                 ' of 5, a minimum of 0 and a maximum of 9.
                 Assert.Null(dch.ProcessCfg("x%+,y#5.0.9", s))
                 Assert.Equal({"x", "y"}, d.name)
                 Assert.True(d.isbyte(0))
                 Assert.Equal({5, 0, 9}, {d.editValue(1), d.editMin(1), d.editMax(1)})
             End Sub)
    End Sub

    <Fact>
    Public Sub WelcomeListsAppletsAndLoadsTheChosenOneAtLaunch()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "welcome")
        Directory.CreateDirectory(dir)
        ' A 40-byte .binary file and a .spin file whose later line "Blinks and counts" is expected
        ' as the applet's description.
        File.WriteAllBytes(Path.Combine(dir, "demo.binary"), New Byte(39) {})
        File.WriteAllLines(Path.Combine(dir, "demo.spin"), {"'' demo", "''", "''", "''", "Blinks and counts", "CON"})
        StartBoard("W:1ms/div:dso:n+")
        ' The action runs on the UI thread, so it pumps events with DoEvents rather than blocking.
        ' That lets the launch timer and the Welcome dialog run, for up to 20 s or until
        ' pio.connected.
        WithDialogs(Sub()
                        My.Settings.binFolder = dir
                        My.Settings.showgs = True
                        mf.firstTime = True
                        mf.StartIOatLaunch.Enabled = True
                        Dim until As Date = Now.AddSeconds(20)
                        While Not pio.connected AndAlso Now < until
                            Application.DoEvents()
                            Threading.Thread.Sleep(20)
                        End While
                    End Sub,
                    Sub(f, text)
                        Dim w = CType(f, Welcome)
                        Assert.Equal("demo", w.LV.Items(0).Text)
                        Assert.Equal("Blinks and counts", w.LV.Items(0).SubItems(1).Text)
                        ' Unticking sgc before loading has to clear the showgs setting.
                        w.sgc.Checked = False
                        w.LoadB.PerformClick()
                    End Sub)
        Assert.False(My.Settings.showgs)
        Assert.Equal(3, pio.upMode)
        Assert.True(pio.connected)
        Assert.Equal({"n"}, mf.ChannelL.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub NewClearsAndPropertiesShowTheLayout()
        LoadCsv()
        OnUI(Sub()
                 ' doTrace is switched on so that Tracer records the line, which the Properties
                 ' dialog is then expected to show.
                 My.Settings.doTrace = True
                 Tracer("a line of the log", 0)
             End Sub)
        Dim seen = WithDialogs(Sub() mf.PropertiesToolStripMenuItem.PerformClick())
        Assert.Contains("a line of the log", seen.Single)
        ' This is the layout of the loaded CSV: title T, LSA off, two views with indexes 0 and 1,
        ' no edits, and two channels.
        Assert.Contains("Title=T;LSA=False;Viewing=2;Editing=0;0=0;1=1;|Channels=2;", seen.Single)
        OnUI(Sub()
                 ' Properties also puts the text of mf.getP() on the clipboard.
                 Assert.Equal(mf.getP().ToString, Clipboard.GetText())
                 ' New has to clear the views, the channels, the graph, the title and the
                 ' connection.
                 mf.NewToolStripMenuItem.PerformClick()
                 Assert.Equal(0, dch.numView)
                 Assert.Equal(0, d.numCh)
                 Assert.False(gr.doGraph)
                 Assert.Equal("", mf.TitleT.Text)
                 Assert.False(pio.connected)
             End Sub)
    End Sub

    ''' <summary>Where the legend's button col of view row lies, found as the mouse would find it.</summary>
    Private Function Button(ByVal row As Integer, ByVal col As Integer) As Point
        ' The rows 0 to gr.ph are scanned, and the columns from gr.dx to gr.dx + 80 in steps of 5.
        ' Each call passes no button and zero clicks, so only cursorRow and cursorCol are set. The
        ' first hit, scanning top to bottom and left to right, is returned.
        For y As Integer = 0 To gr.ph
            For x As Integer = gr.dx To gr.dx + 80 Step 5
                gr.processLegend(x, y, 0, 0)
                If gr.cursorRow = row AndAlso gr.cursorCol = col Then Return New Point(x, y)
            Next
        Next
        Throw New Exception("no legend button")
    End Function

    <Fact>
    Public Sub LegendAndChannelButtonsChangeTheView()
        LoadCsv()
        OnUI(Sub()
                 ' Passes a single left click at the point.
                 Dim click = Sub(p As Point) gr.processLegend(p.X, p.Y, MouseButtons.Left, 1)
                 ' Button 0 of row 1 sets d.base(1) to 2, and button 2 sets it back to 0.
                 click(Button(1, 0))
                 Assert.Equal(2, d.base(1))
                 click(Button(1, 2))
                 Assert.Equal(0, d.base(1))
                 Dim full As Single = d.cntPfull(0)
                 ' Button 4 of row 0 changes cntPfull(0) and unticks AutoB. Button 6 then clears
                 ' acMode(0) and ticks AutoB again.
                 click(Button(0, 4))
                 Assert.NotEqual(full, d.cntPfull(0))
                 Assert.False(mf.AutoB.Checked)
                 click(Button(0, 6))
                 Assert.False(d.acMode(0))
                 Assert.True(mf.AutoB.Checked)
                 ' Button 3 removes view row 0, leaving only channel 1, which ViewB then adds
                 ' back.
                 click(Button(0, 3))
                 Assert.Equal(1, dch.numView)
                 Assert.Equal(1, dch.viewIdx(0))
                 mf.ChannelL.SelectedIndex = 0
                 Press(mf.ViewB)
                 Assert.Equal(2, dch.numView)
                 ' EditB creates edit row 0 with TextBox T0. Each press of M0 cycles the control:
                 ' first HScrollBar S0, then CheckBox C0. Z0 removes the row.
                 Press(mf.EditB)
                 Assert.IsType(Of TextBox)(Panel("Edit", "T0"))
                 Press(Panel("Edit", "M0"))
                 Assert.IsType(Of HScrollBar)(Panel("Edit", "S0"))
                 Press(Panel("Edit", "M0"))
                 Assert.IsType(Of CheckBox)(Panel("Edit", "C0"))
                 Press(Panel("Edit", "Z0"))
                 Assert.Equal(0, dch.numEdit)
             End Sub)
        ' Triggering needs a frame channel, and neither CSV channel is one.
        Assert.Equal({"Trigger is only available if one of your Channels is a Frame Channel"}, WithDialogs(Sub() Press(mf.TriggerB)))
    End Sub
End Class
