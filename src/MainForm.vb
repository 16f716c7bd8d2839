' Main window that ties menus, buttons, mouse and timer events to the shared objects gr, d, dch
' and pio, and runs two background loops. MainForm_Load builds the drawing panel and applies saved
' settings. It then starts PicRedraw, which every 20 ms has the UI thread render the graph into an
' offscreen bitmap and copy it to the panel, and Prettify, which calls dch.doPrettify at an
' interval held in prettifySleep. Activated, Deactivate and the one-shot StartIOatLaunch timer
' stop the connection when the window loses focus and restore it on return, while inmsg marks
' focus changes caused by this form's own dialogs so they are ignored.
Imports System.Threading
Public Class MainForm
    ''' <summary>
    ''' Set by MainForm_Deactivate from pio.connected just before it stops IO; Activated and
    ''' StartIOatLaunch_Tick use it to reconnect only what was connected before.
    ''' </summary>
    Dim wasConnected As Boolean = False
    Dim PicRedrawThread As Thread
    Dim PrettifyThread As Thread
    ''' <summary>
    ''' Prettify interval in seconds, with the sign holding the AutoCenter box: positive runs
    ''' doPrettify, zero or negative skips it but keeps the magnitude for when the box is ticked
    ''' again.
    ''' </summary>
    Dim prettifySleep As Integer = 1
    Dim running As Boolean = True
    ''' <summary>
    ''' Stays True until the first StartIOatLaunch tick, so the welcome dialog is shown at most once
    ''' per run.
    ''' </summary>
    Public firstTime As Boolean = True
    ''' <summary>
    ''' True while the left button drags the vertical marker at gr.showV; any move without the left
    ''' button clears it.
    ''' </summary>
    Dim dragcursor As Boolean
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        ' Settings are reloaded first, then every channel count is zeroed before updateChUI so the
        ' channel list is rebuilt empty, and only then is the connection stopped.
        doSettings()
        gr.doGraph = False
        d.cfgStr = Nothing
        mf.TitleT.Text = ""
        dch.numEdit = 0
        dch.numTrigger = 0
        dch.numView = 0
        d.numCh = 0
        DSOB.Checked = True
        dch.updateChUI(False)
        pio.stopIO()
        pio.ignoreA = 0
        SendL.Text = ""
        Tracer("", 0)
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stored before anything else so code reaching the form through mf finds it once the
        ' threads and timers start.
        mf = Me
        ' The panel is built here rather than in the designer, and TimeScroll is placed inside it;
        ' Pic_Resize subtracts the scroll bar height from the height passed to gr.resize.
        Pic = New MyPanel
        With Pic
            .BackColor = Color.White
            .Controls.Add(TimeScroll)
            .Dock = DockStyle.Fill
            .Location = New Point(0, 0)
            .Name = "Pic"
            .Size = New System.Drawing.Size(637, 493)
            .TabIndex = 0
        End With
        SplitContainer1.Panel2.Controls.Add(Pic)
        System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.AboveNormal
        ThreadPool.SetMinThreads(0, 1)
        SplitContainer1.SplitterDistance = S3.Right + 5
        ' Window width is the splitter position plus the graph width gr.dx plus a fixed 113-pixel
        ' margin.
        Me.Width = SplitContainer1.SplitterDistance + gr.dx + 113 'size based on graph
        ' Runs before Prettify starts, so the loop reads a prettifySleep already taken from the
        ' settings.
        doSettings()
        ' Must be set before the threads start, because they and the connection's threads change
        ' controls off the UI thread.
        Control.CheckForIllegalCrossThreadCalls = False
        ' Both threads are background threads, so they do not keep the process alive after the
        ' window closes.
        PicRedrawThread = New Thread(AddressOf PicRedraw)
        PicRedrawThread.Priority = ThreadPriority.BelowNormal
        PicRedrawThread.IsBackground = True
        PicRedrawThread.Start()
        PrettifyThread = New Thread(AddressOf Prettify)
        PrettifyThread.Priority = ThreadPriority.Lowest
        PrettifyThread.IsBackground = True
        PrettifyThread.Start()
        '----------------------- stuff that changes the screen
        AutoB.Checked = True  'autocenter
        ' One list entry per gr.timediv value, in the same order, so a list index doubles as an
        ' index into gr.timediv.
        For Each Interval As Single In gr.timediv
            TimeL.Items.Add(main.sciString(Interval, "{0} {1}s/div"))
        Next
        ' Moving the selection from none to the third entry raises TimeL_SelectedIndexChanged,
        ' which applies that time scale through gr.timechange.
        TimeL.SelectedItem = TimeL.Items(2)
    End Sub
    ''' <summary>
    ''' The text must match a whole list entry, unit suffix included, after spaces are removed on
    ''' both sides and "u" is read as "µ". Returns True on a match and False on none or on any
    ''' exception, such as a Nothing argument.
    ''' </summary>
    Public Function setTimeScale(ByVal v1 As String)
        Dim i As Integer = 0
        Try
            Dim s = v1.Replace("u", "µ") 'This code now works if you type micro as u or µ
            s = s.Replace(" ", "")
            For Each item As String In TimeL.Items
                If s = item.Replace(" ", "") Then
                    ' Setting the index it already has raises no SelectedIndexChanged, so that
                    ' case calls gr.timechange directly to still apply the scale.
                    If TimeL.SelectedIndex <> i Then 'set time
                        TimeL.SelectedIndex = i
                    Else
                        gr.timechange()
                    End If
                    Return True
                End If
                i = i + 1
            Next
        Catch
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Selects the first gr.timediv entry at least v. If the values were 1, 2 and 5, then v = 3
    ''' stops at 5 (index 2), while v = 6 runs past the end to index 3; that index is out of range
    ''' and throws, and the catch falls back to entry 0.
    ''' </summary>
    Public Sub setTimeScale(ByVal v As Single)
        Dim i As Integer = 0
        Try
            Dim dv As Single
            For Each t As Single In gr.timediv
                dv = t
                If v <= dv Then Exit For
                i = i + 1
            Next
            TimeL.SelectedIndex = i
        Catch
            Tracer("couldn't find timescale, using 0:" & Str(v), 1)
            TimeL.SelectedIndex = 0
        End Try
    End Sub
    Private Sub StartIOatLaunch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartIOatLaunch.Tick
        ' Disabling the timer first makes each tick one-shot; MainForm_Activated re-enables it
        ' when a connection should be restored.
        StartIOatLaunch.Enabled = False
        If firstTime Then
            firstTime = False
            If My.Settings.showgs Then
                Dim Welcome1 As New Welcome
                Welcome1.ShowDialog()
                ' A file is loaded only when the dialog left a non-empty name; the path is dir, a
                ' backslash, the name and ".binary".
                If Welcome1.fname > "" Then
                    pio.loadRam(Welcome1.dir & "\" & Welcome1.fname & ".binary")
                End If
                ' Under Mono a message box the dialog owned (its links' errors) that is finalized
                ' after the dialog's picture lays the dialog out again and ends the program.
                Welcome1.Dispose()
            End If
        End If
        ' A later tick reconnects what leaving the window disconnected.
        If My.Settings.connectLaunchC Or wasConnected Then
            pio.startIO()
        End If
    End Sub
    Private Sub TimeScroll_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles TimeScroll.Scroll
        ' Clearing gr.atNow before d.scrollToMid centers the view on the scroll position the user
        ' chose.
        gr.atNow = False
        d.scrollToMid(TimeScroll.Value)
    End Sub
    Private Sub AutoB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoB.CheckedChanged
        ' Only the sign changes, so the interval survives toggling: 3 becomes -3 when unticked and
        ' 3 again when ticked.
        prettifySleep = Math.Abs(prettifySleep)
        If Not AutoB.Checked Then
            prettifySleep = prettifySleep * (-1)
        End If
    End Sub

    ''' <summary>
    ''' str needs at least two "|"-separated sections, or lstr(1) throws. Each section is split on
    ''' ";" and each piece on "=". For "a=1;b=2|c=3", dch gets {"a","1"} with j = 0 and {"b","2"}
    ''' with j = 1, and d gets {"c","3"} with j = 0. getP builds the same layout.
    ''' </summary>
    Public Sub processFileCfg(ByVal str As String)
        d.fileMode = True
        Dim lstr As String() = Split(str, "|")
        For i = 0 To 1
            Dim l2str As String() = Split(lstr(i), ";")
            For j = 0 To UBound(l2str)
                Dim l3str As String() = Split(l2str(j), "=")
                Select Case i
                    Case 0 : dch.processFileCfg(l3str, j)
                    Case 1 : d.processFileCfg(l3str, j)
                End Select
            Next
        Next
        dch.updateChUI(True)
        Tracer(str, 0)
    End Sub
    Public Function getP()
        Return String.Format("{0}|{1}", dch.getP, d.getP)
    End Function
    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        ' The message box shows the trace log, the properties and d.cfgStr, but only getP goes to
        ' the clipboard.
        msg(traceIt & getP() & d.cfgStr)
        Try
            My.Computer.Clipboard.SetText(getP())
            CstatusL.Text = String.Format("Copied to Clipboard")
        Catch
            CstatusL.Text = String.Format("Problem copying properties to clipboard")
            Tracer("problem", 0)
        End Try

    End Sub
    ''' <summary>
    ''' Runs doPrettify once at start, then checks every 100 ms. With prettifySleep = 2 it fires
    ''' when c is a multiple of 20, so every 2 seconds. c wraps to 0 after 100000, which keeps the
    ''' counter from growing without limit.
    ''' </summary>
    Sub Prettify()
        Dim c As Integer = 0
        dch.doPrettify()
        While running
            If prettifySleep > 0 Then
                If (c Mod (prettifySleep * 10)) = 0 Then
                    dch.doPrettify()
                End If
            End If
            c = c + 1
            If c > 100000 Then c = 0
            Thread.Sleep(100)
        End While
    End Sub

    Private Sub ConfigurationStringToolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationStringToolToolStripMenuItem.Click
        ' inmsg stops the focus change caused by the dialog from disconnecting; MainForm_Activated
        ' clears it on return.
        inmsg = True
        ConfigMaster.ShowDialog()
    End Sub

    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' The first activation arms the launch timer, so the welcome dialog and the auto-connect
        ' run after the window is shown rather than inside Load.
        If firstTime And (My.Settings.connectLaunchC Or My.Settings.showgs) Then
            StartIOatLaunch.Enabled = True
        End If
        ' Coming back from one of this form's dialogs only clears the flag; a reconnect happens
        ' only on a real return to the window.
        If inmsg Then
            inmsg = False
        Else
            If My.Settings.connectInactiveC Then
                If wasConnected Then
                    StartIOatLaunch.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub MainForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ToolTip.Active = False
        ' While a dialog of this form has focus the connection is left running.
        If inmsg Then
        Else
            If My.Settings.connectInactiveC Then
                wasConnected = pio.connected
                pio.stopIO()
            End If
        End If
    End Sub

    Private Sub SUploadB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SUploadB.Click, UploadFileToolStripMenuItem.Click
        doUpload()
    End Sub
    ''' <summary>
    ''' The chooser opens in the saved folder. The folder it ends in is saved even when the dialog
    ''' is cancelled, and only OK loads dir\fname.binary.
    ''' </summary>
    Public Sub doUpload()
        Dim AppletChooser1 As New AppletChooser
        inmsg = True
        AppletChooser1.dir = My.Settings.binFolder
        If AppletChooser1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            pio.loadRam(AppletChooser1.dir & "\" & AppletChooser1.fname & ".binary")
        End If
        My.Settings.binFolder = AppletChooser1.dir
        My.Settings.Save()
        inmsg = False
    End Sub
    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click
        Dim OpenFileDialog1 As New OpenFileDialog

        OpenFileDialog1.Filter = "Comma Separated Values (*.CSV)|*.CSV|Wave Files (*.WAV)|*.WAV|All Files (*.*)|*.*"
        inmsg = True

        If (OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            ' AutoCenter is switched off so Prettify leaves the loaded data where it is.
            AutoB.Checked = False

            Me.Cursor = Cursors.WaitCursor
            Try
                ' The type comes from the last three characters, lowercased, so "Trace.CSV" gives
                ' "csv"; any other ending is only logged.
                Dim ext1 As String = OpenFileDialog1.FileName.Substring(OpenFileDialog1.FileName.Length - 3).ToLower
                If ext1 = "wav" Then
                    dch.OpenWAV(OpenFileDialog1.FileName)
                ElseIf ext1 = "csv" Then
                    dch.opencsv(OpenFileDialog1.FileName)
                Else
                    Tracer("bad filename " & OpenFileDialog1.FileName, 0)
                End If
                Me.Cursor = Cursors.Arrow
                Tracer(OpenFileDialog1.FileName, 0)
            Catch
                Tracer("problem opening " & OpenFileDialog1.FileName, 0)
            End Try
            Me.Cursor = Cursors.Arrow
            Tracer(OpenFileDialog1.FileName, 0)
        End If
        OpenFileDialog1.Dispose()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog
        SaveFileDialog1.Filter = "Picture(*.GIF)|*.GIF|Comma Separated Values(*.CSV)|*.CSV|Wave Files (*.WAV)|*.WAV"
        inmsg = True
        If (SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Same three-character rule as loading; "gif" saves the picture gr.makePic returns
                ' instead of channel data.
                Dim ext As String = SaveFileDialog1.FileName.Substring(SaveFileDialog1.FileName.Length - 3).ToLower
                If ext = "wav" Then
                    dch.SaveWAV(SaveFileDialog1.FileName)
                ElseIf ext = "gif" Then
                    gr.makePic().Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                ElseIf ext = "csv" Then
                    dch.savecsv(SaveFileDialog1.FileName)
                Else
                    Tracer("bad filename " & SaveFileDialog1.FileName, 0)
                End If

                Me.Cursor = Cursors.Arrow
                Tracer(SaveFileDialog1.FileName, 0)
            Catch
                Tracer("problem saving " & SaveFileDialog1.FileName, 0)
            End Try
        End If
        SaveFileDialog1.Dispose()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            My.Computer.Clipboard.SetImage(gr.makePic())
            CstatusL.Text = String.Format("Copied graph to clipboard")
        Catch
            CstatusL.Text = String.Format("Problem copying graph to clipboard")
            Tracer("problem", 0)
        End Try
    End Sub

    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        ' The message appears only when restartProp reports success for the current port.
        If pio.restartProp(pio.portName) Then
            msg("Reset signal sent")
        End If
    End Sub

    Private Sub IdentifyHardwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdentifyHardwareToolStripMenuItem.Click
        Dim v = pio.getVersion
        ' A version of 0 counts as nothing found and shows no message.
        If v <> 0 Then
            msg(String.Format("Found Propeller {0} on port:{1}", v, pio.portName))
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        About.Show()
    End Sub
    Private Sub TriggerB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TriggerB.Click
        ' Only the first channel for which d.isframe is true gets a trigger; the message is
        ' reached only when no channel qualifies.
        If Not gr.doGraph Then Exit Sub
        For i As Integer = 0 To d.numCh - 1
            If d.isframe(i) Then
                dch.addTrigger(i, "")
                dch.updateChUI(False)
                Exit Sub
            End If
        Next
        msg("Trigger is only available if one of your Channels is a Frame Channel")
    End Sub

    Private Sub EditB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditB.Click
        If Not gr.doGraph Then Exit Sub
        ' Uses the selected channel index as it stands, which is -1 when nothing is selected.
        dch.addEdit(ChannelL.SelectedIndex, Nothing, 0)
        dch.updateChUI(False)
    End Sub

    Private Sub ViewB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewB.Click
        If Not gr.doGraph Then Exit Sub
        dch.addView(ChannelL.SelectedIndex)
        ' Ticking AutoB turns the prettify interval positive again for the new view.
        AutoB.Checked = True
        dch.updateChUI(False)
    End Sub

    Private Sub Pic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic.DoubleClick
        Try
            ' The cast throws when the event carries no mouse data, and the catch only logs it.
            ' Both click handlers pass mode 1, mouse moves over the legend pass 0, and the hover
            ' timer passes 2.
            Dim ev As System.Windows.Forms.MouseEventArgs = CType(e, System.Windows.Forms.MouseEventArgs)
            gr.processLegend(ev.X, ev.Y, ev.Button, 1)
        Catch
            Tracer("problem", 0)
        End Try
    End Sub

    Private Sub Pic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic.Click
        Try
            Dim ev As System.Windows.Forms.MouseEventArgs = CType(e, System.Windows.Forms.MouseEventArgs)
            gr.processLegend(ev.X, ev.Y, ev.Button, 1)
        Catch
            Tracer("problem", 0)
        End Try
    End Sub
    Private Sub Hover_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Hover.Tick
        ' Hover is restarted on every mouse move, so this tick runs only once the pointer has
        ' rested for the timer's interval, and it then disables itself.
        Dim p2 As Point = Pic.PointToClient(Cursor.Position)
        If My.Settings.showHints Then
            gr.processLegend(p2.X, p2.Y, 0, 2)
        End If
        Hover.Enabled = False

    End Sub

    Private Sub Pic_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic.MouseMove
        ' Stop followed by Start resets the countdown, so hints wait for the pointer to rest.
        Hover.[Stop]()
        Hover.Start()
        If Not gr.doGraph Then Exit Sub
        Try
            ' There are three zones: right of gr.w goes to the legend, between gr.lt and gr.w is
            ' the plot, and left of gr.lt does nothing.
            If e.X > gr.w Then
                gr.processLegend(e.X, e.Y, e.Button, 0)
                Pic.Cursor = Cursors.Arrow
                dragcursor = False
            ElseIf e.X > gr.lt Then 'in graph bounds
                If dragcursor Then
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        gr.showV = e.X
                    Else
                        dragcursor = False
                    End If
                ElseIf e.Y > gr.top - 15 And e.Y < gr.top And Math.Abs(e.X - gr.showV) < 20 And e.Button = Windows.Forms.MouseButtons.Left Then
                    dragcursor = True
                    gr.showV = e.X
                Else
                    dragcursor = False
                    Dim ans As Integer = dch.mouseOnTrace(e.X, e.Y, e.Button = Windows.Forms.MouseButtons.Left, gr.h, TimeScroll.Value)
                    ' 2 switches AutoCenter off and leaves the cursor unchanged, any other value
                    ' of 1 or more shows a hand, and 0 or less shows an arrow.
                    If ans = 2 Then
                        AutoB.Checked = False
                    ElseIf ans >= 1 Then
                        Pic.Cursor = Cursors.Hand
                    Else
                        Pic.Cursor = Cursors.Arrow
                    End If
                End If
            End If

        Catch
            Tracer("problem", 0)
        End Try
    End Sub
    Private Sub PicRedraw()
        While (running)
            ' The drawing itself runs on the UI thread: under Mono, text drawn from two threads at
            ' once can crash the process. A call still queued when the window closes draws nothing.
            Pic.Invoke(Sub()
                           ' A minimized window has no width to draw in.
                           If Pic.IsDisposed Or Pic.Width = 0 Then Return
                           ' The bitmap is created lazily at the panel width and gr.ph height,
                           ' then reused until Pic_Resize disposes it and sets gImage to Nothing.
                           If gImage Is Nothing Then
                               Image = New Bitmap(Pic.Width, gr.ph)
                               gImage = Graphics.FromImage(Image)
                           End If
                           ' The frame is drawn offscreen, then copied unscaled in one call, so
                           ' the panel only ever gets finished images.
                           gr.graph(gImage)
                           Using pg As Graphics = Pic.CreateGraphics()
                               pg.DrawImageUnscaled(Image, 0, 0)
                           End Using
                       End Sub)
            ' Invoke waits for the drawing to finish, so frames are at least 20 ms apart plus the
            ' drawing time.
            Threading.Thread.Sleep(20)
        End While
    End Sub
    ''' <summary>
    ''' The offscreen buffer and its Graphics belong to the form; only PicRedraw creates them and
    ''' only Pic_Resize releases them.
    ''' </summary>
    Dim gImage As Graphics = Nothing
    Dim Image As Bitmap
    Private Sub Pic_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic.Resize
        ' Releasing the buffer here makes the next redraw build one that fits the new panel size.
        If gImage IsNot Nothing Then
            gImage.Dispose()
            Image.Dispose()
        End If
        gImage = Nothing
        gr.resize(Pic.Width, Pic.Height - TimeScroll.Height)
    End Sub
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Graphing is stopped and the trace logged before traceIt is cleared; the prettify loop is
        ' a background thread and ends with the process.
        gr.doGraph = False
        Tracer("Closing", 0)
        traceIt = Nothing
        PicRedrawThread.Abort()
    End Sub
    Private Sub getURL(ByVal p As String)
        ' The connection is stopped before the browser is started; a failed start only shows a
        ' message.
        pio.stopIO()
        Try
            Dim url = String.Format("http://valledor.com/products/viewport/{0}", p)
            Process.Start(url)
        Catch
            msg("Could not open web browser")
        End Try
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        ' The running program's version is sent as the v query value.
        getURL("updates.php?v=" & My.Application.Info.Version.ToString)
    End Sub
    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Help.ShowHelp(Me, "Help.chm")
    End Sub
    Private Sub RegisterProductToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterProductToolStripMenuItem.Click
        getURL("register.php")
    End Sub

    Private Sub SLinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SLinkLabel1.LinkClicked
        getURL("valledor.php")
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub TimeL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeL.SelectedIndexChanged
        ' ignoreA is cleared only when it holds 1; other values pass through unchanged.
        If pio.ignoreA = 1 Then pio.ignoreA = 0
        gr.timechange()
    End Sub
    Private Sub TitleT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TitleT.TextChanged
        gr.title = TitleT.Text
    End Sub
    Private Sub doSettings()
        'making this a try-catch because setting names and options were changed in new version save settings in old version, 
        'you could get an exception for unknown settings
        Try
            pio.portName = My.Settings.comL
        Catch
            Tracer(My.Settings.comL, 1)
            pio.portName = "Auto"
        End Try
        Try
            ' "Auto" means a buffer of 1000.
            If My.Settings.bufferL = "Auto" Then
                d.changeBufferSize(1000)
            Else
                ' Val never throws on text: "abc" gives 0 and "12abc" gives 12, so the catch
                ' covers only failures from the settings or changeBufferSize.
                d.changeBufferSize(Val(My.Settings.bufferL))
            End If
        Catch
            Tracer(My.Settings.bufferL, 1)
            d.changeBufferSize(1000)
        End Try
        Try
            ' Val returns a Double that is rounded into the Integer, so "2.5" gives 2 by banker's
            ' rounding.
            prettifySleep = Val(My.Settings.autoL)
        Catch
            Tracer(My.Settings.autoL, 1)
            prettifySleep = 1
        End Try
        ' The interval keeps AutoCenter off while its box is unticked.
        AutoB_CheckedChanged(AutoB, EventArgs.Empty)
    End Sub
    Private Sub PreferencesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem.Click
        inmsg = True
        Preferences.ShowDialog()
        ' The settings are reapplied once the dialog closes, including the sign of prettifySleep.
        doSettings()
    End Sub

    Private Sub SConnectB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SConnectB.Click
        Tracer("connect clicked connected=" & pio.connected, 0)
        ' A checked button stops the link; otherwise d.cPacketMid is reset to 0 before IO starts.
        If SConnectB.Checked Then
            pio.stopIO()
        Else
            d.cPacketMid = 0
            pio.startIO()
        End If
    End Sub
    Private Sub timeButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeDB.Click, TimeUB.Click
        Dim nm = (CType(sender, Control)).Name
        ' Index 4 of "TimeDB" is "D" and of "TimeUB" is "U". The bounds checks keep the selection
        ' between the first and the last entry.
        If nm(4) = "D" And TimeL.SelectedIndex > 0 Then
            TimeL.SelectedIndex -= 1
        End If
        If nm(4) = "U" And (TimeL.SelectedIndex + 1) < TimeL.Items.Count Then
            TimeL.SelectedIndex += 1
        End If
    End Sub
    Private Sub LSAB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LSAB.CheckedChanged
        ' AutoB is hidden while LSA mode is on.
        AutoB.Visible = Not LSAB.Checked
        gr.LSA = LSAB.Checked
        gr.doTxtTop()
    End Sub
    Public Sub HoverHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeL.MouseHover, AutoB.MouseHover, DSOB.MouseHover, TitleT.MouseHover, TriggerB.MouseHover, ChannelL.MouseHover, ViewB.MouseHover, EditB.MouseHover, LSAB.MouseHover, SConnectB.MouseHover, SUploadB.MouseHover, TimeDB.MouseHover, TimeUB.MouseHover
        Dim cntrl As Control = CType(sender, Control)
        ' The control's Tag holds its hint text; Nothing or empty text shows no tooltip.
        If cntrl.Tag Is Nothing Then Exit Sub
        If cntrl.Tag > "" AndAlso My.Settings.showHints Then
            ToolTip.Active = True
            ToolTip.SetToolTip(cntrl, cntrl.Tag)
        End If
    End Sub

    Private Sub Pic_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic.MouseLeave
        ToolTip.Active = False
    End Sub

    Private Sub UpdateFrame_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateFrame.Tick
        ' One-shot: each enable of the timer leads to exactly one updateFrameVars call.
        UpdateFrame.Enabled = False
        dch.updateFrameVars()
    End Sub
End Class
