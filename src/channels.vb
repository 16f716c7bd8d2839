' Parses a channel configuration string into per-channel flags, byte offsets and index lists,
' builds the edit and trigger panels from those lists, and turns clicks on the panels into values
' sent through pio and frame settings written by updateFrameVars. The shared state is viewIdx,
' editIdx and triggerIdx with their counts numView, numEdit and numTrigger. ProcessCfg and the
' add/remove methods fill these lists, updateChUI lays out one row per entry, and
' ChManipulate_Click decodes a clicked control's name back into a row of one of them. The same
' lists drive trace placement on the graph (doPrettify, changeTraceOffset, mouseOnTrace) and the
' file formats. CSV files round-trip through savecsv and opencsv, and a saved WAV carries getP's
' view/edit list in its summary comments so OpenWAV can restore it. The byte offsets ProcessCfg
' assigns (d.bOffset, d.bufferOffset) are what bytesToNum, numToBytes and updateFrameVars index
' with.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading

Partial Public Class Channels
    Public numView As Integer ' number of displayed channels cuttently 
    ''' <summary>
    ''' Windows message that turns painting of a window off (wParam 0) or back on (wParam 1);
    ''' updateChUI brackets its rebuild with it.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11
    Public Declare Auto Function SendMessage Lib "user32" _
   (ByVal hWnd As IntPtr, ByVal Msg As Integer, _
   ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Declare Function LockWindowUpdate Lib "user32" _
   (ByVal hwndLock As Integer) As Long

    ''' <summary>
    ''' Count of valid leading entries in triggerIdx; remove addresses these rows with codes 20 and
    ''' up.
    ''' </summary>
    Public numTrigger As Integer
    ''' <summary>
    ''' Channel index for each trigger row, in the order the rows are drawn in the Trigger panel.
    ''' </summary>
    Public triggerIdx(main.maxCh) As Integer
    ''' <summary>
    ''' Control created for each edit row (TextBox, CheckBox or HScrollBar, chosen by the channel's
    ''' editMode), indexed by edit row and not by channel; updateUIVals casts by the same mode, so
    ''' the two must stay in step.
    ''' </summary>
    Public editObject(main.maxCh) As Object
    ''' <summary>
    ''' Channel index for each displayed trace row; swapping entries reorders the traces on the
    ''' graph.
    ''' </summary>
    Public viewIdx(main.maxCh) As Integer
    ''' <summary>
    ''' While False, ChManipulate_Click ignores events, so values written into controls by code are
    ''' not echoed back as sends.
    ''' </summary>
    Public doAct As Boolean = True
    ''' <summary>
    ''' Count of valid leading entries in editIdx; remove addresses these rows with codes 10 to 19.
    ''' </summary>
    Public numEdit As Integer
    ''' <summary>
    ''' Channel index for each edit row; ChManipulate_Click maps a control's row digit through this
    ''' array.
    ''' </summary>
    Public editIdx(main.maxCh) As Integer

    ''' <summary>
    ''' Drag state set on the button-up call of mouseOnTrace and read while the button is held:
    ''' start X, the value passed in, the picked viewIdx row (-1 for none) and the last Y already
    ''' applied.
    ''' </summary>
    Public dragXStart As Integer
    Public dragVStart As Integer
    Public graphMsec As Integer
    Public dragTraceCh As Integer
    Public dragTraceStart As Integer
    ''' <summary>
    ''' Waits for incoming data, then reconciles each edit channel: a channel with a configured
    ''' value (setVal nonzero) has it sent, any other adopts the last received value. It then
    ''' refreshes time settings, UI controls and frame settings, and returns False after stopping
    ''' I/O when data did not arrive in time.
    ''' </summary>
    Function syncVars() As Object
        '***send slow vars***
        '***update just in case user changed something***
        Dim fd As Integer
        Dim col As Integer
        ' A fixed 100 ms pause comes first, then up to 201 polls 10 ms apart waiting for BIdx to
        ' turn positive.
        Threading.Thread.Sleep(100)
        For fd = 0 To 200
            If main.d.BIdx > 0 Then Exit For
            Threading.Thread.Sleep(10)
        Next
        ' fd is the index of the poll that first saw BIdx > 0, or 201 if none did; any value above
        ' 100 is treated as a timeout.
        If fd > 100 Then
            main.pio.stopIO()
            Return False
        End If
        For ci = 0 To numEdit - 1
            col = editIdx(ci)
            If (main.d.setVal(col) <> 0) Then
                main.pio.send(CStr(main.d.editValue(col)), col)
            Else
                ' Without a configured value, nothing is sent for this channel; the edit row
                ' simply shows what was last received.
                main.d.editValue(col) = main.d.getLast(col)
            End If
        Next
        main.gr.timechange()
        Me.updateUIVals()
        ' Frame settings are resent, and their status text shown, only after the edit values have
        ' gone out.
        main.mf.SendL.Text = updateFrameVars()
        main.mf.UpdateFrame.Enabled = True
        Return True
    End Function
    ''' <summary>
    ''' Removes children from the last index down, so each removal does not shift the indices still
    ''' to visit; the recursion strips each child's own children before the child is detached.
    ''' </summary>
    Private Sub rmControls(ByVal ctrl As Control)
        '***remove all the child controls in a control****
        Dim c As Control
        For i = ctrl.Controls.Count - 1 To 0 Step -1
            c = ctrl.Controls(i)
            '***don't remove edit panels***
            If c.Name(0) = "S" Then Continue For
            rmControls(c)
            ctrl.Controls.Remove(c)
        Next
    End Sub
    ''' <summary>
    ''' Writes each edit channel's editValue into its row's control with doAct off, so the changes
    ''' do not fire sends. A scroll bar gets the value clamped to editMin..editMax; for example,
    ''' editValue 150 with range 0-100 sets it to 100.
    ''' </summary>
    Sub updateUIVals()
        '***sets UI values of elements to value given by DCH***
        Dim scroll As ScrollBar
        Dim col
        Me.doAct = False
        For ci = 0 To numEdit - 1
            col = editIdx(ci)
            Select Case main.d.editMode(col)
                Case 0
                    DirectCast(Me.editObject(ci), TextBox).Text = CStr(main.d.editValue(col))
                Case 2
                    ' Any nonzero editValue checks the box.
                    If main.d.editValue(col) Then
                        DirectCast(Me.editObject(ci), CheckBox).Checked = True
                    Else
                        DirectCast(Me.editObject(ci), CheckBox).Checked = False
                    End If
                Case Else

                    scroll = DirectCast(Me.editObject(ci), ScrollBar)
                    If main.d.editValue(col) < main.d.editMin(col) Then
                        scroll.Value = main.d.editMin(col)
                    ElseIf main.d.editValue(col) > main.d.editMax(col) Then
                        scroll.Value = main.d.editMax(col)
                    Else
                        scroll.Value = main.d.editValue(col)
                    End If
            End Select
        Next
        Me.doAct = True
    End Sub

    ''' <summary>
    ''' Rebuilds the edit and trigger panels inside dchP from numEdit/editIdx and
    ''' numTrigger/triggerIdx; with haveNewNames the channel list is refilled from d.name first.
    ''' Painting of dchP is off during the rebuild and doAct stays False throughout, so the handlers
    ''' attached here do not fire while initial values are set.
    ''' </summary>
    Sub updateChUI(Optional ByVal haveNewNames As Boolean = False)
        '***update the channel data on user interface***
        Dim col As Integer
        Dim g As GroupBox
        Dim b As CheckBox
        Dim ecol As Integer
        Dim ypos As Integer
        Dim xpos As Integer
        Dim bname As String
        Dim t As TextBox
        Dim ScrollBar As HScrollBar
        Dim tY As Integer
        Dim r As RadioButton
        Dim combo As ComboBox
        Dim lastSec As Integer
        Dim mask As Integer
        Dim n As Integer
        Dim v As Integer
        Dim n1 As Integer
        doAct = False
        Try
            With main.mf
                SendMessage(.dchP.Handle, WM_SETREDRAW, 0, 0)
                If haveNewNames Then
                    .ChannelL.Items.Clear()
                    For Each bname In main.d.name
                        .ChannelL.Items.Add(bname)
                    Next
                End If
                .ChannelL.SelectedIndex = 0
                ' Old rows go first; new controls are then created with names carrying the current
                ' row numbers.
                rmControls(.dchP)


                ' Panels stack downwards from just under S3, and tY advances by each panel's
                ' height.
                tY = .S3.Bottom + 5
                '**********Editing Channels- display triggers, lets you send triggers******
                If numEdit > 0 Then
                    g = Me.cfgCtrl(New GroupBox, "N", "Edit", xpos, 3, tY, .S3.Width, .dchP, "")
                    ' Each edit row is 23 px high, plus 23 px for the caption area; three edits
                    ' give 3*23+23 = 92.
                    g.Height = numEdit * 23 + 23
                    tY += g.Height
                    ypos = 17
                    For ecol = 0 To numEdit - 1
                        col = editIdx(ecol)
                        xpos = 7 'start at x pos
                        ' editMode 0 is the text box row, 2 the checkbox row and anything else the
                        ' scroll bar row, matching the '=', '!' and '#' mapping in addEdit.
                        If main.d.editMode(col) = 0 Then
                            Me.cfgCtrl(New Label, "N", main.d.name(col), ecol, xpos, ypos, 40, g, "")
                            t = cfgCtrl(New TextBox, "T", main.d.editValue(col), ecol, xpos, ypos, 40, g, _
                              "Type a value to send to:" + main.d.name(col))
                            ' Stored by row so that updateUIVals and the "E" command can find this
                            ' row's control.
                            Me.editObject(ecol) = t
                            cfgCtrl(New Button, "E", "Send", ecol, xpos, ypos, 60, g, "Click to send the value")

                        ElseIf main.d.editMode(col) = 2 Then
                            b = cfgCtrl(New CheckBox, "C", main.d.name(col), ecol, xpos, ypos, 80, g, "Click to send a 1(checked) or 0(unchecked) to:" + main.d.name(col))
                            Me.editObject(ecol) = b
                            AddHandler b.CheckStateChanged, AddressOf ChManipulate_Click
                        Else
                            Me.cfgCtrl(New Label, "N", main.d.name(col), ecol, xpos, ypos, 40, g, "")
                            ScrollBar = Me.cfgCtrl(New HScrollBar, "S", "", ecol, xpos, ypos, 99, g, _
                                                         (String.Format("Drag to send a value between {0} and {1} to:{2}", main.d.editMin(col), main.d.editMax(col), main.d.name(col))))
                            Me.editObject(ecol) = ScrollBar
                            ScrollBar.Minimum = main.d.editMin(col)
                            ' A WinForms scroll bar can only be dragged up to Maximum -
                            ' LargeChange + 1, so LargeChange is added to let dragging reach
                            ' editMax.
                            ScrollBar.Maximum = main.d.editMax(col) + ScrollBar.LargeChange
                            AddHandler ScrollBar.ValueChanged, AddressOf ChManipulate_Click

                        End If
                        ' The Mode button and the remove button sit in column 145 on every row.
                        xpos = 145
                        Me.cfgCtrl(New Button, "M", "Mode", ecol, xpos, ypos, 55, g, _
                                    "Change between textbox, scrollbar and checkbox modes")
                        Me.cfgCtrl(New Button, "Z", "X", ecol, xpos, ypos, 20, g, _
                                    "Remove this edit panel")

                        ypos = ypos + 23
                    Next
                End If
                '*****************************Triggers sections
                If numTrigger > 0 Then
                    '***trigger panel
                    xpos = 3
                    ' tY was advanced by the Edit group's height, so this group sits directly
                    ' below it.
                    g = Me.cfgCtrl(New GroupBox, "N", "Trigger", ecol, 3, tY, .S3.Width, .dchP, "")
                    ' Each trigger takes two 23 px rows, plus 23 for the caption; two triggers
                    ' give 2*2*23+23 = 115.
                    g.Height = (numTrigger * 2) * 23 + 23
                    ypos = 17
                    For tcol = 0 To numTrigger - 1
                        col = triggerIdx(tcol)
                        Me.cfgCtrl(New Label, "N", main.d.name(triggerIdx(tcol)), tcol, 7, ypos, 40, g, "")
                        xpos = 47
                        'bit trigger section
                        If main.d.triggerMode(col) = 0 Then
                            Me.cfgCtrl(New Label, "B", "Bit", tcol, xpos, ypos, 34, g, "")

                            ' Mask and value are shifted right together until the mask's lowest
                            ' set bit reaches bit 0; v ends as that bit's number and lastSec as
                            ' the value's bit there. For example, mask 8 with value 8 shifts three
                            ' times, giving v = 3 and lastSec = 1 (rising).
                            lastSec = main.d.triggerValue(col)
                            mask = main.d.triggerMask(col)
                            ' A zero mask is shown as bit 0.
                            If mask = 0 Then mask = 1
                            For v = 0 To 31
                                If mask And 1 Then Exit For
                                mask >>= 1
                                lastSec >>= 1
                            Next
                            lastSec = lastSec Mod 2
                            combo = Me.cfgCtrl(New ComboBox, "Y", v, tcol, xpos, ypos, 65, g, _
                                    "Select the bit you wish to trigger on")
                            combo.DropDownStyle = ComboBoxStyle.DropDownList
                            ' Without bit names the list holds bits 0-31, so the list index equals
                            ' v. With names, each item reads "bit name", and the item whose mapped
                            ' bit equals v is selected; none is selected if no name maps to v.
                            If main.d.numBitNames(col) = 0 Then
                                For n = 0 To 31
                                    combo.Items.Add(n)
                                Next
                                combo.SelectedIndex = v
                            Else
                                For n1 = 0 To main.d.numBitNames(col) - 1
                                    combo.Items.Add(CStr(main.d.mapBitNames(col, n1)) + " " + main.d.bitName(col, n1))
                                    If main.d.mapBitNames(col, n1) = v Then
                                        combo.SelectedIndex = n1
                                    End If
                                Next
                            End If
                            AddHandler combo.SelectedValueChanged, AddressOf ChManipulate_Click
                            xpos = 145
                            Me.cfgCtrl(New Button, "P", "Mode", tcol, xpos, ypos, 54, g, _
                                        "Change between bit and mask trigger modes")
                            Me.cfgCtrl(New Button, "O", "X", tcol, xpos, ypos, 20, g, _
                                        "Remove this Trigger")
                            ypos = ypos + 23
                            xpos = 47
                            ' The edge choices look like toggle buttons; Rising is checked when
                            ' the value bit is 1, Falling when it is 0, and neither while the
                            ' frame is not triggered.
                            r = Me.cfgCtrl(New RadioButton, "W", "Rising", tcol, xpos, ypos, 70, g, _
                                            "Set trigger for rising edge")
                            r.Appearance = Appearance.Button
                            r.UseVisualStyleBackColor = True

                            If (main.d.frameTriggered) And (lastSec = 1) Then
                                r.Checked = True
                            End If
                            r = Me.cfgCtrl(New RadioButton, "Q", "Falling", tcol, xpos, ypos, 70, g, _
                                            "Set Trigger for falling edge")
                            r.Appearance = Appearance.Button
                            r.UseVisualStyleBackColor = True
                            If (main.d.frameTriggered) And (lastSec = 0) Then
                                r.Checked = True
                            End If
                            ypos = ypos + 23
                            '********mask trigger section
                        ElseIf main.d.triggerMode(col) = 1 Then
                            Me.cfgCtrl(New Label, "M", "Mask", tcol, xpos, ypos, 54, g, "")
                            ' Mask and value are shown in hexadecimal, the base calcTrigger parses
                            ' them back with.
                            Me.cfgCtrl(New TextBox, "T", Convert.ToString(main.d.triggerMask(col), 16), tcol, xpos, ypos, 45, g, "Type the hexadecimal value of the trigger Mask- 101 for bits 2 and 0")
                            xpos = 145
                            Me.cfgCtrl(New Button, "P", "Mode", tcol, xpos, ypos, 54, g, _
                                        "Change between bit and mask trigger modes")
                            Me.cfgCtrl(New Button, "O", "X", tcol, xpos, ypos, 20, g, _
                                        "Remove this Trigger")
                            ypos = ypos + 23
                            xpos = 47
                            Me.cfgCtrl(New Label, "N", "Value", tcol, xpos, ypos, 54, g, "")
                            Me.cfgCtrl(New TextBox, "V", Convert.ToString(main.d.triggerValue(col), 16), tcol, xpos, ypos, 45, g, "Type the hexadecimal value of the trigger Value- 101 for bits 2 and 0 high")
                            Me.cfgCtrl(New Button, "R", "Set", tcol, xpos, ypos, 50, g, "Click to set this trigger")

                            ypos = ypos + 23
                        Else
                            ' Expression mode (any triggerMode other than 0 and 1) shows
                            ' triggerValue as text, with no send button.
                            Me.cfgCtrl(New Label, "E", "Expression", tcol, xpos, ypos, 60, g, "")
                            Me.cfgCtrl(New TextBox, "T", main.d.triggerValue(col), tcol, xpos, ypos, 50, g, "")
                        End If
                    Next
                End If
                '*********lastly put edit control panel on the end so it does not paint over
                .dchP.Controls.Add(.SPanel7)
                Me.updateUIVals()
            End With
        Catch ex As Exception
            ' A layout error is logged, and the method still goes on below to switch painting back
            ' on.
            Tracer(ex.ToString, 1)

        End Try

        ' This sits outside the Try, so painting is switched back on even after an exception;
        ' Refresh then draws the rebuilt panel in one pass.
        SendMessage(main.mf.dchP.Handle, WM_SETREDRAW, 1, 0)
        main.mf.dchP.Refresh()

        doAct = True
    End Sub

    ''' <summary>
    ''' Shared handler for the generated panel controls. The first character of the sender's name
    ''' picks the command, and the second, read with Val, is the row, so rows are read as a single
    ''' digit 0-9. Commands that change structure (mode toggles, removals, trigger edits) end by
    ''' rebuilding the panels with updateChUI; value sends set o to False and only refresh control
    ''' values.
    ''' </summary>
    Sub ChManipulate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '****handles events from UI elements****
        Dim b As Control
        Dim s As String
        Dim col As Integer
        Dim ac As Integer
        Dim ctrl As Control
        Dim i As Integer
        Dim c As Object
        Dim combo As ComboBox
        Dim o As Boolean = True
        If Me.doAct = False Then Return
        Try
            b = sender
            '***find the number after the command letter---
            '****this is used to indicate which channel is being maniuplated***
            s = b.Name
            ac = Val(s.Chars(1))
            ' Looked up for every command, but used only by edit-row commands; trigger commands go
            ' through triggerIdx(ac) instead.
            col = Me.editIdx(ac)

            Select Case s.Chars(0)
                Case "Z"
                    ' remove treats codes 10-19 as edit rows, so edit row 2 becomes code 12.
                    Me.remove(ac + 10)

                Case "M" 'change edit mode
                    ' Cycles text box (0), then scroll bar (1), then checkbox (2), then back to
                    ' text box.
                    d.editMode(col) = (d.editMode(col) + 1) Mod 3

                Case "O" 'remove trigger
                    '***remove view**'
                    Me.remove(ac + 20)
                Case "P" 'change trigger mode
                    ' Toggles between bit (0) and mask (1) mode; an expression-mode trigger (2)
                    ' goes to 1, since (2+1) Mod 2 = 1.
                    d.triggerMode(triggerIdx(ac)) = (d.triggerMode(triggerIdx(ac)) + 1) Mod 2

                Case "C"
                    '******handels the checkbox used in editing********************
                    If DirectCast(sender, CheckBox).Checked Then
                        d.editValue(col) = 1
                    Else
                        d.editValue(col) = 0
                    End If
                    pio.send(CStr(d.editValue(col)), col)
                    Me.updateUIVals()
                    ' o False keeps the panels as they are; only the control values were
                    ' refreshed.
                    o = False
                Case "S"
                    '******handels scroll bar in edting
                    d.editValue(col) = pio.send(CStr(DirectCast(sender, HScrollBar).Value), col)
                    o = False

                Case "E"
                    '********actual manipulation********************
                    For Each ctrl In b.Parent.Controls
                        s = ctrl.Name
                        If s.Chars(0) = "T" AndAlso Val(s.Chars(1)) = ac Then
                            d.editValue(col) = pio.send(DirectCast(ctrl, TextBox).Text, col)
                        End If
                    Next
                    Me.updateUIVals()
                    o = False

                Case "Q", "W", "Y"
                    '***trigger click***
                    With b.Parent.Controls
                        ' Every bit-mode trigger is recomputed from its Y combo and W button, not
                        ' just the clicked row. An unchecked W means falling.
                        For i = 0 To numTrigger - 1
                            If d.triggerMode(Me.triggerIdx(i)) <> 0 Then Continue For
                            ' IndexOfKey finds controls by Name, so this depends on the "Y"/"W"
                            ' plus row names built in updateChUI. With named bits the item text
                            ' starts with the bit number, which calcTrigger reads with Val; for
                            ' example, "3 name" gives bit 3.
                            combo = .Item(.IndexOfKey("Y" + i.ToString))
                            c = combo.Items(combo.SelectedIndex).ToString
                            Me.calcTrigger(Me.triggerIdx(i), c, _
                                           .Item(.IndexOfKey("W" + i.ToString)), "")
                        Next
                    End With
                    ' Every trigger change is pushed to the frame settings, and the returned
                    ' status is shown.
                    main.mf.SendL.Text = Me.updateFrameVars()
                Case "R"
                    '********************manual send all trigger section*******************
                    With b.Parent.Controls
                        ' Only mask-mode triggers have the T and V boxes.
                        For i = 0 To numTrigger - 1
                            If d.triggerMode(Me.triggerIdx(i)) <> 1 Then Continue For
                            Me.calcTrigger(Me.triggerIdx(i), .Item(.IndexOfKey("T" + i.ToString)).Text, _
                                           .Item(.IndexOfKey("V" + i.ToString)), "")
                        Next
                    End With
                    main.mf.SendL.Text = Me.updateFrameVars()
                ' Labels, text boxes and other passive names, as well as any unknown letter,
                ' return without a rebuild.
                Case "D", "F", "G", "H", "I", "J", "K", "L", "N", "T", "U", "V", "X"
                    Return
                Case Else
                    Return
            End Select
            If o Then updateChUI()
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try

    End Sub

    ''' <summary>
    ''' Stores a trigger for channel dit in the form its triggerMode selects. Bit mode takes v1 as a
    ''' bit number and the edge from v2's Checked state, or from v2t when v2 is Nothing ("True" or
    ''' "1" means rising). Mask mode parses v1 as the mask and v2's text or v2t as the value, both
    ''' hexadecimal. Any other mode stores v1 as an expression.
    ''' </summary>
    Sub calcTrigger(ByVal dit As Integer, ByVal v1 As String, ByVal v2 As Control, ByVal v2t As String)
        '**********calculates trigger value given mask and bit# for mode 1 trigger on DCH
        Dim v As Integer
        Dim a As Long
        Dim b As Long
        ' The frame is marked triggered before any parsing, so this holds even when a parse below
        ' fails.
        d.frameTriggered = True
        If main.d.triggerMode(dit) = 0 Then
            '****bit mode****
            Try
                ' For example, v1 "3" gives mask 8; rising stores value 8 and falling stores 0, so
                ' only that bit is compared.
                v = 1 << Val(v1)
                d.triggerMask(dit) = v
                If v2 IsNot Nothing Then
                    v2t = (DirectCast(v2, RadioButton)).Checked.ToString
                End If
                If (v2t = "True") Or (v2t = "1") Then
                    d.triggerValue(dit) = v
                Else
                    d.triggerValue(dit) = 0
                End If


            Catch
                Tracer("problem", 0)
            End Try
        ElseIf (main.d.triggerMode(dit) = 1) Then
            '****mask mode first box is mask then value****
            Try
                ' Both numbers are parsed before either is stored, so a bad entry leaves the
                ' previous mask and value intact; "F0" and "10" store mask 240 and value 16.
                a = Integer.Parse(v1, Globalization.NumberStyles.HexNumber)
                If v2 IsNot Nothing Then
                    v2t = (DirectCast(v2, TextBox)).Text
                End If
                b = Integer.Parse(v2t, Globalization.NumberStyles.HexNumber)
                d.triggerMask(dit) = a
                d.triggerValue(dit) = b
            Catch
                msg("Illegal Trigger Values, trigger not set")
                Tracer("problem", 0)
            End Try
        Else
            '******expression mode*******
            main.d.triggerValue(dit) = v1
        End If
    End Sub

    ''' <summary>
    ''' Turns a rate in Hz into a divider of 80,000,000 by integer division; for example, 5,000,000
    ''' Hz gives 16. Rates of 20,000,000 or more give 0.
    ''' </summary>
    Function hz2Cnt(ByVal hz)
        '****converts frequency to cnt****
        If hz >= 20000000 Then Return 0
        Return (80000000 \ hz)
    End Function
    ''' <summary>
    ''' Returns the frame channel's trigger value with the mask's lowest set bit flipped. For
    ''' example, value 8 with mask 24 (bits 3 and 4) flips bit 3 and returns 0; a zero mask returns
    ''' 0.
    ''' </summary>
    Function makeTstate1()
        '***finds the second trigger state for a mask trigger***
        Dim v As Integer
        Dim k As Integer
        Dim lastSec As Integer
        Dim mask As Integer
        Try
            lastSec = d.triggerValue(d.frameID)
            mask = d.triggerMask(d.frameID)
            For k = 0 To 31
                If mask And 1 Then
                    v = 1
                    v <<= k
                    Return (d.triggerValue(d.frameID) Xor v)
                End If
                mask >>= 1
                lastSec >>= 1
            Next

        Catch ex As Exception
            Tracer(ex.ToString, 0)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Returns "" when there is no frame channel; otherwise it writes the frame settings through
    ''' pio, starting at d.bufferOffset, and returns a status text.
    ''' </summary>
    Function updateFrameVars()
        '***sends frame config to WXDCHS***
        Dim triggerOn As Integer
        Dim rrt As Integer
        updateFrameVars = "Problem"
        If d.framesize = 0 Then Return ""
        updateFrameVars = "Updated"
        '**set the real frequency if it was clamped***
        rrt = 400 / gr.timeScreen
        If rrt >= 80000000 And d.framesize > 400 Then
            rrt = 80000000
        ElseIf rrt >= 40000000 And d.framesize > 400 Then
            rrt = 40000000
        ElseIf rrt >= 20000000 Then
            rrt = 20000000
        ElseIf rrt >= 10000000 And d.framesize > 400 Then
            rrt = 10000000
        ElseIf rrt >= 5000000 Then
            rrt = 5000000
        End If

        Try
            ' The word at bufferOffset is zeroed and the 255/3 send is issued, twice over with 10
            ' ms pauses, before any new settings are written.
            pio.doSendInt(d.bufferOffset, 0)
            Threading.Thread.Sleep(10)
            pio.doSend(255, 3)
            Threading.Thread.Sleep(10)
            pio.doSendInt(d.bufferOffset, 0)
            Threading.Thread.Sleep(10)
            pio.doSend(255, 3)
            Threading.Thread.Sleep(10)

            If d.frameTriggered Then
                ' Words sit 4 bytes apart from bufferOffset: +4 holds the trigger value, +8 the
                ' second trigger state, +0 the mask and +12 the rate.
                pio.doSendInt(d.bufferOffset + 4, d.triggerValue(d.frameID))
                pio.doSendInt(d.bufferOffset + 8, makeTstate1())
                triggerOn = 0
                ' The 400-point frame also sets bit 29 in the mask word.
                If d.framesize = 400 Then triggerOn = 1 << 29
                ' The mask word is written after the value and the second state.
                pio.doSendInt(d.bufferOffset, triggerOn Or d.triggerMask(d.frameID))
                updateFrameVars = " Trigger+, "
            Else
                updateFrameVars = " Trigger-, "
            End If
            If gr.LSA Then
                ' A 400-point frame is sent a divider from hz2Cnt, a 1600-point frame the rate in
                ' Hz itself; timePframe keeps the seconds per point either way.
                If d.framesize = 400 Then
                    pio.doSendInt(d.bufferOffset + 12, hz2Cnt(rrt))
                Else
                    pio.doSendInt(d.bufferOffset + 12, rrt)
                End If
                d.timePframe = 1 / rrt
            End If

        Catch ex As Exception
            ' Any send failure returns this message instead of the trigger status.
            updateFrameVars = "Did not update Frame Settings, Propeller not connected"
        End Try
        ' Records the screen time these settings were computed for, even when sending failed.
        gr.timeScreenF = gr.timeScreen

        Return updateFrameVars
    End Function

    ''' <summary>
    ''' Loads a WAV file into d.vals. The channel layout comes from the configuration SaveWAV stored
    ''' in the file's summary comments, or from a default built from the file's channel count. Each
    ''' sample is then converted per channel by bytesToNum.
    ''' </summary>
    Sub OpenWAV(ByVal fileName As String)
        Dim i As Integer
        Dim chi As Integer
        Dim tFile As WaveStreamReader = Nothing
        Dim byts() As Byte
        Dim tBytes As Integer
        Dim fs As Integer
        Dim bidx As Integer
        Dim nchan As Integer
        Dim len As Double
        Dim read16 As Boolean
        Dim bc As Integer
        Dim cfg As String
        d.clear()
        Try
            tFile = New WaveStreamReader(fileName)
            len = tFile.Channels * tFile.BitsPerSample / 8
            len = tFile.Length / (tFile.SamplingFrequency * len)
            read16 = (tFile.BitsPerSample = 16)
            nchan = tFile.Channels

            cfg = getCfg(fileName)
            If String.IsNullOrEmpty(cfg) Then
                ' Default layout when no comment is stored, with every channel 4 bytes wide at
                ' offset (i-1)*4. For example, 2 channels at 8000 Hz give Baud=320000, Packet=8,
                ' and entries "1=ch1=0=50=False=False=0;" and "2=ch2=0=50=False=False=4;".
                cfg = String.Format("Title={0};LSA=False;Viewing=0;Editing=0;|Channels={1};Baud={2};Packet={3};EndTime=0;Timescale=1;", _
                                     fileName, nchan, tFile.SamplingFrequency * nchan * 20, nchan * 4)
                For i = 1 To nchan
                    cfg += String.Format("{0}=ch{1}=0=50=False=False={2};", i, i, (i - 1) * 4)
                Next
            End If
            mf.processFileCfg(cfg)

            ' Sample rows per channel from the length; for example, Length 4000 with 2 channels at
            ' 16 bits gives 4000/2*8/16 = 1000.
            tBytes = CInt(tFile.Length / nchan * 8 / tFile.BitsPerSample)
            ' Bytes per row use d.numCh from the configuration just processed; ReDim gives fs+1
            ' elements.
            fs = CInt((d.numCh * tFile.BitsPerSample) / 8)
            ReDim byts(fs)
            bidx = 0
            For i = 0 To tBytes - 1
                tFile.Read(byts, fs)

                bc = 0
                For chi = 0 To (nchan - 1)
                    ' bc walks through the row and bidx through the destination buffer; bytesToNum
                    ' advances both through ByRef.
                    Me.bytesToNum(byts, bc, bidx, chi, read16)
                Next
            Next
            Tracer(String.Format("Read {0}", i), 0)
            ' Graph position is set from the bytes loaded, as bidx / packetLen * 100.
            d.cPacketGraphIdx = bidx / d.packetLen * 100

            d.BIdx = bidx
            tFile.Dispose()

            gr.doGraph = True
        Catch ex As Exception
            Tracer(ex.ToString, 1)
            If tFile IsNot Nothing Then tFile.Dispose()
            msg("Could not read from file " + fileName)
        End Try
    End Sub
    '    '***bytes in-- number out, convert bytes to numbers***
    Private Sub bytesToNum(ByRef b() As Byte, ByRef bc As Integer, ByRef bIdx As Integer, ByVal chNum As Integer, ByVal b16 As Boolean)
        ' Appends one channel's sample from b at bc into d.vals at bIdx, advancing both by
        ' reference. A 16-bit sample fills a 4-byte slot as 0, 0, low, high, or keeps only its
        ' high byte for a byte channel. Any other depth is read as 4 bytes per channel, or as its
        ' first byte for a byte channel. numToBytes reads the same positions back, so saving and
        ' loading match.
        Try

            If b16 Then
                If d.isbyte(chNum) Then
                    d.vals(bIdx) = b(bc + 1)
                    bIdx += 1
                Else
                    d.vals(bIdx) = 0
                    d.vals(bIdx + 1) = 0
                    d.vals(bIdx + 2) = b(bc)
                    d.vals(bIdx + 3) = b(bc + 1)
                    bIdx += 4
                End If
                bc += 2
            Else
                If d.isbyte(chNum) Then
                    d.vals(bIdx) = b(bc)
                    bIdx += 1
                Else
                    d.vals(bIdx) = b(bc)
                    d.vals(bIdx + 1) = b(bc + 1)
                    d.vals(bIdx + 2) = b(bc + 2)
                    d.vals(bIdx + 3) = b(bc + 3)
                    bIdx += 4
                End If
                bc += 4
            End If
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
    End Sub


    ''' <summary>
    ''' Reads a file in savecsv's layout. The header line gives the title (field 1), channel count
    ''' (3), time scale (5) and LSA (7); four lines follow with each channel's name, offset, scale
    ''' and IsDC; after that comes one line per sample, whose first column is skipped. It builds a
    ''' configuration that views every channel in order, passes it to mf.processFileCfg, and stores
    ''' each value as a 4-byte integer in d.vals.
    ''' </summary>
    Sub opencsv(ByVal filename As String)

        '*** read a csv to TXT***
        '**assuming time ctretae current time
        '***laod into buffer
        '***update gui to work with new text
        Dim a() As Byte
        Dim i As Integer
        Dim ch As Integer
        Dim numCh As Integer
        Dim bidx As Integer
        Dim sr As StreamReader = Nothing 'File to read the data
        a = New Byte(4) {}
        Dim p() As String 'array to hold the pieces of the string that was read
        Dim b As System.Text.StringBuilder
        Dim chb() As System.Text.StringBuilder
        d.clear()

        Try
            sr = New StreamReader(filename)

            p = Split(sr.ReadLine, ",")
            numCh = CInt(Val(p(3)))
            b = New System.Text.StringBuilder
            b.AppendFormat("Title={0};LSA={1};Viewing={2};Editing=0", p(1), p(7), numCh)
            ReDim chb(numCh)
            For ch = 0 To numCh - 1
                b.AppendFormat(";{0}={1}", ch, ch)
                ' Str puts a leading space before non-negative numbers, so each entry begins ";
                ' 0".
                chb(ch) = New System.Text.StringBuilder(";" + Str(ch))
            Next
            b.AppendFormat(";|Channels={0};Baud={1};Packet={2};EndTime={3};Timescale={4}", _
                           numCh, d.baud, numCh * 4, 0, p(5))
            For i = 1 To 4
                p = Split(sr.ReadLine, ",")
                For ch = 0 To numCh - 1
                    chb(ch).Append("=" + p(ch + 1))
                Next
            Next

            For ch = 0 To numCh - 1
                ' Each channel entry ends up as "; 0=name=offset=scale=isDC=False= 0", the last
                ' field being its byte offset ch*4.
                chb(ch).Append("=False=" + Str(ch * 4))
                b.Append(chb(ch))
            Next
            mf.processFileCfg(b.ToString)

            ''***data for each channel in text is seperated using ";"
            bidx = 0
            ''*******read the data*****
            While Not sr.EndOfStream
                p = Split(sr.ReadLine, ",")
                For ch = 0 To numCh - 1
                    ' Values are converted with Val and then CInt (rounded) and copied as 4 bytes
                    ' in BitConverter's byte order; for example, the line "7,10,-2" puts 10 at
                    ' bidx and -2 at bidx+4.
                    a = BitConverter.GetBytes(CInt(Val(p(ch + 1))))
                    Array.ConstrainedCopy(a, 0, d.vals, bidx, 4)
                    bidx += 4
                Next
            End While
            d.cPacketGraphIdx = bidx / d.packetLen * d.cConv
            d.BIdx = bidx
            sr.Dispose()
            gr.doGraph = True
            Return
        Catch ex As Exception
            Tracer(ex.ToString, 1)

            If sr IsNot Nothing Then sr.Dispose()
            msg("Could not read from file " + filename)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the viewed traces in the layout opencsv reads: a header line, four lines of per-trace
    ''' settings, then one line per screen point from index gr.forxn down to 0, each line starting
    ''' with its index.
    ''' </summary>
    Sub savecsv(ByVal fileName As String)
        '***writes the UI data in CSV form"
        '**assuming time ctretae current time
        '***laod into buffer
        '***update gui to work with new text
        Dim sw As StreamWriter = Nothing ' Used for writing to the file
        Dim ch As Integer
        Dim ch2 As Integer
        Dim data As System.Text.StringBuilder()
        Dim m As Integer
        Try

            sw = New StreamWriter(fileName)
            data = New System.Text.StringBuilder(6) {}

            main.d.initLoop()
            '*****line 0 is filetype, numcannel, title, total time

            data(0) = New System.Text.StringBuilder(String.Format("Title,{0},Channels,{1},Time,{2},LSA,{3}", _
                                        main.gr.title, main.dch.numView, main.gr.timeScreen, main.gr.LSA))

            '***other 4 lines are Name, offset, scale and iscd
            data(1) = New System.Text.StringBuilder("Name")
            data(2) = New System.Text.StringBuilder("Offset")
            data(3) = New System.Text.StringBuilder("Scale")
            data(4) = New System.Text.StringBuilder("IsDC")

            '****additional lines for channel number and data for each ****
            For ch2 = 0 To main.dch.numView - 1
                ' Settings follow viewIdx order, which is the same order as the forx columns
                ' written below.
                ch = main.dch.viewIdx(ch2)
                data(1).Append("," + main.d.name(ch))
                data(2).Append("," + CStr(main.d.cntOffset(ch)))
                data(3).Append("," + CStr(main.d.cntPfull(ch)))
                data(4).Append("," + CStr(main.d.acMode(ch)))
            Next

            For ch = 0 To 4
                sw.WriteLine(data(ch))
            Next
            '****got through all loop values, oldest first: forx holds the newest at 0****
            For m = main.gr.forxn To 0 Step -1
                data(0) = New System.Text.StringBuilder(Str(m)) 'start off with line # then each data point
                For ch2 = 0 To main.dch.numView - 1
                    ' ch is an Integer, so each point is rounded when it is stored here.
                    ch = main.gr.forx(ch2, m) 'value at that point
                    data(0).Append("," + CStr(ch))
                Next
                sw.WriteLine(data(0))
            Next

            sw.Close()

        Catch ex As Exception
            If sw IsNot Nothing Then sw.Dispose()
            msg("Could not write to file " + fileName)
            Tracer(fileName + ex.ToString, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Writes every sample position as one row across all d.numCh channels at 1/timePsample Hz. It
    ''' then stores getP's view/edit list in the file's summary comments, where OpenWAV's getCfg
    ''' looks for it.
    ''' </summary>
    Sub SaveWAV(ByVal fileName As String)

        '**********writes .wav file**************
        Dim tFile As WaveStreamWriter = Nothing
        Dim si As Integer
        Dim chi As Integer
        ' 1001 bytes per row, enough for 500 channels at 16 bits.
        Dim byts(1000) As Byte
        Dim bc As Integer
        Dim bidx As Integer
        Dim scnt As Integer
        ' save16 is never changed, so the file is written with 16-bit samples.
        Dim save16 As Boolean = True
        Dim continueSamp As Boolean = False
        Try
            If save16 Then
                tFile = New WaveStreamWriter(fileName, 1 / d.timePsample, d.numCh, 16)
            Else
                tFile = New WaveStreamWriter(fileName, 1 / d.timePsample, d.numCh, 32)
            End If
            d.cPacketInc = d.cConv
            ' getBidx steps before it reads: after a wrap the oldest packet follows the newest,
            ' before one it is packet 0.
            d.cPacketIdx = If(d.wrapped, d.cPacketGraphIdx, d.cPacketMax - d.cConv)

            scnt = d.numSamples()


            For si = 0 To scnt - 1
                ' bidx is the start of the packet in d.vals; numToBytes adds each channel's
                ' bOffset to it.
                bidx = d.getBidx
                bc = 0
                For chi = 0 To d.numCh - 1
                    If d.isframe(chi) Then
                        If si < d.framesize Then
                            ' numToBytes adds bOffset(chi), so subtracting it here leaves frame
                            ' point si at byte si*4 of fastBuffer; the 16-bit case then takes
                            ' bytes si*4+2 and si*4+3.
                            bc = numToBytes(d.fastBuffer, si * 4 - d.bOffset(chi), chi, byts, bc, save16)
                        Else
                            ' Past the frame the channel is 0, as fillArray plots it, so every
                            ' row keeps all numCh channels.
                            Array.Clear(byts, bc, If(save16, 2, 4))
                            bc += If(save16, 2, 4)
                        End If
                    Else
                        bc = numToBytes(d.vals, bidx, chi, byts, bc, save16)
                    End If
                Next
                tFile.Write(byts, bc)
            Next
            Tracer(String.Format("Wrote {0}", si), 0)
            setCfg(fileName, mf.getP)
            tFile.Dispose()
            Return

        Catch ex As Exception
            If tFile IsNot Nothing Then tFile.Dispose()
            msg("Could not write to file " + fileName)
            Tracer(fileName + ex.ToString, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Copies one channel's value from ba (at bIdx plus the channel's bOffset) into the row buffer
    ''' b at bc, and returns bc advanced by 2 or 4. 16-bit output takes bytes 2 and 3 of a 4-byte
    ''' value, or puts a byte channel in the high byte (its value times 256). 32-bit output copies
    ''' all four bytes, or zero-extends a byte.
    ''' </summary>
    Private Function numToBytes(ByVal ba() As Byte, ByVal bIdx As Integer, ByVal chNum As Integer, ByRef b() As Byte, ByVal bc As Integer, ByVal save16 As Boolean)
        Try
            Dim os = d.bOffset(chNum) 'byte offset for channel
            If save16 Then
                If d.isbyte(chNum) Then
                    b(bc) = 0
                    b(bc + 1) = ba(bIdx + os)
                Else
                    b(bc) = ba(bIdx + os + 2)
                    b(bc + 1) = ba(bIdx + os + 3)
                End If
                bc += 2
            Else
                If d.isbyte(chNum) Then
                    b(bc) = ba(bIdx + os)
                    b(bc + 1) = 0
                    b(bc + 2) = 0
                    b(bc + 3) = 0
                Else
                    b(bc) = ba(bIdx + os)
                    b(bc + 1) = ba(bIdx + os + 1)
                    b(bc + 2) = ba(bIdx + os + 2)
                    b(bc + 3) = ba(bIdx + os + 3)
                End If
                bc += 4
            End If
        Catch ex As Exception
            Tracer(ex.ToString, 1) 'problem writing bytes
        End Try
        Return bc
    End Function
    ''' <summary>
    ''' Opens the file read-only and returns its summary Comments property; any failure gives "",
    ''' which OpenWAV treats as no stored configuration.
    ''' </summary>
    Private Function getCfg(ByVal fname As String)
        Dim dso As DSOFile.OleDocumentPropertiesClass
        Dim props As DSOFile.SummaryProperties
        Dim s As String
        Try
            dso = New DSOFile.OleDocumentPropertiesClass
            dso.Open(fname, True, DSOFile.dsoFileOpenOptions.dsoOptionUseMBCStringsForNewSets)
            props = dso.SummaryProperties
            s = props.Comments
            dso.Close(False)
        Catch ex As Exception
            Tracer(ex.ToString, 1)
            s = ""
        End Try
        Return s
    End Function
    ''' <summary>
    ''' Opens the file for writing and replaces its summary Comments with str; failures are only
    ''' logged.
    ''' </summary>
    Private Sub setCfg(ByVal fname As String, ByVal str As String)
        Dim dso As DSOFile.OleDocumentPropertiesClass
        Dim props As DSOFile.SummaryProperties
        Try
            dso = New DSOFile.OleDocumentPropertiesClass
            dso.Open(fname, False, DSOFile.dsoFileOpenOptions.dsoOptionUseMBCStringsForNewSets)
            props = dso.SummaryProperties
            props.Comments = str
            dso.Save()
            dso.Close(False)
        Catch ex As Exception
            Tracer(str + ex.ToString, 1)
        End Try
    End Sub


    ''' <summary>
    ''' Reads '.'-separated values that follow the command character at vStr(m), accepting only
    ''' digits and '-', or any character when Toend. It returns them as a string array (empty when
    ''' there are none) and leaves m on the last character used, so the caller's b += 1 resumes
    ''' after them. For example, "#0.10" with m at '#' gives {"0","10"} and m = 4.
    ''' </summary>
    Function processVals(ByRef m As Integer, ByRef vStr As String, Optional ByVal Toend As Boolean = False) As Object
        '***goes through string and extracts values, puts them into array*******
        Dim vals(32) As String
        Dim ei As Integer
        Dim c() As String
        m += 1 ' move 1 past '0'
        Dim st As Integer = m
        While m < Len(vStr)
            If vStr.Chars(m) = "." Then  'got a value
                vals(ei) = vStr.Substring(st, m - st)
                m += 1 'new start will be after '.'
                st = m
                ei += 1 'increase position in vals
            ElseIf Toend Or (((vStr.Chars(m) >= "0") And (vStr.Chars(m) <= "9")) Or (vStr.Chars(m) = "-")) Then
                '*** if any charactrs- auto escape- treat like valid number until the end
                m += 1 ' stop at unknow caracter
            Else
                Exit While
            End If
        End While
        If m > st Then
            vals(ei) = vStr.Substring(st, m - st)
        Else
            ' When nothing follows the last separator, ei steps back, so a trailing '.' adds no
            ' empty value; no values at all gives ei = -1 and an empty array.
            ei -= 1
        End If
        ReDim c(ei) ' resize to the exact size
        For st = 0 To ei
            c(st) = vals(st)
        Next
        ' Back onto the last character consumed.
        m -= 1
        Return c
    End Function
    ''' <summary>
    ''' Applies a configuration string unless it equals the one already applied (d.cfgStr),
    ''' returning Nothing on success or an error text. The string is either just the channel list or
    ''' four ':'-separated parts: title, time scale, lsa/dso and channel list. Channels are
    ''' separated by ','. Each is a name followed by command characters: % byte-wide, / bit names, +
    ''' view, = ! # edit as text box, checkbox or scroll bar, @ trigger, and * or ^ the 400- or
    ''' 1600-point frame, which may only be the last channel.
    ''' </summary>
    Function ProcessCfg(ByRef tcfgStr As String, ByVal s As Status) As Object
        '***configuration is changing if it is, strip out the options, then process the particular channels****
        If (d.cfgStr = tcfgStr) Then
            Return Nothing
        End If
        gr.atNow = True
        gr.showV = gr.w
        Dim tmp As String
        Dim b As Integer
        Dim c As Object
        Dim i As Integer
        Dim e As Object
        Dim pv() As String
        Dim sb As System.Text.StringBuilder
        '****process options
        Dim a = Split(tcfgStr, ":")
        Dim bc As Integer
        s.addL(ControlChars.CrLf + "Processing Configuration String:", 0)
        s.addL(" " + tcfgStr, 0)
        If UBound(a) = 3 Then
            mf.TitleT.Text = a(0)
            s.addL(" Title to:" + a(0), 0)
            If mf.setTimeScale(a(1)) Then

                s.addL(" Timescale to:" + a(1), 0)
            Else
                Return ("timescale:" + a(1))
            End If
            If a(2).tolower = "lsa" Then
                s.addL(" Mode to LSA", 0)
                mf.LSAB.Checked = True
            ElseIf a(2).tolower = "dso" Then
                s.addL(" Mode to DSO", 0)
                mf.DSOB.Checked = True
            Else
                Return ("lsa/dso mode:" + a(2))
            End If
            tmp = a(3)
        ElseIf UBound(a) = 0 Then
            mf.TitleT.Text = ""
            mf.setTimeScale("1ms/div")
            mf.DSOB.Checked = False
            tmp = tcfgStr
        Else
            Return (" You may only use 0 or 3 ':'- Please correct")
        End If
        Dim parms, n, m As Object
        '***start working on the channels***
        Try
            parms = Split(tmp, ",")
            n = UBound(parms) + 1
            ' Counts and frame state are reset before parsing, so the add methods below append to
            ' empty lists.
            d.baud = pio.baud
            d.changeNumCh(n)
            numView = 0
            numEdit = 0
            numTrigger = 0
            bc = 0
            d.framesize = 0
            d.frameTriggered = False
            If n > 0 Then
                ' m marks the last character that is not part of a command, and the name ends
                ' there; for example, a first channel "speed+=5" gets the name "speed".
                m = 0
                '***go through each channel***
                For i = 0 To n - 1
                    s.add(" " + parms(i) + "=", 0)
                    Try
                        b = 0
                        '***go through each parameter for this channel
                        While b < Len(parms(i))
                            c = parms(i)(b) 'channel type
                            If c = "%" Then
                                '*****BYTE*****
                                d.isbyte(i) = True
                                If debugm Then s.add("BYTE ", 0)
                            ElseIf c = "/" Then
                                '******Name the Bits******
                                d.addBitName(i, processVals(b, parms(i), True))
                                ' With Toend, the bit names take everything up to the end of the
                                ' channel, so they must be its last command.
                                If debugm Then s.add("Named Bits ", 0)
                            ElseIf c = "+" Then
                                '****VIEW****
                                addView(i)
                                If debugm Then s.add("VIEW ", 0)
                            ElseIf (c = "!") Or (c = "=") Then
                                '****EDIT****
                                If debugm Then s.add("EDIT ", 0)
                                ' '=' gives a text box and '!' a checkbox. A single value becomes
                                ' the start value with setVal -1, so syncVars sends it; otherwise
                                ' setVal is 0 and syncVars takes the last received value.
                                addEdit(i, parms(i)(b))
                                pv = processVals(b, parms(i))
                                If UBound(pv) = 0 Then
                                    d.editValue(i) = Val(pv(0))
                                    d.setVal(i) = -1
                                Else
                                    d.setVal(i) = 0
                                End If
                            ElseIf c = "#" Then
                                '*****SCROLL BAR******
                                If debugm Then s.add("EDIT ", 0)
                                addEdit(i, "#")
                                pv = processVals(b, parms(i))
                                ' Scroll forms: one value is the start value in range 0-100; two
                                ' are min and max, with the start at min and nothing sent by
                                ' syncVars; three are start, min and max; anything else defaults
                                ' to 0 in 0-100. For example, "#5.0.10" starts at 5 in range 0-10.
                                If UBound(pv) = 0 Then
                                    d.editValue(i) = Val(pv(0))
                                    d.setVal(i) = -1
                                    d.editMin(i) = 0
                                    d.editMax(i) = 100
                                ElseIf UBound(pv) = 1 Then
                                    d.setVal(i) = 0
                                    d.editValue(i) = Val(pv(0))
                                    d.editMin(i) = Val(pv(0))
                                    d.editMax(i) = Val(pv(1))
                                ElseIf UBound(pv) = 2 Then
                                    d.setVal(i) = -1
                                    d.editValue(i) = Val(pv(0))
                                    d.editMin(i) = Val(pv(1))
                                    d.editMax(i) = Val(pv(2))
                                Else
                                    d.setVal(i) = 0
                                    d.editValue(i) = 0
                                    d.editMin(i) = 0
                                    d.editMax(i) = 100
                                End If
                            ElseIf c = "@" Then
                                If debugm Then s.add("TRIG ", 0)
                                addTrigger(i)
                                pv = processVals(b, parms(i))
                                ' "@mode.a.b" sets triggerMode and hands a and b to calcTrigger:
                                ' "@0.3.1" is a rising trigger on bit 3, and "@1.F0.10" is mask
                                ' F0, value 10 in hex. Any other form gives a falling trigger on
                                ' bit 0.
                                If UBound(pv) = 2 Then
                                    d.triggerMode(i) = Val(pv(0))
                                    calcTrigger(i, pv(1), Nothing, pv(2))
                                Else
                                    d.triggerMode(i) = 0
                                    calcTrigger(i, 0, Nothing, 0)
                                End If
                            ElseIf c = "*" Then
                                '****SINGLE FRAME*****
                                If debugm Then s.add("SFRAME ", 0)
                                If (d.framesize > 0) Or (i < n - 1) Then
                                    e = "Only one frame allowed and it must be the last Channel"
                                    Return e
                                Else
                                    d.isframe(i) = True
                                    d.frameID = i
                                    d.framesize = 400
                                    ' The frame's words start at this channel's byte offset;
                                    ' updateFrameVars writes at bufferOffset, and SaveWAV reads
                                    ' the frame from fastBuffer instead of d.vals.
                                    d.bufferOffset = bc
                                    d.base(i) = 2
                                End If
                            ElseIf c = "^" Then
                                '****LFRAME*****
                                If debugm Then s.add("LFRAME ", 0)
                                If (d.framesize > 0) Or (i < n - 1) Then
                                    e = "Only one frame allowed and it must be the last Channel"
                                    Return e
                                Else
                                    d.frameID = i
                                    d.isframe(i) = True
                                    d.framesize = 1600
                                    d.bufferOffset = bc
                                    d.base(i) = 2
                                End If
                            Else
                                m = b
                            End If
                            b += 1
                        End While
                        If debugm Then
                            s.addL(".", 0) 'done with this channel
                        End If
                        d.bOffset(i) = bc
                        ' Byte-wide channels take 1 byte of the packet and all others take 4; for
                        ' example, "a+,b%+,c+" gives offsets 0, 4 and 5 and a 9-byte packet.
                        If d.isbyte(i) Then bc += 1 Else bc += 4 'set byte offset for the channel
                        d.name(i) = parms(i).substring(0, m + 1)
                    Catch ex As Exception
                        e = "Problem with channel" + parms(i) + ex.ToString
                        Return e
                    End Try
                Next
            End If
        Catch ex As Exception
            e = "General Variable Problem" + ex.ToString
            Return e
        End Try
        sb = New System.Text.StringBuilder("ui cfg- Viewing:")
        For i = 0 To numView - 1
            sb.Append(d.name(viewIdx(i)) + ", ")
        Next
        sb.Append("Editing:")
        For i = 0 To numEdit - 1
            sb.Append(String.Format("{0}-Mode{1}={2}, ", d.name(editIdx(i)), d.editMode(editIdx(i)), d.editValue(editIdx(i))))
        Next
        sb.Append("Triggering:")
        For i = 0 To numTrigger - 1
            sb.Append(d.name(triggerIdx(i)) + " ")
        Next
        ' bc now holds the total packet size.
        d.changePacketSize(bc)

        Tracer(sb.ToString, 0)
        Try
        Catch ex As Exception
            Tracer(tmp + ex.ToString, 1)
            main.mf.CstatusL.Text = String.Format("Problems with config")
        End Try
        ' Stored only on success, so a string that failed is applied again next time.
        d.cfgStr = tcfgStr

        Return Nothing
    End Function


    ''' <summary>
    ''' Handles one stored part, whose fields are a(0) and a(1), at position i of a view/edit list.
    ''' Parts 0-3 set title, LSA, numView and numEdit; the next numView parts are view indices and
    ''' the rest are edit indices. For example, with 2 views, parts 4 and 5 fill viewIdx(0) and
    ''' viewIdx(1), and part 6 fills editIdx(0). An empty a(0) ends the list and clears d.cfgStr, so
    ''' the next ProcessCfg is not skipped.
    ''' </summary>
    Public Sub processFileCfg(ByVal a() As String, ByVal i As Integer)
        '*****break it up based on "," gives each part (seperate channels) extra view and edit information*******
        Try

            If a(0) <> "" Then
                Dim s As Integer = i - 4 - Me.numView
                Select Case i 'process general part of config
                    Case 0
                        gr.title = a(1)
                    Case 1
                        main.mf.LSAB.Checked = (a(1) = "True")
                    Case 2
                        numView = Val(a(1))
                    Case 3
                        numEdit = Val(a(1))
                    Case Else
                        '***processes the view and edit information after general channel config
                        If s >= 0 Then
                            editIdx(s) = Val(a(1))
                            Tracer(String.Format("editidx{0}={1}", s, a(1)), 0)
                        Else
                            viewIdx(i - 4) = Val(a(1))
                            Tracer(String.Format("viewidx{0}={1}", i - 4, a(1)), 0)
                        End If

                End Select
            Else
                Tracer(String.Format("dch read in {0} view, {1} edit", numView, numEdit), 0)
                d.cfgStr = ""
                gr.doTxtTop()
            End If

        Catch ex As Exception
            Tracer(Join(a, ",") + ex.ToString, 1)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the list processFileCfg reads back: Title, LSA, Viewing and Editing first (format
    ''' index {3} puts LSA second), then "n=channel;" for each view and each edit. The StringBuilder
    ''' itself is returned.
    ''' </summary>
    Function getP() As Object
        Dim b As New System.Text.StringBuilder
        Dim i As Integer
        b.AppendFormat("Title={0};LSA={3};Viewing={1};Editing={2};", gr.title, numView, numEdit, gr.LSA)
        For i = 0 To numView - 1
            b.AppendFormat("{0}={1};", i, viewIdx(i))
        Next
        For i = 0 To numEdit - 1
            b.AppendFormat("{0}={1};", i, editIdx(i))
        Next
        Return b
    End Function

    ''' <summary>
    ''' Called with mb False to pick a trace near (mx, my), and with mb True while dragging. Returns
    ''' 0 for no hit or off screen, 1 when a trace is picked, and 2 after a drag step. i counts
    ''' points back from the right edge gr.rt, the same index gr.forx uses.
    ''' </summary>
    Function mouseOnTrace(ByVal mx As Integer, ByVal my As Integer, ByVal mb As Boolean, ByVal h As Integer, ByVal tVal As Integer)
        '***see if mouse is over a trace, if so move up and down***
        Dim j As Integer
        Dim y As Single
        Dim yaxistmp As Single
        Dim i As Integer
        Dim ch As Integer
        Try
            i = gr.rt - mx
            If (i > gr.rt) Or (i < 0) Then 'make sure on screen
                Return 0
            End If
            If mb = False Then 'find which trace first
                dragTraceCh = -1
                dragXStart = mx
                dragVStart = tVal
                dragTraceStart = my
                For j = 0 To numView - 1
                    ch = viewIdx(j)
                    ' Digital traces sit at cntOffset pixels, so the mouse is compared with it
                    ' directly. Analog points are mapped to the screen; for example, top 10,
                    ' offset 500, point 400, h 300 and cntPfull 1000 give 10 + 100*0.3 = 40.
                    If d.baseidx((d.base(ch))) = 2 Then
                        If Math.Abs(d.cntOffset(ch) - my) < 20 Then
                            dragTraceCh = j
                            Return 1
                        End If
                    Else
                        yaxistmp = gr.forx(j, i) 'finds point where trace i
                        y = gr.top + (d.cntOffset(ch) - yaxistmp) * (h / d.cntPfull(ch))
                        If (Math.Abs(y - my) < 20) Then
                            dragTraceCh = j
                            Return 1
                        End If
                    End If
                Next
                Return 0
            Else
                ' Scrolling uses the total horizontal move since the press, whereas the trace
                ' offset uses the move since the last step, which is why dragTraceStart is updated
                ' each time.
                d.moveScroll(mx - dragXStart, dragVStart)
                ' Traces are not moved vertically in LSA mode.
                If (dragTraceCh > -1) And (gr.LSA = False) Then
                    changeTraceOffset(dragTraceCh, (my - dragTraceStart))
                    dragTraceStart = my
                    Return 2
                Else
                    Return 2
                End If
            End If
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Multiplies view row ch's full-scale count by scale, rounds it with niceScale and recentres
    ''' the trace in slot ch of numView. For example, row 0 of 2 with cntPfull 1000 and avg 0 gets
    ''' offset 250. doStats runs first so that avg is current.
    ''' </summary>
    Sub changeTraceScale(ByVal ch As Integer, ByVal scale As Single)
        'scales the trace viewed
        Dim di As Integer
        Try
            gr.doStats()
            di = viewIdx(ch)
            d.cntPfull(di) = niceScale(d.cntPfull(di) * scale)
            d.cntOffset(di) = d.avg(di) + ((d.cntPfull(di) * (ch * 2 + 1) / (2 * Me.numView)))
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Gives a trace's vertical position as a fraction, so that changeTraceOffset can compare
    ''' adjacent rows.
    ''' </summary>
    Function getY(ByVal di)
        '***returs y screen position for a channel for final graph***
        If d.baseidx((d.base(di))) = 2 Then 'if graphing as a digital dtrace need a different function
            Return (d.cntOffset(di) / gr.h) 'so if offsrt- 0 will be at bottom and offset=gr.h will be at 0
        Else
            Return ((d.cntOffset(di) - d.avg(di)) / d.cntPfull(di))
        End If

    End Function
    ''' <summary>
    ''' Digital traces move by pixels; analog ones convert pixels to counts as offset*cntPfull/h, so
    ''' 10 px with cntPfull 2000 and h 400 is 50 counts. If the trace has passed a neighbour in getY
    ''' order, it swaps rows with it, and dragTraceCh follows so the drag keeps the same trace.
    ''' </summary>
    Sub changeTraceOffset(ByVal ch As Integer, ByVal offset As Double)
        'asuming that a trace has been selected and offset will be added to offset, then see if the trace changed relitive to the other traces
        'and if needed move the tace to a new position
        Dim di As Integer ' data point
        Dim y As Single
        Try
            di = viewIdx(ch)
            If d.baseidx((d.base(di))) = 2 Then 'if 2 then graphs as a digital value
                d.cntOffset(di) += offset

            Else
                d.cntOffset(di) += (offset * 1000 * d.cntPfull(di) / gr.h) / 1000
            End If
            y = getY(di)
            If (ch > 0) AndAlso (y < getY(viewIdx(ch - 1))) Then
                Me.move(ch, ch - 1)
                dragTraceCh -= 1
            End If
            If (ch < Me.numView - 1) AndAlso (y > getY(viewIdx(ch + 1))) Then
                Me.move(ch, ch + 1)
                dragTraceCh += 1
            End If
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Swaps two view rows; newRow -1 wraps to the last row and numView wraps to row 0, so moving
    ''' past either end swaps with the other end.
    ''' </summary>
    Sub move(ByVal row As Integer, ByVal newRow As Integer)
        '***change the order in which views are added
        Dim a
        If newRow < 0 Then newRow = Me.numView - 1
        If newRow >= Me.numView Then newRow = 0
        a = viewIdx(row)
        viewIdx(row) = viewIdx(newRow)
        viewIdx(newRow) = a
    End Sub
    ''' <summary>
    ''' Rounds a full-scale count to 1, 2, 5 or 10 times the power of ten given by its integer digit
    ''' count, with 50 as the floor: 730 becomes 1000, 420 becomes 500, 250 becomes 200 and 100
    ''' stays 100.
    ''' </summary>
    Function niceScale(ByVal r As Single)
        Dim a As Single
        If r < 50 Then Return 50
        a = 10 ^ (Len(Math.Floor(r).ToString) - 1)
        If r > 5 * a Then
            r = 10 * a
        ElseIf r > 3 * a Then
            r = 5 * a
        ElseIf r > 1 * a Then
            r = 2 * a
        Else
            r = a
        End If
        Return r
    End Function
    ''' <summary>
    ''' For analog traces the full scale becomes niceScale(range * 2 * numView) and the offset
    ''' centres trace i in slot i; for example, range 100 with 2 views gives niceScale(400) = 500.
    ''' </summary>
    Sub doPrettify()
        '***changes the scale so that each channel will not overlap and will fill the screen area, 
        '***shifts the offset and appropriately so that the trace will be center at the right place in ideal scenario
        Dim i As Integer
        Dim di As Integer
        Dim min As Double
        Dim max As Double
        Dim avg As Double
        gr.doStats()
        For i = 0 To numView - 1
            di = viewIdx(i)
            If d.baseidx((d.base(di))) <> 2 Then
                With d
                    min = .min(di) 'find slope and inercept to use y=b+m*x
                    max = .max(di)
                    avg = .avg(di)
                    ' AC traces include 0 in their range and use half the average.
                    If .acMode(di) = True Then
                        If max < 0 Then max = 0
                        If min > 0 Then min = 0
                        avg /= 2
                    End If
                    Try
                        .cntPfull(di) = niceScale((max - min) * (2 * numView))
                        .cntOffset(di) = avg + (.cntPfull(di) * (i * 2 + 1) / (2 * numView))
                    Catch ex As Exception
                        Tracer(ex.ToString, 1)
                        .cntPfull(di) = 100000
                        .cntOffset(di) = 0
                    End Try
                End With
            Else
                ' Digital traces are spread by pixels at the slot centre times 1.1*h; for example,
                ' row 1 of 2 with h 400 gives 0.75*1.1*400 = 330.
                d.cntOffset(di) = ((i * 2 + 1) / (2 * dch.numView)) * 1.1 * gr.h
            End If
        Next
        mf.Pic.Refresh()
    End Sub

    ''' <summary>
    ''' row is a code: below 10 it is a view row, 10-19 edit row row-10, and 20-29 trigger row
    ''' row-20. The entries after the removed one shift up one place.
    ''' </summary>
    Sub remove(ByVal row As Integer)
        Dim i As Integer
        Try
            If row < 10 Then
                numView -= 1
                'make sure that the row numbers are correct'
                gr.doTxtTop()
                For i = row To numView
                    viewIdx(i) = viewIdx(i + 1)
                Next
                ' The remaining traces are rescaled by 1, which only recentres them in the new
                ' number of slots.
                For i = 0 To numView - 1
                    changeTraceScale(i, 1)
                Next
            ElseIf row < 20 Then
                numEdit -= 1
                row = row - 10 'starting point (should probably do a number to letter)
                '***remove view**' deleting edit row
                For i = row To (numEdit)
                    editIdx(i) = editIdx(i + 1)
                Next
            ElseIf row < 30 Then
                ' Removing the frame channel's trigger untriggers the frame, and the frame
                ' settings are then resent.
                If (triggerIdx((row - 20)) = d.frameID) Then d.frameTriggered = False
                numTrigger -= 1
                row = row - 20
                '***remove view**' deleting trigger row
                For i = row To (numTrigger)
                    triggerIdx(i) = triggerIdx(i + 1)
                Next
                mf.SendL.Text = Me.updateFrameVars()
            End If
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
    End Sub
    ''' <summary>
    ''' In LSA mode the channel is put at row 0: if it is already viewed it swaps with row 0,
    ''' otherwise all rows shift down one. Outside LSA mode it is appended, and a duplicate returns
    ''' False. Every other path returns True, including after a logged error.
    ''' </summary>
    Function addView(ByVal tidx As Integer)
        '*****add a view to list of views
        'returns true if added sucessfully
        Dim a As Integer 'new position
        Dim i As Integer
        Try
            If mf.LSAB.Checked Then
                If numView = 0 Then
                    numView = 1
                Else
                    For i = 0 To numView - 1
                        If viewIdx(i) = tidx Then
                            Me.move(0, i)
                            Return (True)
                        End If
                    Next
                    For a = numView - 1 To 0 Step -1
                        viewIdx(a + 1) = viewIdx(a)
                    Next
                    numView += 1

                End If
                viewIdx(0) = tidx
            Else
                'not LSA mode... just add to end, no moves
                For i = 0 To numView - 1
                    If viewIdx(i) = tidx Then Return (False) 'already in use
                Next
                viewIdx(numView) = tidx
                numView += 1
            End If
            gr.doTxtTop()
        Catch ex As Exception
            Tracer(ex.ToString, 1)
            mf.CstatusL.Text = String.Format("Could not add view")
        End Try
        Return (True)
    End Function


    ''' <summary>
    ''' Appends a trigger row for channel tidx; returns False if that channel already has one, True
    ''' otherwise.
    ''' </summary>
    Function addTrigger(ByVal tidx As Integer, Optional ByVal cVal As String = "")
        '*****Add a Trigger to list of triggers that can be set
        'returns true if added sucessfully
        Dim i As Integer
        Try
            For i = 0 To numTrigger - 1
                If triggerIdx(i) = tidx Then Return (False) 'already in use
            Next
            triggerIdx(numTrigger) = tidx
            numTrigger += 1
        Catch ex As Exception
            Tracer(ex.ToString, 1)
            mf.CstatusL.Text = String.Format("Could not add trigger")
        End Try

        Return (True)
    End Function


    ''' <summary>
    ''' Appends an edit row for channel tidx unless it already has one, in which case it returns
    ''' False. '=' sets editMode 0 (text box), '#' sets 1 (scroll bar) and '!' sets 2 (checkbox);
    ''' other characters leave editMode as it was. Returns Nothing when the row is added.
    ''' </summary>
    Function addEdit(ByVal tidx As Integer, Optional ByVal mode As Char = Nothing, Optional ByVal cVal As Integer = 0)
        '*****Add an edit to list of edits that can be set
        Dim i As Integer
        For i = 0 To (numEdit - 1)
            If editIdx(i) = tidx Then Return (False) 'already in use
        Next
        Try

            editIdx(numEdit) = tidx

            If mode > "" Then
                Select Case mode
                    Case "="c
                        d.editMode(tidx) = 0
                    Case "#"c
                        d.editMode(tidx) = 1
                    Case "!"c
                        d.editMode(tidx) = 2
                End Select
                '****each mode will do something later***
            End If

            numEdit += 1
        Catch ex As Exception
            Tracer(ex.ToString, 1)

            mf.CstatusL.Text = String.Format("Could not add edit")
        End Try

        Return Nothing
    End Function
End Class
