' Replacement for System.IO.Ports.SerialPort, compiled into the program off Windows only: Mono's
' class never raises DataReceived, throws on ReceivedBytesThreshold and cannot open a
' pseudo-terminal. This one opens PortName (a serial device or a pseudo-terminal such as the
' board stand-in's) through libc, and a reader thread queues what arrives and raises
' DataReceived. Only the members PropCom calls.
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace Global.System.IO.Ports
    Public Class SerialPort
        ''' <summary>
        ''' Raised with Nothing as its event arguments, where SerialPort passes a
        ''' SerialDataReceivedEventArgs, so a handler must not read e.
        ''' </summary>
        Public Event DataReceived As SerialDataReceivedEventHandler
        ''' <summary>
        ''' Never raised here; SerialPort raises it on line errors such as framing or parity faults.
        ''' </summary>
        Public Event ErrorReceived As SerialErrorReceivedEventHandler
        Public Property PortName As String = "COM1"
        ''' <summary>
        ''' Never applied to the device, unlike SerialPort, which sets the line's speed from it.
        ''' </summary>
        Public Property BaudRate As Integer = 9600
        ''' <summary>
        ''' Unused: the queue is unbounded, where SerialPort sizes its driver buffer from this
        ''' value.
        ''' </summary>
        Public Property ReadBufferSize As Integer = 4096
        Public Property ReceivedBytesThreshold As Integer = 1
        ''' <summary>Kept only: a pseudo-terminal has no DTR line.</summary>
        Public Property DtrEnable As Boolean
        Dim fd As Integer = -1
        Dim reader As Thread
        Dim received As New Queue(Of Byte)

        <StructLayout(LayoutKind.Sequential)>
        Private Structure PollFd
            Public fd As Integer
            Public events As Short
            Public revents As Short
        End Structure
        Private Const O_RDWR As Integer = 2, O_NOCTTY As Integer = &H100, O_NONBLOCK As Integer = &H800
        Private Const POLLIN As Short = 1, POLLOUT As Short = 4, EAGAIN As Integer = 11, EACCES As Integer = 13, EBUSY As Integer = 16
        <DllImport("libc", EntryPoint:="open", SetLastError:=True)>
        Private Shared Function sysOpen(ByVal path As String, ByVal flags As Integer) As Integer
        End Function
        <DllImport("libc", EntryPoint:="close")>
        Private Shared Function sysClose(ByVal fd As Integer) As Integer
        End Function
        <DllImport("libc", EntryPoint:="read", SetLastError:=True)>
        Private Shared Function sysRead(ByVal fd As Integer, ByVal buf() As Byte, ByVal count As IntPtr) As IntPtr
        End Function
        <DllImport("libc", EntryPoint:="write", SetLastError:=True)>
        Private Shared Function sysWrite(ByVal fd As Integer, ByVal buf As IntPtr, ByVal count As IntPtr) As IntPtr
        End Function
        <DllImport("libc", SetLastError:=True)>
        Private Shared Function poll(ByRef fds As PollFd, ByVal nfds As ULong, ByVal timeout As Integer) As Integer
        End Function

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return fd >= 0
            End Get
        End Property

        Public ReadOnly Property BytesToRead As Integer
            Get
                CheckOpen()
                SyncLock received
                    Return received.Count
                End SyncLock
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            Dim f As Integer = sysOpen(PortName, O_RDWR Or O_NOCTTY Or O_NONBLOCK)
            If f < 0 Then
                Dim errno As Integer = Marshal.GetLastWin32Error()
                If errno = EACCES OrElse errno = EBUSY Then Throw New UnauthorizedAccessException("Access to the port '" & PortName & "' is denied.")
                Throw New IOException("The port '" & PortName & "' does not exist or cannot be opened.")
            End If
            fd = f
            received.Clear()
            reader = New Thread(AddressOf ReadLoop)
            reader.IsBackground = True
            reader.Start(f)
        End Sub

        Public Sub Close()
            If Not IsOpen Then Return
            Dim f As Integer = fd
            fd = -1
            SyncLock received
                Monitor.PulseAll(received)
            End SyncLock
            ' Close may come from a DataReceived handler, which runs on the reader thread.
            If Thread.CurrentThread IsNot reader Then reader.Join(1000)
            sysClose(f)
        End Sub

        ''' <summary>Queues what arrives and raises DataReceived, until the port is closed.</summary>
        Private Sub ReadLoop(ByVal f As Object)
            Dim buf(4095) As Byte
            Dim p As PollFd
            While fd = f
                p.fd = f
                p.events = POLLIN
                p.revents = 0
                If poll(p, 1, 100) <= 0 OrElse fd <> f Then Continue While
                Dim n As Integer = sysRead(f, buf, New IntPtr(buf.Length)).ToInt32
                If n <= 0 Then
                    Thread.Sleep(20)
                    Continue While
                End If
                SyncLock received
                    For i As Integer = 0 To n - 1
                        received.Enqueue(buf(i))
                    Next
                    Monitor.PulseAll(received)
                    If received.Count < ReceivedBytesThreshold Then Continue While
                End SyncLock
                RaiseEvent DataReceived(Me, Nothing)
            End While
        End Sub

        ''' <summary>Waits for at least one byte, then reads up to count of those received.</summary>
        Public Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            CheckOpen()
            ' An offset and count running past the buffer also give ArgumentOutOfRangeException
            ' here, where SerialPort throws ArgumentException.
            If offset < 0 OrElse count < 0 OrElse offset + count > buffer.Length Then Throw New ArgumentOutOfRangeException("count")
            If count = 0 Then Return 0
            SyncLock received
                ' No ReadTimeout: this waits until data arrives or Close wakes it, where
                ' SerialPort throws TimeoutException once ReadTimeout passes.
                While received.Count = 0
                    Monitor.Wait(received)
                    CheckOpen()
                End While
                Dim n As Integer = Math.Min(count, received.Count)
                For i As Integer = 0 To n - 1
                    buffer(offset + i) = received.Dequeue()
                Next
                Return n
            End SyncLock
        End Function

        Public Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            CheckOpen()
            If offset < 0 OrElse count < 0 OrElse offset + count > buffer.Length Then Throw New ArgumentOutOfRangeException("count")
            Dim h As GCHandle = GCHandle.Alloc(buffer, GCHandleType.Pinned)
            Try
                Dim p As PollFd
                While count > 0
                    Dim n As Integer = sysWrite(fd, h.AddrOfPinnedObject + offset, New IntPtr(count)).ToInt32
                    If n > 0 Then
                        offset += n
                        count -= n
                    ElseIf Marshal.GetLastWin32Error() = EAGAIN Then
                        p.fd = fd
                        p.events = POLLOUT
                        ' Gives up after one second without room to write, whereas SerialPort's
                        ' WriteTimeout defaults to waiting forever.
                        If poll(p, 1, 1000) <= 0 Then Throw New TimeoutException("The write timed out.")
                    Else
                        Throw New IOException("Could not write to " & PortName)
                    End If
                End While
            Finally
                h.Free()
            End Try
        End Sub

        Public Sub DiscardInBuffer()
            CheckOpen()
            SyncLock received
                received.Clear()
            End SyncLock
        End Sub

        ''' <summary>Writes go straight to the port, so nothing waits to be sent.</summary>
        Public Sub DiscardOutBuffer()
            CheckOpen()
        End Sub

        Private Sub CheckOpen()
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
        End Sub
    End Class
End Namespace
