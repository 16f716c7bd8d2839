' Stand-in for a Propeller board running the data-link object, so the program can be tried
' without the board. It speaks on stdin/stdout; socat puts it at /dev/ttyUSB0:
'   socat pty,raw,echo=0,link=/dev/ttyUSB0 EXEC:"mono board.exe 'title:1ms/div:dso:a+,b%+,c='"
' It announces the configuration string it is given, streams packets of its variables laid out
' as that string declares them (the first counts packets, the others hold what the PC wrote),
' follows a frame channel with its frame, answers the boot handshake with version 1 and takes
' an applet load.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading

Module Board
    Dim cfg As String
    Dim mem(255) As Byte
    Dim packetLen, frameSize, frameOffset As Integer
    Dim firstIsByte As Boolean
    Dim streaming As Boolean = True
    Dim sendCfg As Boolean
    Dim output As Stream
    Dim input As New BlockingCollection(Of Integer)
    Dim pending As Integer = -1

    Sub Main(ByVal args() As String)
        cfg = args(0)
        Dim vars() As String = cfg.Split(":"c)
        Dim offset As Integer = 0
        For Each v As String In vars(vars.Length - 1).Split(","c)
            If offset = 0 Then firstIsByte = v.Contains("%")
            If v.Contains("*") Then frameSize = 400
            If v.Contains("^") Then frameSize = 1600
            If v.Contains("*") Or v.Contains("^") Then frameOffset = offset
            offset += If(v.Contains("%"), 1, 4)
        Next
        packetLen = offset
        output = Console.OpenStandardOutput()
        Dim reader As New Thread(AddressOf ReadInput)
        reader.IsBackground = True
        reader.Start()
        Dim streamer As New Thread(AddressOf Stream)
        streamer.IsBackground = True
        streamer.Start()
        Do
            Dim b As Integer = NextByte(Timeout.Infinite)
            If b < 0 Then Exit Do
            If b = 0 Then
                Dim ctrl As Integer = NextByte(1000), val As Integer = NextByte(1000)
                If ctrl = 255 Then
                    If val = 2 Then sendCfg = True
                ElseIf ctrl >= 0 And val >= 0 Then
                    mem(ctrl) = val
                End If
            ElseIf b = &HF9 Then
                Boot()
            End If
        Loop
    End Sub

    Sub ReadInput()
        Dim s As Stream = Console.OpenStandardInput()
        Dim buf(4095) As Byte
        Try
            Do
                Dim n As Integer = s.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                For i As Integer = 0 To n - 1
                    input.Add(buf(i))
                Next
            Loop
        Catch ex As IOException
        End Try
        Environment.Exit(0)
    End Sub

    ''' <summary>The next byte from the PC, or -2 after timeout ms.</summary>
    Function NextByte(ByVal timeout As Integer) As Integer
        Dim b As Integer
        If pending >= 0 Then
            b = pending
            pending = -1
            Return b
        End If
        If input.TryTake(b, timeout) Then Return b
        Return -2
    End Function

    ''' <summary>Writes to the PC; when socat has gone, the board goes too.</summary>
    Sub Send(ByVal bytes() As Byte)
        SyncLock output
            Try
                output.Write(bytes, 0, bytes.Length)
                output.Flush()
            Catch ex As IOException
                Environment.Exit(0)
            End Try
        End SyncLock
    End Sub

    ''' <summary>Packets, each after the marker &amp;HEE unless it is one byte, then the frame.</summary>
    Sub Stream()
        Dim count As Integer = 0
        Dim history(Math.Max(frameSize, 1) - 1) As Integer
        Dim sent As Integer = 0
        Do
            If Not streaming Then
                Thread.Sleep(5)
                Continue Do
            End If
            Dim p As New MemoryStream
            If sendCfg Then
                sendCfg = False
                p.WriteByte(11)
                p.WriteByte(253)
                Dim str() As Byte = Text.Encoding.ASCII.GetBytes(cfg)
                p.Write(str, 0, str.Length)
                p.WriteByte(238)
            End If
            count += 1
            Dim packet(packetLen - 1) As Byte
            Array.Copy(mem, packet, packetLen)
            If firstIsByte Then packet(0) = count And &HFF Else BitConverter.GetBytes(count).CopyTo(packet, 0)
            If packetLen > 1 Then p.WriteByte(&HEE)
            p.Write(packet, 0, packetLen)
            If frameSize > 0 Then
                history(count Mod frameSize) = If(firstIsByte, count And &HFF, count)
                Dim mask As Integer = BitConverter.ToInt32(mem, frameOffset)
                Dim value As Integer = BitConverter.ToInt32(mem, frameOffset + 4)
                Dim complete As Boolean = (history(count Mod frameSize) And mask) = value
                Dim block As New BinaryWriter(p)
                block.Write(0) : block.Write(0) : block.Write(0)
                block.Write(count)
                For i As Integer = 1 To frameSize
                    block.Write(history((count + i) Mod frameSize))
                Next
                block.Write(If(complete, count, count - 1))
                block.Write(0)
            End If
            SyncLock output
                If streaming Then Send(p.ToArray())
            End SyncLock
            sent += p.Length
            If sent >= 2000 Then
                sent = 0
                Thread.Sleep(10)
            End If
        Loop
    End Sub

    Function IterateLFSR(ByRef lfsr As Integer) As Integer
        Dim b As Integer = lfsr And 1
        lfsr = ((lfsr << 1) And &HFF) Or (((lfsr >> 7) Xor (lfsr >> 5) Xor (lfsr >> 4) Xor (lfsr >> 1)) And 1)
        Return b
    End Function

    ''' <summary>
    ''' The boot handshake: streaming stops, the PC's 250 LFSR bytes are checked, each &amp;HF9
    ''' after them is answered with one bit (&amp;HFE or &amp;HFF): the LFSR's next 250 bits, then
    ''' version 1 in 8 bits. A load may follow; with none within a second streaming goes on.
    ''' </summary>
    Sub Boot()
        SyncLock output
            streaming = False
        End SyncLock
        Dim lfsr As Integer = &H50
        For i As Integer = 1 To 250
            Dim b As Integer = NextByte(1000)
            If b <> (IterateLFSR(lfsr) Or &HFE) Then
                pending = b
                streaming = True
                Return
            End If
        Next
        For i As Integer = 0 To 257
            If NextByte(1000) <> &HF9 Then
                streaming = True
                Return
            End If
            Dim bit As Integer = If(i < 250, IterateLFSR(lfsr), (1 >> (i - 250)) And 1)
            Send(New Byte() {&HFE Or bit})
        Next
        ' A load's bytes are &H92 plus bits; anything else is a command, and streaming goes on.
        pending = NextByte(1000)
        If pending >= &H92 And pending <= &HFB Then
            Dim upMode As Long = TLong()
            Dim n As Long = TLong()
            For i As Integer = 1 To n
                If upMode < 0 Or n < 0 Then Exit For
                If TLong() < 0 Then n = -1
            Next
            For i As Integer = 1 To If(n < 0, 0, If(upMode = 1, 1, 3))
                If NextByte(5000) <> &HF9 Then Exit For
                Send(New Byte() {&HFE})
            Next
        ElseIf pending = -2 Then
            pending = -1
        End If
        streaming = True
    End Sub

    ''' <summary>
    ''' A long sent as 11 bytes of 3 bits each, low bits first (PropCom.TLong), as an unsigned
    ''' value; -1 if the bytes stop coming.
    ''' </summary>
    Function TLong() As Long
        Dim x As Long = 0
        For k As Integer = 0 To 10
            Dim b As Integer = NextByte(1000)
            If b < 0 Then Return -1
            Dim v As Integer = b - &H92
            Dim bits As Long = (v And 1) Or ((v >> 2) And 2)
            If k < 10 Then bits = bits Or ((v >> 4) And 4)
            x = x Or (bits << (3 * k))
        Next
        Return x
    End Function
End Module
