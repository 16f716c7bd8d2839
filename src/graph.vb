Imports System.Drawing.Imaging

Public Class Graph
    Public atNow As Boolean
    Dim bts() As String = {"Bn", "Dc", "Hx", " x", "+", "-", "ac", "dc"}
    Dim tips() As String = {"Display Value in Binary", "Display Value in Decimal", "Display Value in Hexadecimal", "Remove from Graph", "Increase Vertical Scale", "Decrease Vertical Scale", "Center only signal", "Center signal and ground"}
    Public maxpts = 1000
    Public numpts = 400
    ''' <summary>
    ''' These are seconds per division in 1-2-5 steps from 5e-8 to 5, indexed by the selection in
    ''' TimeL.
    ''' </summary>
    Public timediv() As Double = {5 / 10 ^ 8, 1 / 10 ^ 7, 2 / 10 ^ 7, 5 / 10 ^ 7, 1 / 10 ^ 6, 2 / 10 ^ 6, 5 / 10 ^ 6, 1 / 10 ^ 5, 2 / 10 ^ 5, 5 / 10 ^ 5, 1 / 10 ^ 4, 2 / 10 ^ 4, 5 / 10 ^ 4, 1 / 10 ^ 3, 2 / 10 ^ 3, 5 / 10 ^ 3, 1 / 10 ^ 2, 2 / 10 ^ 2, 5 / 10 ^ 2, 1 / 10 ^ 1, 2 / 10 ^ 1, 5 / 10 ^ 1, 1, 2, 5}

    Dim txttop(maxCh) As Integer 'top of text in display
    Public doGraph = False
    Public graphing = False
    Public cursorRow = -1
    Public cursorCol As Integer
    Public grid(60) As Point

    Dim mcolors() As Color = {Color.Blue, Color.Red, Color.Green, Color.Brown, Color.HotPink, Color.Lime, Color.Black, Color.Orange, Color.Purple, Color.Beige}

    Public lastGraphed As Date = Now
    Public pts() As Point 'array to store points to be graphed
    Public lpts() As Point ' temp array to store points LSA
    'screen variables
    Public timeScreen, timeScreenF As Single
    Public timeString As String
    Public hzString As String

    Public forx(maxCh, maxpts) As Integer
    Public forxn As Integer  'last index with data
    Public title As String
    Public ph As Integer
    Public pw As Integer
    Public h As Integer
    Public w As Integer
    Public rt As Integer
    Public lt As Integer
    Public top As Integer
    Public bot As Integer
    Public lx As Integer
    Public dx As Integer
    Public tl As Integer
    Public showV As Integer 'distance from most recent data to show graphing

    Public LSA As Boolean = False
    Public takePic As Boolean = False
    Sub timechange()
        Dim ix As Integer = mf.TimeL.SelectedIndex
        ' numpts/10 samples fall in each of the 10 divisions. For example, numpts=400 at 1 ms/div
        ' gives 40 000 Hz, and timeScreen = 400/40 000 = 0.01 s, which is 10 divisions.
        Dim newHz As Double = (gr.numpts / 10) / gr.timediv(ix) ' in Hz at which we are taking samples
        gr.timeScreen = (1 / newHz) * gr.numpts  'set width of graph on screen in seconds
        gr.timeString = sciString(gr.timediv(ix), "{0} {1}")
        mf.SendL.Text = dch.updateFrameVars
        If d.framesize > 0 Then
            gr.hzString = String.Format("F:{0}/V:{1}sps", sciString(1 / d.timePframe, "{0}{1}"), sciString(d.sampleHz, "{0}{1}"))
        Else
            gr.hzString = sciString(d.sampleHz, "{0}{1}sps")
        End If
        d.changeScale()
    End Sub

    Function makePic()
        Dim p
        Dim g As Graphics
        Dim bmap As New Bitmap(dx, Me.ph)
        takePic = True
        p = pw
        ' Border rectangles are sized from pw, so pw is set to the image width while drawing and
        ' then restored.
        pw = gr.dx
        g = Graphics.FromImage(bmap)
        g.Clear(Color.White)
        graph(g)
        g.Dispose()
        pw = p
        takePic = False
        Return bmap
    End Function
    ''' <summary>
    ''' Lays the graph out in a picture of width by height: the plot of numpts (w) samples from lt
    ''' to rt and top to bot, the legend's text at lx and its buttons at dx, the legends from tl
    ''' down, the trace grid (segments 0-19: 10 time by 8 value divisions) and the bit grid
    ''' (segments 20-28: 8 nibble lanes of the 32 bit lanes doLSA draws).
    ''' </summary>
    Sub resize(ByVal width As Integer, ByVal height As Integer)
        pw = width
        ph = Math.Max(height, 100)
        lt = 5
        top = 25
        bot = ph - 8
        h = bot - top
        numpts = Math.Max(50, Math.Min(500, pw - lt - 225))
        rt = lt + numpts
        w = numpts
        lx = rt + 30
        dx = lx + 110
        tl = 75
        For s As Integer = 0 To 10
            grid(s * 2) = New Point(lt + s * numpts \ 10, top)
            grid(s * 2 + 1) = New Point(lt + s * numpts \ 10, bot)
        Next
        For s As Integer = 0 To 8
            grid(22 + s * 2) = New Point(lt, top + s * h \ 8)
            grid(23 + s * 2) = New Point(rt, top + s * h \ 8)
            ' Bit lane j runs from top + (2j - 1) * h / 64 to top + 2j * h / 64, so each line
            ' lies between the fourth lane of one nibble and the first of the next.
            grid(40 + s * 2) = New Point(lt, top + (16 * s - 3) * h \ 128)
            grid(41 + s * 2) = New Point(rt, top + (16 * s - 3) * h \ 128)
        Next
        doTxtTop()
        d.changeScale()
    End Sub
    Sub doTxtTop()
        If dch.numView = 0 Then Exit Sub
        Dim lim, i As Integer
        If LSA Then
            For i = 0 To dch.numView
                ' Bit mode uses one 14 px legend row per channel.
                txttop(i) = tl + i * 14
            Next
        Else
            lim = tl 'tl: top coordinate OK for next text to be placed
            For i = 0 To dch.numView
                ' Places each legend at the middle of its own band of the grid height. For
                ' example, h=400 with 2 channels gives top+100 and top+300.
                txttop(i) = top + (h * (2 * i + 1)) / (dch.numView * 2)
                ' A legend that would overlap the one above is pushed to lim, and lim then moves
                ' 28 px below it, which is the two 14 px rows that each trace legend uses.
                If txttop(i) < lim Then  'is the top coordinate OK for the next one ?
                    txttop(i) = lim 'No, set all of them to the lim
                End If
                lim = txttop(i) + 28 'move the new lim down
            Next i
        End If
    End Sub
    Private Sub mkpt(ByVal pn, ByVal x, ByVal v, ByVal bs, ByVal h, ByVal top)
        ' x counts samples back from the right end, so sample 0 is drawn at lt+numpts.
        lpts(pn).X = Me.lt + numpts - x
        ' Each bit gets a lane 2*h tall, with low at top+2*bs*h and high h above it. For example,
        ' bs=3 and h=4 gives low at top+24 and high at top+20.
        lpts(pn).Y = top + (2 * bs - v) * h
    End Sub
    Sub doLSA(ByRef g As Graphics)
        If dch.numView = 0 Then Exit Sub
        ' h/64 per half-lane gives 32 lanes of h/32 each, filling the grid height. Only the first
        ' viewed channel (forx row 0) is drawn.
        LSALabel(g, 31, 0, top, h / 64)
        d.initLoop()
        graphLSA(g, 0, 31, top, h / 64)
    End Sub

    Sub LSALabel(ByRef g As Graphics, ByVal max As Integer, ByVal n As Integer, ByVal top As Integer, ByVal h As Single)
        Dim ch As Integer = dch.viewIdx(n)
        If dch.numView = 0 OrElse d.numBitNames(ch) = 0 Then
            Dim lfont As New Font("Arial", 8)
            For j As Integer = 0 To Math.Min(31, max)
                ' Labels are centred on each lane's low line, top+2*j*h, the same y that mkpt uses
                ' for state 0.
                g.DrawString(j, lfont, Brushes.Black, Me.rt, top - lfont.Height / 2 + 2 * j * h)
            Next
        Else
            Dim lfont As New Font("Arial", 7)
            For j As Integer = 0 To Math.Min(d.numBitNames(ch) - 1, max)
                g.DrawString(d.mapBitNames(ch, j) & d.bitName(ch, j), lfont, Brushes.Black, Me.rt, top - lfont.Height / 2 + 2 * j * h)
            Next
        End If
    End Sub

    Sub graphLSA(ByVal g As Graphics, ByVal m As Integer, ByVal numT As Integer, ByVal top As Integer, ByVal h As Single)
        Dim a(32, 502) As Integer
        Dim bs As Integer
        Dim alln As Integer
        Dim x As Integer
        Dim lsav As Integer = 0
        Dim v As Integer
        Dim ch As Integer = dch.viewIdx(m)
        Dim diff As Integer
        Dim n(32) As Integer
        For x = 0 To forxn
            v = forx(m, x)
            ' XOR with the previous sample leaves a 1 in every bit that changed, so a(bs, ...)
            ' collects the sample indices where bit bs toggled.
            diff = v Xor lsav
            lsav = v
            If d.numBitNames(ch) = 0 Then
                For bs = 0 To 31
                    If diff And 1 Then
                        a(bs, n(bs)) = x
                        n(bs) += 1
                    End If
                    diff >>= 1
                Next
            Else
                numT = Math.Min(numT, d.numBitNames(ch) - 1)
                bs = 0
                For alln = 0 To 31
                    ' Only bits listed in mapBitNames are kept, packed into lanes 0, 1, 2... This
                    ' relies on mapBitNames(ch, ...) rising from low bit to high bit, because alln
                    ' walks upward once.
                    If alln = d.mapBitNames(ch, bs) Then
                        If diff And 1 Then
                            a(bs, n(bs)) = x
                            n(bs) += 1
                        End If
                        bs += 1
                    End If
                    diff >>= 1
                Next
            End If
        Next

        For bs = 0 To numT
            ' A change recorded at sample 0 means the bit was already 1, since lsav starts at 0,
            ' so the trace starts high and that entry is skipped. This needs 2n points instead of
            ' 2n+2, e.g. n=2 gives lpts(0..3).
            If n(bs) > 0 And a(bs, 0) = 0.0 Then
                v = 1 'state
                alln = 1 'index to copy transitions from
                ReDim lpts(n(bs) * 2 - 1) 'rules say one more than index but we want one less
            Else
                v = 0 'state
                alln = 0 'index to copy transitions from
                ReDim lpts(n(bs) * 2 + 1)
            End If
            mkpt(0, 0, v, bs, h, top)
            x = 1 ' pts index for putting new points
            For diff = alln To n(bs) - 1 'index of transitions from a()
                ' Two points share each transition's x, so the trace gets a vertical edge instead
                ' of a slope.
                mkpt(x, a(bs, diff), v, bs, h, top)
                v = 1 - v
                mkpt(x + 1, a(bs, diff), v, bs, h, top)
                x = x + 2
            Next
            mkpt(x, Me.numpts, v, bs, h, top)
            g.DrawLines(Pens.Black, lpts)
        Next
    End Sub

    Sub doStats()
        Dim i, x, cha As Integer
        Dim tot As Long
        ' This array is new on each call; with fewer than 100 samples only the forxn + 1 taken
        ' are sorted, and no samples (forxn = -1) give 0.
        Dim pts(100) As Integer
        For x = 0 To dch.numView - 1
            cha = dch.viewIdx(x)
            tot = 0
            If forxn < 100 Then
                For i = 0 To forxn
                    pts(i) = forx(x, i)
                    tot = tot + pts(i)
                Next
                System.Array.Sort(pts, 0, forxn + 1)
                d.min(cha) = pts(0)
                d.max(cha) = pts(Math.Max(forxn, 0))
                d.avg(cha) = tot / Math.Max(forxn + 1, 1)
            Else
                ' Takes 101 evenly spaced samples (forxn=500 reads indices 0, 5, ..., 500). The 3
                ' lowest and 3 highest are dropped from min, max and the average of the 95 left.
                For i = 0 To 100
                    pts(i) = forx(x, (i * forxn) \ 100)
                Next
                Array.Sort(pts)
                d.min(cha) = pts(3)
                d.max(cha) = pts(97)
                For i = 3 To 97
                    tot = tot + pts(i)
                Next
                d.avg(cha) = tot / 95
            End If
        Next
    End Sub

    Sub doTrace(ByVal g As Graphics)
        d.initLoop()
        Dim ch, x As Integer
        Dim ln As Single       'yvalue of line to be graphed for some channel
        Dim v, vno
        Dim p As Integer  'index to point array to be processed.
        Dim pen As Pen
        Dim a
        If forxn >= 0 Then
            ReDim pts(forxn) 'array to store points to be graphed
            For p = 0 To forxn
                pts(p).X = Me.rt - p
            Next
        End If
        For x = 0 To dch.numView - 1
            If forxn = -1 Then Exit Sub 'no data to show    
            ch = dch.viewIdx(x)
            ' A channel in binary base is drawn as 8 bit lanes instead of a trace, and its offset
            ' is moved back to top when it lies outside 0..h.
            If d.baseidx(d.base(ch)) = 2 Then
                If d.cntOffset(ch) > h Or d.cntOffset(ch) < 0 Then
                    d.cntOffset(ch) = (top)
                End If
                LSALabel(g, 7, x, d.cntOffset(ch), h / 100)
                graphLSA(g, x, 7, d.cntOffset(ch), h / 100)
                Continue For
            End If
            ' A full scale of 0 falls back to 1 pixel per count, so the division below never
            ' divides by zero.
            If d.cntPfull(ch) = 0 Then
                vno = 1
            Else
                vno = h / d.cntPfull(ch)
            End If
            For p = 0 To forxn
                v = forx(x, p)
                ' cntOffset is the count shown at the top edge. For example, h=400 and
                ' cntPfull=100 give vno=4; with cntOffset=50, v=50 lands on top and v=0 on
                ' top+200.
                a = top + (d.cntOffset(ch) - v) * vno
                If a < top Then                     'limit lines to bounds of grid.
                    pts(p).Y = (top)
                ElseIf a > bot Then
                    pts(p).Y = (bot)
                Else
                    pts(p).Y = a
                End If
            Next
            'draw the line for each channel
            pen = New Pen(mcolors(x), 2)
            ' DrawLines needs at least two points, so a single sample (forxn = 0) throws here and
            ' is only logged.
            Try
                g.DrawLines(pen, pts)
            Catch ex As Exception
                Tracer("problem", 0)
            End Try
            pen.Dispose()
            ' the y-value of the center line for a given channel. 0V or whatever.
            ln = top + d.cntOffset(ch) * vno 'vno is the zoom (number of pixels per volt
            If ln > top And ln < bot Then
                pen = New Pen(mcolors(x), 1)
                g.DrawLine(pen, lt, ln, rt, ln)
                pen.Dispose()
            End If
        Next
    End Sub

    Sub graph(ByVal g As Graphics)
        'if LSA.checked = true, then graph LSA. start on a seperate timer
        'otherwise graph trace.each timer is independed.
        'trace timer calls makeVfor(index). 

        Dim name As Font = New Font("arial", 12)
        Dim text_char As Font = New Font("arial", 9)
        Dim text_base As Font = New Font("arial", 9)
        Dim hcur As Integer
        Dim s As Integer
        Dim Pointer() As Point
        Try
            g.Clear(Color.White)

            If LSA Then
                For s = 20 To 28 Step 1
                    ' grid holds line segments as point pairs. Segments 0..19 form the trace grid
                    ' and 20..28 form the bit grid.
                    g.DrawLine(Pens.LightGray, grid(s * 2), grid(s * 2 + 1))
                Next
            Else
                For s = 0 To 19 Step 1
                    g.DrawLine(Pens.Gray, grid(s * 2), grid(s * 2 + 1))
                Next
            End If
            'graph time on the x-axis
            'graph center value from TPacketsPerPixel center of graph.
            ReDim Pointer(2)
            ' This small red triangle above the grid marks the cursor column showV.
            Pointer(0).X = gr.showV + 3
            Pointer(1).X = gr.showV + 6
            Pointer(2).X = gr.showV
            Pointer(0).Y = gr.top
            Pointer(1).Y = gr.top - 6
            Pointer(2).Y = gr.top - 6
            g.FillPolygon(Brushes.Red, Pointer)
            ' Traces are drawn before the text, so the title and legends stay on top of them.
            If doGraph And LSA Then
                doLSA(g)
            ElseIf doGraph And Not LSA Then
                doTrace(g)
            End If
            'write a title for the graph
            g.DrawString(title, name, Brushes.Black, lt + (w - g.MeasureString(title, name, 1000).Width) / 2, 3)
            hcur = 3
            If LSA And doGraph Then
                g.DrawString("Channel: " & d.name(dch.viewIdx(0)), text_char, Brushes.Black, lx, hcur)
                hcur += 14
            End If
            g.DrawString(timeString & "sec/div", text_base, Brushes.Black, lx, hcur)
            hcur += 14
            g.DrawString(gr.hzString, text_char, Brushes.Black, lx, hcur)
            hcur += 14
            g.DrawString(String.Format("Center={0}s", xtoSec(d.cPacketMid / d.CPacketsPerPixel)), text_base, Brushes.Black, lx, hcur)

            hcur += 14
            g.DrawString(String.Format("Cursor={0}s", _
                      xtoSec((d.cPacketMid / d.CPacketsPerPixel) + (numpts / 2) - numpts + showV)), text_base, Brushes.Black, lx, hcur)
            If doGraph Then
                For m As Integer = 0 To dch.numView - 1
                    drawLegend(g, m)
                Next
            End If
            ' Three offset rectangles make a 3 px frame, and the -3 keeps the outermost one inside
            ' pw by ph.
            g.DrawRectangle(Pens.LightGray, 0, 0, pw - 3, ph - 3)
            g.DrawRectangle(Pens.LightGray, 1, 1, pw - 3, ph - 3)
            g.DrawRectangle(Pens.Black, 2, 2, pw - 3, ph - 3)
        Catch ex As Exception
            Tracer("Graphing problem " & ex.ToString, 0)
        Finally
            name.Dispose()
            text_char.Dispose()
            text_base.Dispose()
        End Try
    End Sub

    Function showtip(ByVal c As Integer, ByVal mx As Integer, ByVal my As Integer, ByVal di As Integer, ByVal m As Integer)
        'show text for legend's tooltip.
        'm index for view index.
        'di is the display index.
        Dim toolstr As String 'tip string
        Dim ifw As Integer 'tip width
        Dim fc As Integer 'from coordinate for showing value
        Try
            ' Sample 0 sits at the right edge, so numpts - showV is the sample under the cursor.
            ' For frame channels it is counted from the other end.
            fc = numpts - showV
            If d.isframe(di) And fc <> 0 Then
                fc = numpts - fc
            End If
            ' In trace mode there is no "Channel:" header row, so header codes shift down one (-4
            ' becomes -5, and so on). The fifth band then becomes -9 and falls to Case Else with
            ' no tip.
            If Not LSA AndAlso c < -3 Then
                c = c - 1
            End If
            Select Case c
                Case -1, -3
                    toolstr = String.Format("{0}={1}", d.name(di), prettyNum(di, fc, m, 100))
                Case -2
                    If d.base(di) = 2 And d.isframe(di) Then
                        toolstr = String.Format("In binary mode, so graphing bits for frame:{0}, horizontal scale is {1}", d.name(di), sciString(gr.timeScreenF / 10, "{0} {1}S/div"))
                    ElseIf d.base(di) = 2 Then
                        toolstr = String.Format("In binary mode, so graphing bits for channel:{0}", d.name(di))
                    Else
                        toolstr = String.Format("Vertical scale for:{0} is {1}/div", d.name(di), d.cntPfull(di) / 10)
                    End If
                Case -4
                    toolstr = String.Format("Currently graphing bit traces from channel:{0}", d.name(dch.viewIdx(0)))
                Case -5
                    toolstr = String.Format("Timescale")
                Case -6
                    toolstr = String.Format("Speed at which data is updated")
                Case -7
                    toolstr = String.Format("Time from graph center to last measurement")
                Case -8
                    toolstr = String.Format("Time from mouse cursor to last measurement")
                Case Is >= 0
                    toolstr = tips(c)
                Case Else
                    Return False
            End Select
            mf.ToolTip.Active = True
            Using sg As Graphics = mf.StatusStrip1.CreateGraphics
                ifw = sg.MeasureString(toolstr, mf.StatusStrip1.Font, 1000).Width
            End Using
            ' A tip that would run past the right edge of Pic is moved left so that it ends at
            ' Pic.Right.
            If (mx + ifw) > mf.Pic.Right Then
                mf.ToolTip.Show(toolstr, mf.Pic, mf.Pic.Right - ifw, my + Cursor.Current.Size.Height \ 2)
            Else
                mf.ToolTip.Show(toolstr, mf.Pic, mx, my + Cursor.Current.Size.Height \ 2)
            End If
            Return True
        Catch ex As Exception
            Tracer(ex.ToString, 0)
            Return False
        End Try
    End Function

    Function xtoSec(ByVal x)
        'numscreen is distance on screen packet spans, numpts is how many pts on screen
        Return sciString((x * gr.timeScreen) / gr.numpts, "{0:f2} {1}")
    End Function

    Function spacer(ByVal s As String)
        Dim numg, i, bitst As Integer
        Dim digout As New System.Text.StringBuilder("")
        bitst = Len(s)
        If bitst < 5 Then Return s
        ' Groups digits in fours from the right, and strings of up to 4 characters pass through
        ' unchanged. For example, "1011011" becomes "101_1011" and "10110110" becomes "1011_0110".
        numg = bitst Mod 4
        bitst = bitst \ 4
        If numg > 0 Then
            digout.Append(s.Substring(0, numg))
            bitst += 1
        Else
            digout.Append(s.Substring(0, 4))
            numg = 4
        End If
        For i = 0 To bitst - 2
            digout.Append("_")
            digout.Append(s.Substring(numg + i * 4, 4))
        Next
        Return digout.ToString
    End Function

    Function prettyNum(ByVal di, ByVal sv, ByVal m, ByVal cut)
        'm is index to valueArr pre-canned values.
        'di index to matches VariableName().
        Dim outstr As String
        Try
            Select Case d.baseidx(d.base(di)) 'm is index from which to gather pre-calced data. Allows getting old data.
                Case 2
                    outstr = spacer(Convert.ToString(forx(m, sv), 2))
                Case 10
                    outstr = forx(m, sv).ToString("#,###;-#,###;0")
                Case 16
                    outstr = spacer(Convert.ToString(forx(m, sv), 16).ToUpper)
                Case Else
                    outstr = "Error"
            End Select
            ' Over-long text keeps its last cut-2 characters behind "..", so the result is exactly
            ' cut long. For example, 20 characters with cut 14 become ".." plus the last 12.
            If Len(outstr) > cut Then
                outstr = ".." & outstr.Substring(Len(outstr) - cut + 2)
            End If
            Return outstr
        Catch ex As Exception
            Return Convert.ToString(forx(m, sv), d.baseidx(d.base(di)))
        End Try
    End Function

    Sub drawLegend(ByVal g As Graphics, ByVal m As Integer)
        'm index for view index.
        'di is the display index.
        'draw color of line
        Dim ctext As String ' value of the channel
        Dim lfont As Font
        Dim bfont As Font
        Dim di As Integer
        Dim fc As Integer
        Dim lmsg As String
        Try
            lfont = New Font("Arial", 9)
            bfont = New Font("courier", 8)
            di = dch.viewIdx(m)
            fc = numpts - showV 'left most value to show
            If d.isframe(di) And fc <> 0 Then
                fc = numpts - fc 'number of packets from back
            End If
            ctext = prettyNum(di, fc, m, 14) ' get presentable number

            If LSA Then
                'draw legend
                g.DrawString(String.Format("{0}={1}", d.name(di), ctext), bfont, New SolidBrush(mcolors(m)), lx, txttop(m))
                drawBts(m, di, 0, dx, txttop(m), g, lfont)
                Exit Sub
            End If

            If d.base(di) = 2 And d.isframe(di) Then
                lmsg = String.Format("{0}:{1}", d.name(di), sciString(gr.timeScreenF / 10, "{0} {1}S/div"))
            ElseIf d.base(di) = 2 Then
                lmsg = String.Format("{0}", d.name(di))
            Else
                lmsg = String.Format("{0}:{1}", d.name(di), sciString(d.cntPfull(di) / 10, "{0} {1}/div"))
            End If

            g.DrawString(lmsg, bfont, New SolidBrush(mcolors(m)), lx, txttop(m))

            'draw base buttons
            drawBts(m, di, 4, dx, txttop(m), g, bfont)
            g.DrawString("=" & ctext, bfont, Brushes.Black, lx + 10, txttop(m) + 14)
            drawBts(m, di, 0, dx, txttop(m) + 14, g, bfont)
        Catch ex As Exception
            Tracer(ex.ToString, 0)
        Finally
            lfont.Dispose()
            bfont.Dispose()
        End Try
    End Sub

    Sub drawBts(ByVal m As Integer, ByVal di As Integer, ByVal bst As Integer, ByVal dx As Integer, ByVal txttop As Integer, ByVal g As Graphics, ByVal lfont As Font)
        'di display index.
        'bst 0 if drawing first row base buttons, 4 if second row of buttons
        'dx left most position of first button.
        'txttop is top of the buttons. Text is shifted 1 pixel up
        Dim rle As New Rectangle(dx, txttop, 17, 12)
        Dim b
        For i As Integer = 0 To 3
            b = bst + i
            ' Base codes run opposite to button order: base 2 lights button 0 (Bn), base 1 lights
            ' Dc and base 0 lights Hx.
            If 2 - d.base(di) = b Then g.FillRectangle(Brushes.LightGray, dx + i * 20, txttop, 17, 12)
            ' acMode is Boolean, so 6 - True is 6 - (-1) = 7 and lights "dc", while 6 - False = 6
            ' lights "ac"; this matches processClick, where column 7 sets True and 6 sets False.
            If 6 - d.acMode(di) = b Then g.FillRectangle(Brushes.LightGray, dx + i * 20, txttop, 17, 12)
            ' The hover highlight is painted after the state highlight, so it wins.
            If cursorRow = m And cursorCol = b Then
                g.FillRectangle(Brushes.LightBlue, dx + i * 20, txttop, 17, 12)
            End If
            g.DrawRectangle(Pens.Black, rle)
            g.DrawString(bts(b), lfont, Brushes.Black, dx + 20 * i, txttop - 1)
            rle.X = rle.X + 20
        Next i
    End Sub

    Sub changeBase(ByVal row, ByVal base)
        d.base(dch.viewIdx(row)) = base
    End Sub

    Sub processClick()
        Select Case cursorCol
            Case 3
                dch.remove(cursorRow)
                ' Removing a channel or changing ac/dc turns auto-scale back on. A manual scale
                ' step (columns 4 and 5) turns it off so the chosen scale is kept.
                mf.AutoB.Checked = True
            Case 2 'Hex
                changeBase(cursorRow, 0)
            Case 1 'Dc
                changeBase(cursorRow, 1)
            Case 0 'binary
                changeBase(cursorRow, 2)
            Case 7
                d.acMode(dch.viewIdx(cursorRow)) = True
                mf.AutoB.Checked = True
            Case 6
                d.acMode(dch.viewIdx(cursorRow)) = False
                mf.AutoB.Checked = True
            Case 5
                dch.changeTraceScale(cursorRow, 1 / 2)
                mf.AutoB.Checked = False
            Case 4
                dch.changeTraceScale(cursorRow, 2)
                mf.AutoB.Checked = False
        End Select
        Tracer(String.Format("{0}-{1}", cursorRow, cursorCol), 0)
    End Sub

    Function processLegend(ByVal mx As Integer, ByVal my As Integer, ByVal mb As Integer, ByVal click As Integer)
        'click = 1, means mouse is clicked
        'click = 2, means tip to be shown.
        'return true if tooltip displayed.

        Dim cht As Integer = 12 'height of button
        Dim cl, w As Integer 'left coordinate of the base buttons, width of button
        Dim di As Integer
        Dim m As Integer 'display index and view index
        Dim tipShown As Boolean = False
        ' This is reset on every call so the hover highlight clears when the mouse is not on a
        ' button.
        cursorRow = -1
        w = 20
        If mx > Me.rt Then
            If click = 2 And my > 5 Then
                ' Header bands are 14 px tall, the same step as the header rows drawn in graph. di
                ' is still 0 here, and these tip codes do not use it.
                If my < 17 Then
                    tipShown = showtip(-4, mx, my, di, 0)
                ElseIf my < 31 Then
                    tipShown = showtip(-5, mx, my, di, 0)
                ElseIf my < 45 Then
                    tipShown = showtip(-6, mx, my, di, 0)
                ElseIf my < 59 Then
                    tipShown = showtip(-7, mx, my, di, 0)
                ElseIf my < 73 Then
                    tipShown = showtip(-8, mx, my, di, 0)
                End If
            End If
            For m = 0 To dch.numView - 1
                di = dch.viewIdx(m) 'display index
                If my >= txttop(m) And my <= txttop(m) + cht Then 'text of the channel
                    If click = 2 AndAlso mx > Me.lx And mx < Me.dx Then
                        If LSA Then
                            tipShown = showtip(-1, mx, my, di, m)
                        Else
                            tipShown = showtip(-2, mx, my, di, m)
                        End If
                    End If
                    For c As Integer = 0 To 3 'check if on base buttons, same for all
                        cl = Me.dx + c * 20
                        If mx >= cl And mx <= cl + w Then
                            cursorRow = m : cursorCol = c
                            ' In trace mode the first legend row holds buttons 4..7, matching
                            ' drawLegend.
                            If Not LSA Then cursorCol = cursorCol + 4 'used only for displaying tips
                            If click = 1 Then
                                processClick()
                            End If
                            If click = 2 Then
                                tipShown = showtip(cursorCol, mx, my, di, m)
                            End If
                        End If
                    Next c
                ElseIf Not LSA AndAlso my >= txttop(m) + cht And my <= txttop(m) + 2 * cht Then 'text +14 of the channel
                    If click = 2 AndAlso mx > Me.lx And mx < Me.dx Then
                        tipShown = showtip(-3, mx, my, di, m)
                    End If
                    For c As Integer = 0 To 3 'check if on base buttons, same for all
                        cl = Me.dx + c * 20
                        If mx >= cl And mx <= cl + w Then
                            cursorRow = m : cursorCol = c
                            If click = 1 Then
                                processClick()
                            End If
                            If click = 2 Then
                                tipShown = showtip(cursorCol, mx, my, di, m)
                            End If
                        End If
                    Next c
                End If
            Next 'm
        End If
        ' The tooltip stays active only while something under the mouse produced a tip.
        mf.ToolTip.Active = tipShown
        Return tipShown
    End Function

End Class
