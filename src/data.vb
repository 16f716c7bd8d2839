Option Explicit On
Imports System.Text
''' <summary>
''' This class contains the basic data buffer and some delivery functions.
''' Various applications written, for example, to scroll the buffer or plot it.
''' </summary>
''' <remarks>
''' Protocol can be processed in the processProtocol class. We want
''' the fastest access to the data in the buffer
''' </remarks>
Public Class data
    ''' <summary>
    ''' Some basic buffer folder
    ''' </summary>
    ''' <remarks>In this first example we have only two fields to consider</remarks>
    Public frameID As Integer = 0 'ID of the most recent frame
    Public frameTriggered As Boolean = False 'Frame has been triggered 
    Public cConv As Integer = 100000 'Conversion from cPackets to packlen*bidx[h]
    Public baseidx() As Integer = {16, 10, 2}
    Public cPacketsMaxMid As Single 'The maximum mid value in cPackets
    Public timeInterval As String = ""
    Public baud As Integer
    Public fileMode As Boolean = False
    Public cfgStr As String = ""
    ''' <summary>
    ''' Various link parameters
    ''' </summary>
    ''' <remarks>
    ''' These variables handle the interface parameters
    ''' </remarks>
    Public packetLen As Integer 'The length of the packet in bytes
    ''' <summary>
    ''' The packet lenght in send to the projects baud rate
    ''' </summary>
    Public wirePacketLen As Integer = 0 'Packet len plus framing data
    Public sampleHz As Integer 'Sample rate of each packet
    Public buffersize As Integer = 0 'Bytes in the buffer
    Public maxAlignedBIdx As Integer 'The packet aligned large buffer size
    Public numV As Integer
    Public numCh As Integer
    Public timePstep As Single = 0 'Time per pixel (s)
    Public BIdx As Integer 'The buffer pointer in bytes
    Public wrapped As Boolean 'The file has wrapped around at least once

    ''' <summary>
    ''' Channels arrays, each entry is per index
    ''' </summary>
    Public nextgidx As Integer
    Public name() As String
    Public bOffset() As Integer
    Public min() As Integer 'The minimum value of data at any time
    Public max() As Integer 'The maximum value of data at any time

    Public base() As Integer
    Public editValue() As Integer
    Public setVal() As Integer
    Public editMode() As Integer
    Public editMin() As Integer
    Public editMax() As Integer
    '#### Trigger Mode
    Public triggerMode() As Integer
    Public triggerMask() As Integer
    Public triggerValue() As Integer
    '#######################################


    ''' <summary>
    ''' We save the data to the disk file with prepended packets.
    ''' </summary>
    ''' <remarks>In this first instance we assume only one packet per buffer so we know where the start point is
    ''' Alternately, we can implement x bytes before the BIdx as the file save location.
    ''' Each socket will maintain its own File/memory cache, its the links responsibility to add in headers</remarks>
    Public bufferOffset As Integer ' Can be either 0 or 2 (or any future header aditions.)
    ''' <summary>
    ''' This is the array we use to hold frame data for fast access
    ''' </summary>
    ''' <remarks>This array is processed in the processFrame routine and is accessed directly by the scope so every element 
    ''' of which need not have to zeroed.  These variables align in memory</remarks>
    Public fastBuffer(6500) As Byte
    Public framesize As Integer = 0
    Public isbyte() As Boolean
    Public acMode() As Boolean
    Public isframe() As Boolean
    Public avg() As Single
    Public cntPfull() As Single
    Public cntOffset() As Single
    Public timePsample As Single = 1 'Time per sample (s)
    Public timePframe As Single = 1 'Time per frame (s)
    Public vals() As Byte 'The big data buffer

    ''' <summary>
    ''' These variables are used to process the scroll buffer.
    ''' They track the indexes in the buffer that are calculated in that process
    ''' </summary>
    Public cPacketMid As Single
    Public bitName(,) As String
    Public numBitNames() As Integer
    Public mapBitNames(,) As Integer
    Public cPacketInc As Long

    ''' <summary>
    ''' Define the screen relavent packet indexs
    ''' </summary>
    Public cPacketIdx As Long
    Public cPacketMax As Long
    Public cPacketGraphIdx As Long 'This is read last
    Private Sub doBitNameMap(ByVal spec As String, ByVal n As Integer)
        ' Specs shorter than 2 characters are ignored.
        If Len(spec) < 2 Then Exit Sub
        Dim x As Integer
        x = numBitNames(n)
        ' Val reads the leading digits as the bit number. The name follows one digit, or two if
        ' the second character is also a digit.
        mapBitNames(n, x) = Val(spec)
        If spec(1) < "0" Or spec(1) > "9" Then
            bitName(n, x) = spec.Substring(1)
        Else
            bitName(n, x) = spec.Substring(2)
        End If
        numBitNames(n) += 1
    End Sub
    'add the new bit names in
    Public Sub addBitName(ByVal n As Integer, ByVal bn() As String)
        For Each b As String In bn
            doBitNameMap(b, n)
        Next
    End Sub
    'We base this on cConv, which is presently set to 100000
    Public Function CPacketsPerPixel()
        ' In file mode each pixel is one packet.
        If fileMode = True Then Return cConv
        ' Packets per pixel are scaled by cConv. With 0.01 s per pixel and 0.001 s per sample the
        ' result is 10 packets, or 1,000,000.
        Return timePstep * cConv / timePsample
    End Function
    Public Sub initLoop()

        Dim absI As Long
        Dim cPacketDiff As Long
        Dim delay As TimeSpan

        delay = Now - gr.lastGraphed
        Dim dtimesi As Integer = CInt(delay.TotalMilliseconds + 1)
        cPacketDiff = 0
        Dim nFrom As Long

        'This was on close but it holds the scroll
        Dim graphpts As Integer = gr.numpts
        gr.lastGraphed = Now
        Try
            ' timeScreen is in seconds and dtimesi in milliseconds. If more than one screen of
            ' time has passed since the last draw, the graph jumps straight to the newest packet
            ' rather than catching up.
            If gr.timeScreen * 1000 < dtimesi Then
                '    '1. Logically, we speed up the graph to keep it from running off
                cPacketGraphIdx = BIdx / packetLen * cConv
            Else
                '    '2.   Fix the pointers into the buffer
                absI = BIdx / packetLen - cPacketGraphIdx / cConv

                ' A gap of more than half the buffer means BIdx has wrapped past the end while the
                ' graph index has not, so one full buffer length is added before measuring again.
                If Math.Abs(absI) > maxAlignedBIdx / packetLen / 2 Then
                    absI = (BIdx + maxAlignedBIdx) / packetLen - cPacketGraphIdx / cConv
                    cPacketGraphIdx = cPacketGraphIdx Mod cPacketMax
                End If

                '    '3. the +1 here adds one cycle, which seems to be necessary to prevent the code from stopping
                If absI <> 0 And cPacketInc <> 0 Then
                    ' This is the number of whole pixel steps the graph is behind, less one, so
                    ' one pixel of lag is always kept.
                    cPacketDiff = absI * cConv / cPacketInc - 1
                End If
                If cPacketDiff > 0 Then
                    cPacketGraphIdx = cPacketGraphIdx + cPacketDiff * cPacketInc
                    absI = BIdx / packetLen - cPacketGraphIdx / cConv
                End If
            End If

            cPacketInc = CPacketsPerPixel()
            ' Kept at 1 or more, because nFrom divides by it and fillArray steps by it.
            If cPacketInc < 1 Then
                cPacketInc = 1
            End If
            '4 Calculate values for fillarray
            If wrapped Then
                nFrom = (cPacketMax + cPacketMid) \ cPacketInc
            Else
                nFrom = (cPacketGraphIdx + cPacketMid) \ cPacketInc
            End If
            ' nFrom is how many pixels of real data lie behind the view. graphpts is cut down to
            ' it so a part-filled buffer is not plotted past its start.
            nFrom += graphpts \ 2
            If nFrom <= 0 Then
                graphpts = 0
            ElseIf graphpts >= nFrom Then
                graphpts = nFrom
            End If

            ' cPacketMax is added before Mod so a negative cPacketMid cannot leave a negative
            ' index. VB Mod keeps the sign of the left operand.
            cPacketIdx = (cPacketGraphIdx + cPacketMid + cPacketMax + gr.numpts / 2 * cPacketInc) Mod cPacketMax

            ' We have a gap between packet idx and graphidx when going from wrap to no wrap. trying to close it here
            If Not wrapped And cPacketIdx > cPacketGraphIdx Then cPacketIdx = cPacketGraphIdx
        Catch ex As Exception
            mf.CstatusL.Text = $"Problems setting up graph"
            Tracer(ex.ToString, 1)
            gr.forxn = -1
            Exit Sub
        End Try

        '4. the array is set in fillarray with +1, so -1 here
        For ch = 0 To dch.numView - 1
            ' Adding cPacketMax - cPacketInc and then taking Mod steps back one pixel each sample
            ' without going below zero.
            fillArray(cPacketIdx, ch, graphpts, cPacketMax - cPacketInc)
        Next

        setupScroll()
        gr.forxn = graphpts - 1 'this is used by the graph code
    End Sub
    Public Function getLast(ByVal di As Integer) As Object
        Dim val As Object
        Try
            ' A byte channel reads one byte. Any other channel reads an Int32 at the same offset.
            ' An out-of-range read returns 0.
            If isbyte(di) Then
                val = vals(BIdx + bOffset(di))
            Else
                val = BitConverter.ToInt32(vals, BIdx + bOffset(di))
            End If
            Return val
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
        Return 0
    End Function
    Public Sub fillArray(ByVal mbidx As Long, ByVal m As Integer, ByVal tsteps As Integer, ByVal binc As Long)
        Dim Bptr As Integer, I As Integer, h As Integer, frameofs As Single, dist As Single
        Try
            h = dch.viewIdx(m)
            If isbyte(h) Then
                For I = 0 To tsteps - 1
                    mbidx = (mbidx + binc) Mod cPacketMax
                    gr.forx(m, I) = vals((mbidx \ cConv) * packetLen + bOffset(h))
                Next I
            ElseIf isframe(h) Then
                ' dist is frames per pixel. The loop starts one full screen back and walks toward
                ' frame 0, taking Int32 words from fastBuffer.
                dist = gr.timeScreenF / gr.numpts / timePframe
                frameofs = dist * gr.numpts
                For I = 0 To gr.numpts
                    ' Offsets outside 0 to framesize plot as 0, so a short frame leaves the rest
                    ' of the screen flat.
                    If frameofs >= 0 And frameofs < framesize Then
                        gr.forx(m, I) = BitConverter.ToInt32(fastBuffer, Math.Floor(frameofs) * 4)
                    Else
                        gr.forx(m, I) = 0
                    End If
                    frameofs -= dist
                Next I
            Else
                For I = 0 To tsteps - 1
                    mbidx = (mbidx + binc) Mod cPacketMax
                    Bptr = (mbidx \ cConv) * packetLen + bOffset(h)
                    gr.forx(m, I) = BitConverter.ToInt32(vals, Bptr)
                Next I
            End If
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
    End Sub
    Public Sub moveScroll(ByVal px As Object, ByVal stVal As Object)
        If px = 0 Then Exit Sub
        ' This converts a drag in pixels to scroll bytes. With 10 packets per pixel, a 5 pixel
        ' drag and packetLen 8, the move is 400 bytes.
        Dim pg As Single = cPacketInc / cConv * px * d.packetLen
        Dim ts = mf.TimeScroll
        Dim Nv As Integer = stVal - pg
        ' A move that would leave the scroll range is dropped, not clamped.
        If Nv < ts.Minimum Or Nv > ts.Maximum Then Exit Sub
        ts.Value = Nv
        scrollToMid(ts.Value)
    End Sub
    Public Sub setupScroll()
        Dim ts = mf.TimeScroll
        ' Scroll values are byte offsets back from now, so zero or less. Before the first wrap
        ' only the bytes written so far can be reached.
        If d.wrapped Then
            ts.Minimum = -d.maxAlignedBIdx
            ts.LargeChange = gr.timeScreen / d.timePsample * d.packetLen / 2
            ts.SmallChange = -ts.Minimum / 100
        Else
            ts.Minimum = -d.BIdx
            ts.LargeChange = gr.timeScreen / d.timePsample * d.packetLen / 2
            ts.SmallChange = -ts.Minimum / 100
        End If
        If ts.LargeChange < 1 Then ts.LargeChange = 1
    End Sub
    Public Sub changeScale()
        timePstep = gr.timeScreen / gr.numpts
        ' This is the most recent mid point: half a screen back in cPacket units. With 500 pixels
        ' at 1 packet per pixel it is -25,000,000.
        cPacketsMaxMid = -CPacketsPerPixel() * gr.numpts / 2
        If mf IsNot Nothing Then
            midToScroll()
        End If
    End Sub

    Public Sub midToScroll()
        Dim ns As Integer
        Try
            Dim sbi = mf.TimeScroll
            If gr.atNow Then cPacketMid = cPacketsMaxMid
            ' The mid point may never lie ahead of now. Going past it snaps back and turns on
            ' atNow.
            If cPacketMid > cPacketsMaxMid Then
                cPacketMid = cPacketsMaxMid
                gr.atNow = True
            End If
            Try
                ns = cPacketMid / cConv * packetLen
            Catch
                ns = 0
            End Try
            ' Minimum is lowered first, because setting Value below Minimum would throw.
            If ns < sbi.Minimum Then sbi.Minimum = ns
            sbi.Value = ns
        Catch ex As Exception

        End Try
    End Sub
    Public Sub scrollToMid(ByVal v)
        Try
            If Not gr.doGraph Then Exit Sub
            ' Integer division by packetLen keeps cPacketMid a whole number of packets, a multiple
            ' of cConv.
            cPacketMid = cConv * (v \ packetLen)
        Catch ex As Exception
            Tracer(ex.ToString, 1)
            cPacketMid = 0
        End Try


        If cPacketMid > cPacketsMaxMid Then midToScroll()
    End Sub


    Public Function getBidx()
        cPacketIdx = (cPacketIdx + cPacketInc) Mod cPacketMax
        ' The result always starts on a packet boundary.
        Return CInt(cPacketIdx \ cConv) * packetLen
    End Function
    Function numSamples()
        If wrapped Then Return maxAlignedBIdx / packetLen - 2
        Return cPacketGraphIdx / cConv - 2
    End Function
    Public Sub processFileCfg(ByVal a() As String, ByVal i As Integer)
        Dim x As Integer
        fileMode = True
        Try

            ' An empty first field ends the settings. Only then are the rates worked out from baud
            ' and packet size.
            If a(0) <> "" Then
                Select Case i
                    Case 0
                        changeNumCh(Val(a(1)))
                    Case 1
                        baud = Val(a(1))
                    Case 2
                        changePacketSize(Val(a(1)))
                    Case 3
                        cPacketMid = Val(a(1))
                    Case 4
                        mf.setTimeScale(CSng(Val(a(1))))
                    Case Else
                        x = i - 5
                        name(x) = a(1)
                        cntOffset(x) = Val(a(2))
                        cntPfull(x) = Val(a(3))
                        'type is i.e. float, short etc
                        acMode(x) = a(4) = "True"
                        isbyte(x) = a(5) = "True"
                        bOffset(x) = Val(a(6))
                        Tracer($"new channel: name={name(x)},off={cntOffset(x)},full={cntPfull(x)},ac={acMode(x)},byte={isbyte(x)},boffset={bOffset(x)}", 0)
                End Select
            Else
                'we have all the numbers now. everybody reset
                sampleHz = baud / 10 / packetLen
                timePsample = 1 / sampleHz
                ' This rounds the buffer down to whole packets. 1,000,000 bytes with packetLen 6
                ' gives 999,996.
                maxAlignedBIdx = buffersize \ packetLen
                maxAlignedBIdx *= packetLen
                Tracer($"data read in has {numCh} ch with sampleHz {sampleHz}, packet {packetLen}", 0)
            End If
        Catch ex As Exception
            mf.CstatusL.Text = $"Problems setting data config"
            Tracer(Join(a, ",") + ex.ToString, 1)
        End Try
    End Sub
    Public Function getP()
        Dim i As Integer
        Dim sb As StringBuilder
        sb = New StringBuilder
        sb.AppendFormat("Channels={0};Baud={1};Packet={2};EndTime={3};Timescale={4};", numCh, baud, packetLen, cPacketMid, gr.timediv(mf.TimeL.SelectedIndex))
        For i = 0 To numCh - 1
            ' Field order matches what processFileCfg reads back from a(1) to a(6).
            sb.AppendFormat("{0}={1}={2}={3}={4}={5}={6};", i, name(i), cntOffset(i), cntPfull(i), acMode(i), isbyte(i), bOffset(i))
        Next
        Return sb
    End Function
    Public Sub clear()
        gr.LSA = False
        framesize = 0
        gr.doGraph = False
        BIdx = 0
        cPacketGraphIdx = 0
        wrapped = False
        Array.Clear(vals, 0, vals.Length)
    End Sub
    Public Sub changeNumCh(ByVal tn)
        Dim x As Integer
        Try
            x = tn - 1
            numCh = tn
            ' ReDim without Preserve drops all old channel settings. Every channel goes back to
            ' the defaults below.
            ReDim bOffset(x), editValue(x), setVal(x), editMode(x), base(x)
            ReDim name(x), acMode(x), isframe(x), isbyte(x), avg(x), min(x), max(x)
            ReDim cntOffset(x), cntPfull(x)
            ReDim triggerMode(x), triggerMask(x), triggerValue(x)
            ReDim editMin(x), editMax(x)
            ' Each channel holds up to 33 bit names, indices 0 to 32.
            ReDim bitName(x, 32), numBitNames(x), mapBitNames(x, 32)
            For x = 0 To numCh - 1
                numBitNames(x) = 0
                editMin(x) = 0
                editMax(x) = 100
                cntOffset(x) = 0
                cntPfull(x) = 200
                base(x) = 1
                acMode(x) = True
                isbyte(x) = False
                isframe(x) = False
                setVal(x) = 0
            Next
        Catch
            mf.CstatusL.Text = $"Memory problem-1"
            Tracer("problem", 0)
        End Try
    End Sub
    Public Sub changeBufferSize(ByVal ns As Integer)
        Try
            ' ns is counted in units of 100,000 bytes. The old buffer contents are lost.
            buffersize = ns * 100000
            ReDim vals(buffersize)
        Catch
            mf.CstatusL.Text = $"Memory problem-2"
            Tracer("problem", 0)
        End Try

    End Sub
    Public Sub changePacketSize(ByVal pl As Integer)
        Try
            packetLen = pl
            If framesize > 0 Then
                'framing data is adds the initial FF55 and the framesize and the trailing zero
                wirePacketLen = pl + (framesize + 6) * 4 + 1
            Else
                If pl > 1 Then
                    'for this purpose, one byte packets (while slow in implementation)
                    'don't have an idle byte at the end
                    wirePacketLen = pl + 1
                Else
                    wirePacketLen = 1
                End If
            End If
            ' This uses 11 bits per wire byte. 115200 baud with packetLen 8 and no frame gives
            ' wirePacketLen 9 and about 1164 Hz.
            sampleHz = baud / 11 / wirePacketLen
            timePsample = 1 / sampleHz
            maxAlignedBIdx = buffersize \ packetLen
            cPacketMax = (maxAlignedBIdx - 1L) * cConv
            maxAlignedBIdx *= packetLen
            ' Old pointers no longer line up with the new packet size, so the buffer restarts
            ' empty.
            cPacketGraphIdx = 0
            BIdx = 0
            wrapped = False

        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
    End Sub
End Class
