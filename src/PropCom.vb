Imports System.IO.BinaryReader
Imports System.IO

Public Class PropCom
    ' v1.0 NEW FOR PNUT v30
    Public upMode As Integer = 1
    Public fname As String
    Public WithEvents COMPort As New System.IO.Ports.SerialPort
    Public baud As Integer = 2000000
    Public portName As String = "Auto"
    Public connected As Boolean

    ' this array holds incoming data from the propeller
    Dim inMax As Integer = 64000
    Public cfgstr As String

    ''' <summary>
    ''' All ioModes share this buffer, and inBufferIdx counts the valid bytes in it.
    ''' </summary>
    Dim inbuffer(inMax - 1) As Byte
    Dim fmax As Integer = 6500
    Dim fbuffer(fmax) As Byte
    Public inBufferIdx As Integer
    Public inMode As Integer = 0
    Dim ab As Integer = 0
    ''' <summary>
    ''' 0 means searching, 1 means one marker pair seen, and 2 means in sync and copying packets.
    ''' </summary>
    Dim sawStartM As Integer = 0
    Dim seenT As Integer
    Dim seena As Integer
    Public ignoreA As Integer
    ' 1 = get cfg string
    ' 2 = get byte data
    ' 3 = get compressed data
    ' 4 = get long data values from propeller

    Public ioMode As Integer = 0

    Public Sub New()
        AddHandler COMPort.DataReceived, AddressOf Me.doIO
        AddHandler COMPort.ErrorReceived, AddressOf Me.ioerror
    End Sub
    ''' <summary>
    ''' DataReceived is raised on a thread other than the UI thread. Every exception is logged here
    ''' so none escapes into the port's event thread.
    ''' </summary>
    Public Sub doIO(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        Try
            Select Case ioMode
                Case 0
                    ' only dump data if told to do so
                    COMPort.DiscardInBuffer()
                    ' Idle mode also drops bytes still queued for sending, not just received ones.
                    COMPort.DiscardOutBuffer()
                Case 1
                    ' get configuration string
                    ioCfg()
                Case 2
                    ' get next byte and store it in our data buffer
                    ioOneByte()
                Case 3
                    ' get regular data mode
                    ioMultiByte()
                Case 4
                    ' get long data values
                    ioData()

            End Select
        Catch ee As Exception
            Tracer(ee.ToString, 1)
        End Try
    End Sub
    Private Sub ioData()
        Try
            Do
                inBufferIdx += COMPort.Read(inbuffer, inBufferIdx, Math.Min(COMPort.BytesToRead, (inMax - inBufferIdx)))
                ' noticed a problem with dropped channel packets during a flood.
                ' we'll just reset the buffer if we hit a whole buffer without seeing what we expected
                If inBufferIdx > (inMax - 50) Then
                    ' Near the end of the buffer everything received is dropped and collection
                    ' restarts at 0, so readers watching inBufferIdx see it fall.
                    inBufferIdx = 0
                    Tracer("Forced to reset inbuffer", 1)
                End If
            Loop While COMPort.BytesToRead > 0
        Catch e As Exception
            Tracer(e.ToString, 1)
        End Try
    End Sub
    Private Sub ioOneByte()
        ' we are in onebyte mode where whe just store bytes in buffer
        Try
            ' The count is capped at buffersize - BIdx, so a read ends exactly at the end of
            ' d.vals and the check below wraps to 0.
            d.BIdx += COMPort.Read(d.vals, d.BIdx, (d.buffersize - d.BIdx))
            ' it is possible that wirelen could not divide easily into buffersize
            ' so wrap if necessary
            If d.BIdx = d.buffersize Then
                d.BIdx = 0
                d.wrapped = True
            End If
        Catch e As Exception
            Tracer(e.ToString, 1)
        End Try
    End Sub

    Sub ioerror(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs)
        ' handle error condition   
    End Sub
    Sub ioMultiByte()
        ' The wire packet counts the marker byte plus its packet. Copies start one byte after a
        ' marker to skip it.
        Dim prevstartm As Integer = d.wirePacketLen
        Dim startM As Integer
        Dim wptr As Integer
        Try
            Do
                inBufferIdx += COMPort.Read(inbuffer, inBufferIdx, Math.Min(COMPort.BytesToRead, (inMax - inBufferIdx)))
                startM = 0
                ' here's a saftey to make sure we handle small packet case correctly
                ' e.g. PM;PM;PM;PM boundary condition
                If sawStartM = 2 Then
                    startM += prevstartm
                End If
                If startM < inBufferIdx Then
                    ' Search for the start marker PM
                    While True
                        If inbuffer(startM) = &HEE Then
                            ' seen a M
                            If sawStartM = 2 Then
                                ' see if there is object we can fit docode buffer
                                wptr = d.BIdx + d.packetLen
                                ' Wrap when the slot after this one would not fit, so a packet
                                ' never straddles the end of d.vals. With buffersize 1000,
                                ' packetLen 100 and BIdx 800, wptr is 900 and 900+100 reaches
                                ' 1000, so this packet goes to 0.
                                If (wptr + d.packetLen) >= d.buffersize Then
                                    d.wrapped = True
                                    d.BIdx = 0
                                Else
                                    d.BIdx = wptr
                                End If
                                If d.framesize > 0 Then
                                    ' framed version
                                    Array.ConstrainedCopy(inbuffer, startM - prevstartm + 1, d.vals, d.BIdx, d.packetLen)
                                    ' copy fastbuffer, skipping over framecount and maybe an additional T frame counter
                                    ' check for timeout in last T (if available)
                                    Dim bidx As Integer = startM - prevstartm + d.packetLen + 13
                                    ' The two longs compared sit framesize*4+4 bytes apart. When
                                    ' they differ nothing goes to fastBuffer, though the packet
                                    ' was already copied to d.vals.
                                    Dim v1 As Integer = BitConverter.ToInt32(inbuffer, bidx)
                                    Dim v2 As Integer = BitConverter.ToInt32(inbuffer, bidx + d.framesize * 4 + 4)
                                    If v1 = v2 Then
                                        ab = 0
                                        seenT = 0
                                        If d.frameTriggered And d.timePframe < 0.0000001 Then
                                            ' there is a frame $T counter so all but the last frame are just time so strip out the LAST T
                                            ' but only if we are not averaging frames
                                            Array.ConstrainedCopy(inbuffer, bidx + 4, d.vals, d.BIdx + d.packetLen - 4, 4)
                                            ' copy from 2nd long skipping 1st T
                                            Array.ConstrainedCopy(inbuffer, bidx + 4, d.fastBuffer, 4, d.framesize * 4 - 4)
                                            ' STRIP OUT TRIGGER BIT
                                            Dim myValue As Integer = BitConverter.ToInt32(d.fastBuffer, 4)
                                            ' The frame's second long loses its d.triggerMask bits
                                            ' and gains its d.triggerValue bits, then becomes
                                            ' fastBuffer's first long.
                                            myValue = myValue And (Not d.triggerMask(d.frameID))
                                            myValue = myValue Or d.triggerValue(d.frameID)
                                            Array.ConstrainedCopy(BitConverter.GetBytes(myValue), 0, d.fastBuffer, 0, 4)
                                        Else
                                            ' here we have an experimental patch for averaged frames with a timeout value
                                            Array.ConstrainedCopy(inbuffer, bidx + 4, d.vals, d.BIdx + d.packetLen - 4, 4)
                                            ' copy from next long (skipping over timeout value)
                                            Array.ConstrainedCopy(inbuffer, bidx + 4, d.fastBuffer, 0, d.framesize * 4)
                                        End If

                                    Else
                                        ' A match resets ab and seenT. Every 12th unmatched frame
                                        ' counts once in seenT, and the 22nd such count opens the
                                        ' dialog, so about 264 bad frames in a row are needed.
                                        ' With ignoreA set, seenT just keeps growing and no dialog
                                        ' opens.
                                        If ab > 10 Then
                                            If (seenT > 20 And ignoreA = 0) Then
                                                ' maybe propeller got reset.  this is next message otherwise it sends too often
                                                Dim tw As New TriggerWait
                                                inmsg = True
                                                seenT = 0
                                                ' ShowDialog returns only when the dialog closes, so
                                                ' this handler waits on the user. seenT is cleared
                                                ' first so the count restarts afterwards.
                                                tw.ShowDialog()
                                                inmsg = False
                                            Else
                                                ' avoid extra log msg
                                                seenT += 1
                                            End If
                                            ab = 0
                                        Else
                                            ab += 1
                                        End If
                                    End If
                                Else
                                    ' simple version
                                    Array.ConstrainedCopy(inbuffer, startM - prevstartm + 1, d.vals, d.BIdx, d.packetLen)
                                End If
                                If (startM + prevstartm) < inBufferIdx Then
                                    startM += prevstartm
                                Else
                                    ' my new search code so we find the first M in the last wirepacketlen bytes of the array
                                    Exit While
                                End If

                                ' Start to saw the process and looking for a whole packet length of 2 Ms
                            ElseIf sawStartM = 1 Then
                                ' saw a start but make sure its followed by the next one
                                sawStartM += 1
                                If (startM + prevstartm) < inBufferIdx Then
                                    startM += prevstartm
                                Else
                                    ' my new search code so we find the first M in the last wirepacketlen bytes of the array
                                    Exit While
                                End If
                                ' = 0 means we are looking for the first start marker
                            Else
                                ' check for start marker, & ensure wire packet does't extend past end of block
                                If (startM + prevstartm) >= inBufferIdx Then
                                    Exit While
                                End If
                                If inbuffer(startM + prevstartm) = &HEE Then
                                    sawStartM = 1
                                    startM += prevstartm
                                Else
                                    startM += 1
                                    If startM = inBufferIdx Then
                                        ' my new search code so we find the first M in the last wirepacketlen bytes of the array
                                        Exit While
                                    End If
                                End If
                            End If
                        Else
                            ' lost sync: look for two start markers one wire packet apart
                            sawStartM = 0
                            ' Resync by finding two markers exactly one wire packet apart and
                            ' restarting at the second with sawStartM = 1. The state-1 branch then
                            ' wants a third marker before any packet is copied.
                            For startM = startM To inBufferIdx - prevstartm - 1
                                If inbuffer(startM) = &HEE AndAlso inbuffer(startM + prevstartm) = &HEE Then
                                    sawStartM = 1
                                    startM += prevstartm
                                    Continue While
                                End If
                            Next
                            ' No pair found, so startM stays just past the last position tested
                            ' and only bytes that could still start a pair are kept.
                            Exit While
                        End If
                    End While
                    ' copy left over bytes to start of buffer. doesn't happen often so its ok
                    Array.ConstrainedCopy(inbuffer, startM, inbuffer, 0, (inBufferIdx - startM))
                    inBufferIdx -= startM
                End If
            Loop While COMPort.BytesToRead > prevstartm
        Catch e As Exception
            Tracer(e.ToString, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for the bytes 11, 253 and takes the ASCII text after them, up to the next 238 byte, as
    ''' cfgstr.
    ''' </summary>
    Private Sub ioCfg()
        Try
            Dim i As Integer, j As Integer
            Do
                inBufferIdx += COMPort.Read(inbuffer, inBufferIdx, Math.Min(COMPort.BytesToRead, (inMax - inBufferIdx)))
                If inBufferIdx > (inMax - 50) Then
                    inBufferIdx = 0
                    Tracer("Forced to reset inbuffer", 1)
                End If
                ' Only headers starting at least 200 bytes before the end are scanned, so text
                ' still arriving is not cut short. With inBufferIdx 500 and no header found, i
                ' ends at 301 and the last 199 bytes move to the front. Below 200 bytes nothing is
                ' scanned or moved.
                For i = 0 To inBufferIdx - 200
                    If inbuffer(i) = 11 AndAlso inbuffer(i + 1) = 253 Then
                        i += 2
                        For j = i To inMax
                            If inbuffer(j) = 238 Then
                                Exit For
                            End If
                        Next
                        Dim c As New System.Text.ASCIIEncoding()
                        cfgstr = c.GetString(inbuffer, i, j - i)
                        Tracer(String.Format("Found string {0} at {1} len={2}", cfgstr, i, j - i), 0)
                    End If
                Next
                Array.ConstrainedCopy(inbuffer, i, inbuffer, 0, inBufferIdx - i)
                inBufferIdx -= i
            Loop While COMPort.BytesToRead > 200
        Catch e As Exception
            Tracer(e.ToString, 1)
        End Try


    End Sub

    ''' <summary>
    ''' Sends the getConfig command up to three times, waiting 200, 400 then 800 ms (1.4 s in all)
    ''' for ioCfg on the event thread to set cfgstr. cfgstr is cleared first so an earlier string
    ''' cannot count as a reply.
    ''' </summary>
    Function getCfgStr()
        Try
            Tracer("sending getcfg cmd", 0)
            cfgstr = Nothing
            ioMode = 1
            ' send a getConfig command
            doSend(255, 2)
            ' wait for it to return
            Threading.Thread.Sleep(200)
            If cfgstr IsNot Nothing Then Return True
            ' re-send a getConfig command
            Tracer("resending cmd try=1", 0)
            doSend(255, 2)
            ' wait for it to return
            Threading.Thread.Sleep(400)
            If cfgstr IsNot Nothing Then Return True
            ' re-send a getConfig command
            Tracer("resending cmd try=2", 0)
            doSend(255, 2)
            ' wait for it to return
            Threading.Thread.Sleep(800)
            If cfgstr IsNot Nothing Then Return True
        Catch e As Exception
            Tracer(e.ToString, 1)
        End Try
        Tracer("No configuration string found", 1)
        Return False
    End Function

    'Try to open the proper port 
    Function openPort(ByRef startN As String, ByVal br As Integer, ByVal rt As Integer, ByRef s As Status)
        While findPort(startN, br)
            If s IsNot Nothing Then s.add("Trying " + startN + "...", 10)
            ' this try catches cases where the propeller is present and open
            ' but returns a comm error, this just means keep trying until it works.
            Try
                ' move try down here because we'll get errors due to the port still being held by the old one
                stopIO()
                ' stopIO has closed the port, so buffer size, threshold, rate and name can be
                ' changed before Open.
                COMPort.ReadBufferSize = 32000
                COMPort.ReceivedBytesThreshold = rt
                COMPort.BaudRate = br
                COMPort.PortName = startN
                COMPort.Open()
                COMPort.DiscardOutBuffer()
                COMPort.DiscardInBuffer()
                Tracer("Opened port: " + startN, 0)
                Application.DoEvents()
                Threading.Thread.Sleep(20)
                inBufferIdx = 0
                Return True
            Catch e As InvalidOperationException
                If s IsNot Nothing Then s.addL("Port in use", 1)
                Tracer("port in use" + startN + e.ToString, 0)
                ' stay in loop      
            Catch e As ArgumentOutOfRangeException
                If s IsNot Nothing Then s.addL("No 2mbps connection-Arg", 1)
                Tracer("invalid baud rate" + startN, 0)
                ' stay in loop  
            Catch e As IO.IOException
                ' occurs when we change speeds too quickly. solution: do nothing and try again
                If s IsNot Nothing Then s.addL("No 2mbps connection-IO", 1)
                Tracer("invalid baud rate" + startN, 0)
                ' stay in loop  
            Catch e As Exception
                If s IsNot Nothing Then s.addL(e.ToString, 1)
                Tracer("Could not open port: " + startN, 0)
                ' stay in loop                   
            End Try

        End While
        ' couldn't get a working propeller.  close com port and give up
        Tracer("No more ports to try", 0)
        Return False
    End Function

    ''' <summary>
    ''' With startN Nothing this picks the first candidate, otherwise the one after startN. A forced
    ''' port name (COMn, or /dev/... off Windows) is returned once only, so openPort tries it a
    ''' single time. If startN is no longer listed, IndexOf gives -1 and the scan restarts at the
    ''' first port.
    ''' </summary>
    Public Function findPort(ByRef startN As String, ByVal br As Integer) As Object
        Dim i As Integer, startPort As Integer
        Dim Ports As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.Ports.SerialPortNames
        Dim forced As Boolean = portName.StartsWith("COM") OrElse portName.StartsWith("/dev/")

        If startN Is Nothing Then
            ' brand new, first time here
            If portName = "Auto" Then
                startPort = 0
            Else
                If forced Then
                    ' if forced com port just return
                    startN = portName
                    Return True
                Else
                    Tracer("Bad portname" + portName, 1)
                    Return False
                End If
            End If
        Else
            ' we are working our way thru port list
            If forced Then Return False
            If portName = "Auto" Then
                startPort = Ports.IndexOf(startN) + 1
            Else
                Tracer("Bad portname" + portName, 1)
                Return False
            End If
        End If
        For i = startPort To Ports.Count - 1
            startN = Ports(i)
            Return True
        Next
        Ports = Nothing
        Return False
    End Function
    Sub stopIO()
        ' Mode 0 is set first, so the handler discards rather than parses anything arriving while
        ' closing.
        ioMode = 0
        connected = False
        onMainThread(Sub()
                         mf.SConnectB.Checked = False
                         mf.CstatusL.Text = ""
                     End Sub)
        Try
            If COMPort.IsOpen Then Tracer("Closed comport", 0)
            COMPort.Close()
            Application.DoEvents()
            Threading.Thread.Sleep(200)
        Catch ex As Exception
            Tracer("Comport was closed", 0)
        End Try
    End Sub

    Sub startIO()
        If Not connected Then
            Dim s As New Status
            s.func = AddressOf doStartIO
            s.ShowDialog()
            If s.result = 0 Then Return
            dch.updateChUI(True)
            ' A packet length above 1 selects marker-framed packets (mode 3); otherwise raw bytes
            ' go straight into d.vals (mode 2).
            If d.packetLen > 1 Then
                ioMode = 3
            Else
                ioMode = 2
            End If
        End If
        mf.CstatusL.Text = String.Format("Connected to {0} at {1} Mbps.  Reading {2} channels", portName, baud / 1000000, d.numCh)
        Tracer(String.Format("connected! pl={0}", d.packetLen), 0)
        connected = True
        mf.SConnectB.Checked = True
        If dch.syncVars Then gr.doGraph = True
    End Sub
    Function doStartIO(ByVal s As Status)
        Dim prt As String = Nothing
        Dim chip As Byte
        If pio.ignoreA = 1 Then pio.ignoreA = 0
        ' if propeller is currently sending data stop it so io works
        s.addL("Looking for a Viewport Object to connect to:", 0)
        Try
            Control.CheckForIllegalCrossThreadCalls = False
            ' the below code will automatically select the port (only 1 expected)
            d.fileMode = False
            While openPort(prt, baud, 1, s)
                ' keep reoepning the port unless timeout waiting for cfg msg
                Try
                    If getCfgStr() Then
                        ' Back to mode 0 until startIO picks the data mode, so data arriving
                        ' meanwhile is discarded.
                        ioMode = 0
                        portName = prt
                        Dim perror As String = Nothing
                        onMainThread(Sub() perror = dch.ProcessCfg(cfgstr, s))
                        If perror IsNot Nothing Then
                            stopIO()
                            s.addL(vbCrLf + "Error in configuration string:" & perror, 0)
                            s.addL("Please correct and re-upload applet", 100)
                            Return 0
                        End If
                        Return 1
                    Else
                        Tracer("no cfg", 0)
                    End If
                Catch e As IO.IOException
                    Tracer("ioexception for port " + prt, 0)
                Catch e As Exception
                    Tracer(prt + e.ToString, 1)
                End Try
                ' timeout so close this port
                stopIO()
                s.addL("Opened, but no Viewport Object found", 10)
            End While
        Catch e As Exception
            Tracer(e.ToString, 1)
        End Try
        ' If we are here then we didn't find a Prop using P30
        ' try again the old way (pre protoshell)
        mf.CstatusL.Text = String.Format("Problem connecting to {0}", prt)
        s.addL("", 0)
        ' This only tells apart no chip (0) from a chip without the expected object, and both
        ' paths return 0.
        chip = doGetVersion(s)
        If chip = 0 Then
            s.add(vbCrLf + "Please make sure your Propeller is turned on and connected via USB to this PC", 100)
        Else
            stopIO()
            s.add(vbCrLf + vbCrLf + "Propeller found on " + portName + " but could not communicate with a Viewport Object." + vbCrLf, 100)
            s.addL("Please load a Propeller Program that uses a Viewport Object.", 0)
            s.addL("You can load Viewport Applets using the Load Button", 100)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Every command is three bytes: 0, ctrl, val. Any write failure surfaces as ArgumentException,
    ''' so callers see a single error type.
    ''' </summary>
    Sub doSend(ByVal ctrl As Byte, ByVal val As Byte)
        Dim data(3) As Byte
        Try
            data(0) = 0
            data(1) = ctrl
            data(2) = val
            COMPort.Write(data, 0, 3)
        Catch e As Exception
            Throw New ArgumentException("Not Connected")
        End Try
    End Sub
    ''' <summary>
    ''' Accepts true/false, $hex, %binary, or a number for Val. An empty string fails at s(0) and,
    ''' like a closed port, ends in the catch with the connect message.
    ''' </summary>
    Public Function send(ByVal s As String, ByVal bp As Byte)
        Dim v As Integer

        Try
            If s.ToLower() = "true" Then
                v = 1
            ElseIf s.ToLower() = "false" Then
                v = 0
            ElseIf s(0) = "$" Then
                v = Int32.Parse(s.Substring(1), Globalization.NumberStyles.HexNumber).ToString()
            ElseIf s(0) = "%" Then
                v = Convert.ToUInt32(s.Substring(1), 2)
            Else
                v = Val(s)
            End If
            If d.isbyte(bp) Then
                ' Byte channels get a value in 0..254: 255 sends 0, and -3 sends 3.
                v = Math.Abs(v) Mod 255
                doSend(d.bOffset(bp), v)
                mf.SendL.Text = String.Format("Sent byte {0} to {1}", v, d.name(bp))
            Else
                doSendInt(d.bOffset(bp), v)
                mf.SendL.Text = String.Format("Sent long {0} to {1}", v, d.name(bp))
            End If
        Catch e As Exception
            Tracer(e.ToString, 1)
            msg("Please connect to Propeller before sending data")
        End Try
        Return v
    End Function

    ''' <summary>
    ''' BitConverter gives the low byte first, so offset bp+3 gets the high byte and is written
    ''' first. For &amp;H12345678, bp+3 gets &amp;H12 and bp gets &amp;H78 last.
    ''' </summary>
    Sub doSendInt(ByVal bp As Byte, ByVal sI As Integer)
        Dim data() As Byte = BitConverter.GetBytes(sI)
        doSend(bp + 3, data(3))
        doSend(bp + 2, data(2))
        doSend(bp + 1, data(1))
        doSend(bp, data(0))
    End Sub

    Private Sub tbyte(ByVal [b] As Byte, ByRef wbf() As Byte, ByRef wp As Integer)
        wbf(wp) = [b]
        wp += 1
    End Sub


    ''' <summary>
    ''' Sends a 32-bit value as 11 bytes of 3 bits each, low bits first. Each byte starts at
    ''' &amp;H92; bit 0 adds 1, bit 1 adds 8, bit 2 adds 64. The 11th byte carries bits 30 and 31
    ''' and gets &amp;H60 in place of a third bit. For x = 5 the bytes are &amp;HD3, nine of
    ''' &amp;H92, then &amp;HF2.
    ''' </summary>
    Private Sub TLong(ByVal x As Integer, ByRef wbf() As Byte, ByRef wp As Integer)
        Dim b As Byte
        For k As Integer = 0 To 10
            b = &H92
            If (x And 1) Then b += 1
            If (x And 2) Then b += 8
            If (k = 10) Then
                b += &H60
            ElseIf (x And 4) Then
                b += 64
            End If
            tbyte(b, wbf, wp)
            x >>= 3
        Next
    End Sub
    Sub readB(ByRef b() As Byte, ByVal n As Integer)
        Dim got As Integer = 0
        Try
            ' Each read adds to what the earlier ones brought.
            For i As Integer = 0 To 5
                got += COMPort.Read(b, got, n - got)
                If got = n Then Return
            Next
        Catch e As Exception
        End Try
        Tracer("Couldn't read from Propeller", 1)
        Return
    End Sub

    Sub loadRam(ByVal f As String)
        fname = f
        Tracer(fname.Substring(fname.LastIndexOf("\") + 1), 0)
        Dim s As New Status
        s.func = AddressOf doloadRam
        s.ShowDialog()
        If s.result = 0 Then Return
        d.cPacketMid = 0.0F
        startIO()
        Tracer("ok", 0)
        inmsg = False
        Return
    End Sub

    ''' <summary>
    ''' The file is read as little-endian 32-bit longs into longm, which holds 1001; a longer file
    ''' ends in the catch as a file problem. The upload is upMode, the count n, then each long, all
    ''' in TLong form: 11*(n+2) bytes, e.g. 11,033 for 1001 longs.
    ''' </summary>
    Function doloadRam(ByVal s As Status)
        Dim wbf(66000) As Byte
        Dim x(10) As Byte
        Dim wpos As Integer
        Dim n As Integer = 0
        Dim longm(1000) As Integer
        Dim i As Integer
        Dim msg As String

        inmsg = True
        s.addL("Loading to Propeller: " + fname.Substring(fname.LastIndexOf("\") + 1), 0)
        ' copy file to memory
        Try
            Using b As BinaryReader = New BinaryReader(File.OpenRead(fname))
                For j As Integer = 1 To (b.BaseStream.Length / 4)
                    longm(n) = b.ReadInt32()
                    n += 1
                Next
            End Using
        Catch e As Exception
            s.addL("Problem with file:" + fname, 0)
            Return 0
        End Try
        ' Two attempts in all, and each one resets the chip again through doGetVersion.
        For retry As Integer = 0 To 1
            Try
                msg = Nothing
                ' doGetVersion resets the chip and leaves the port open in mode 4, so replies to
                ' doRbit collect in inbuffer.
                If doGetVersion(s) = 0 Then
                    s.addL("Could not find Propeller", 5)
                    Continue For
                End If
                ' Cleared so the first reply byte lands at index 0, the index doRbit checks first.
                inBufferIdx = 0
                wpos = 0
                TLong(upMode, wbf, wpos)
                TLong(n, wbf, wpos)
                For i = 0 To n - 1
                    TLong(longm(i), wbf, wpos)
                Next
                COMPort.Write(wbf, 0, wpos)
                doRbit(s, 0)
                ' Mode 3 waits for two more replies, at indexes 1 and 2.
                If upMode = 3 Then
                    s.addL("Writing EEPROM", 10)
                    doRbit(s, 1)
                    s.addL("Verifying EEPROM", 10)
                    doRbit(s, 2)
                End If
                stopIO()
                s.addL("Success", 100)
                Return 1
            Catch e As Exception
                Tracer(e.ToString, 1)
                s.addL("Communication Problem", 0)
                ' but try 2nd time
            End Try
        Next
        stopIO()
        s.addL("Did not upload applet.  Please try again", 100)
        Tracer("Did not get crc", 0)
        Return 0
    End Function
    ''' <summary>
    ''' Sends &amp;HF9 every 20 ms, up to 201 times (about 4 s), until reply byte inn has arrived
    ''' and passes the check. Otherwise it throws, which doloadRam catches.
    ''' </summary>
    Sub doRbit(ByRef s As Status, ByVal inn As Integer)
        Dim x(2) As Byte
        x(0) = &HF9
        For j As Integer = 0 To 200
            COMPort.Write(x, 0, 1)
            Threading.Thread.Sleep(20)
            If inBufferIdx > inn Then
                If Asc(inbuffer(inn)) = 50 Then
                    Tracer("got crc on " + j.ToString, 0)
                    Return
                End If
            End If
        Next
        Throw New ArgumentException("Couldn't program Propeller")
    End Sub

    Function getVersion()
        Dim v
        Dim s As New Status
        s.func = AddressOf doGetVersion
        s.ShowDialog()
        v = s.result
        If v = 0 Then
            Return False
        End If
        stopIO()
        Return v
    End Function
    ''' <summary>
    ''' The local portName walks the port list, and Me.portName is set only when a chip answers.
    ''' </summary>
    Function doGetVersion(ByVal s As Status)
        Dim wbf(600) As Byte
        Dim i As Integer
        Dim wpos As Integer
        Dim portName As String = Nothing
        Dim chip As Byte = 0
        Dim lfsr As Integer

        s.addL("Looking for Propeller:", 0)
        While openPort(portName, 115200, 1, s)
            Try
                ' first lets pulse the DTR to reset the Propeller
                ' dtr connected directle to rest on Parallax Board
                COMPort.DtrEnable = True
                Threading.Thread.Sleep(25)
                COMPort.DtrEnable = False
                ' now give it 100ms to start listening on the serial port
                Threading.Thread.Sleep(100)
                ' formulate the 250 byte propeller test packet that will
                ' let us know if we have a propeller out there (and maybe also its revision)
                wpos = 0
                ' The request is &HF9, then 250 bytes that each carry one LFSR bit as &HFE or
                ' &HFF, then 258 &HF9 bytes, matching the 258 reply bytes waited for below.
                tbyte(&HF9, wbf, wpos)
                lfsr = &H50
                For i = 1 To 250
                    tbyte(IterateLFSR(lfsr) Or &HFE, wbf, wpos)
                Next
                For i = 1 To 250 + 8
                    tbyte(&HF9, wbf, wpos)
                Next

                ioMode = 4
                Tracer("send getversion command", 0)
                COMPort.Write(wbf, 0, wpos)
                ' Polled every 20 ms, 51 times, roughly one second per port.
                For i = 0 To 50
                    Threading.Thread.Sleep(20)
                    ' The last eight reply bytes minus &HFE give one bit each. Each new bit enters
                    ' at bit 7 and shifts down, so the first of the eight ends in bit 0. Bytes
                    ' &HFF then seven &HFE give chip 1. Only 1..99 counts as found.
                    If inBufferIdx >= 258 Then
                        For j As Integer = 0 To 7
                            chip = CByte((chip >> 1) And &H7F) Or CByte(((inbuffer(inBufferIdx - 8 + j) - &HFE) << 7))
                        Next
                        Tracer(String.Format("Found Prop v{0} on {1} try {2} loc{3}", Str(chip), portName, i, inBufferIdx), 0)
                        If chip > 0 And chip < 100 Then
                            Me.portName = portName
                            s.add(String.Format("Found Propeller v{0} on {1}" + vbCrLf, Str(chip), portName), 10)
                            Return chip
                        End If
                    End If
                Next
            Catch ex2 As TimeoutException
                Tracer("Timeout from Propeller", 0)
            Catch ex As Exception
                Tracer(ex.ToString, 1)
            End Try
            Tracer("No Version Reply", 0)
            s.addL("No Propeller", 0)
        End While
        Threading.Thread.Sleep(500)
        stopIO()
        Return 0
    End Function
    ''' <summary>
    ''' This needs an explicit port name, since with Auto there is no port to reset. The port is
    ''' opened only to pulse DTR and is closed again.
    ''' </summary>
    Function restartProp(ByVal pn)
        Tracer("restart " & pn, 0)
        If pn = "Auto" Then
            mf.CstatusL.Text = String.Format("Can't reset with AUTO COM setting")
            Return False
        End If
        Try
            stopIO()
            COMPort.BaudRate = 115200
            COMPort.PortName = pn
            COMPort.Open()
            ' first lets pulse the DTR to reset the Propeller
            COMPort.DtrEnable = True
            Threading.Thread.Sleep(25)
            COMPort.DtrEnable = False
            Threading.Thread.Sleep(100)
            stopIO()
            Return True
        Catch e As Exception
            Tracer(e.ToString, 1)
            mf.CstatusL.Text = String.Format("Could not restart propeller")
            Return False
        End Try
    End Function
    ' this function will match the bits comming off of the lfsr byte below
    Private Function IterateLFSR(ByRef lfsr As Byte)
        ' Returns bit 0 as it was before the step. The new bit 0 is the XOR of old bits 7, 5, 4
        ' and 1, and the ByRef lfsr advances on every call.
        Dim b As Byte = (lfsr And &H1)
        lfsr = ((lfsr << 1) And &HFF) Or (((lfsr >> 7) Xor (lfsr >> 5) Xor (lfsr >> 4) Xor (lfsr >> 1)) And &H1)
        Return b
    End Function


End Class
