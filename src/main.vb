''' <summary>
''' The program's shared objects and helpers: the data buffer, the port, the graph, the channel
''' panel and the main window, the log, message boxes and SI-prefixed numbers.
''' </summary>
Module main
    Public Const maxCh As Integer = 16
    Public d As New data
    Public pio As New PropCom
    Public gr As New Graph
    Public dch As New Channels
    Public mf As MainForm
    Public inmsg As Boolean
    Public debugm As Boolean
    Public traceIt As String = ""
    Dim prefixes() As String = {"p", "n", "µ", "m", "", "k", "M", "G"}

    ''' <summary>
    ''' Adds a line to the log that File > Properties shows while My.Settings.doTrace is on.
    ''' </summary>
    Public Sub Tracer(ByVal text As String, ByVal level As Integer)
        If My.Settings.doTrace Then traceIt &= text & vbCrLf
    End Sub

    ''' <summary>
    ''' Runs action on the main window's thread. The connection's worker threads change the
    ''' window through it, as Mono's Windows Forms hangs or crashes on controls changed elsewhere.
    ''' </summary>
    Public Sub onMainThread(ByVal action As Action)
        If mf.InvokeRequired Then mf.Invoke(action) Else action()
    End Sub

    Public Sub msg(ByVal text As String)
        inmsg = True
        MsgBox(text)
    End Sub

    ''' <summary>
    ''' Scales the value to an SI prefix: the scaled number goes into the format as {0} and the
    ''' prefix as {1}, so sciString(0.001, "{0} {1}s/div") gives "1 ms/div".
    ''' </summary>
    Public Function sciString(ByVal value As Double, ByVal format As String) As String
        Dim p As Integer = 0
        If value <> 0 Then p = Math.Floor(Math.Log10(Math.Abs(value)) / 3 + 0.000001)
        p = Math.Max(-4, Math.Min(3, p))
        Return String.Format(format, Math.Round(value / 10 ^ (3 * p), 3), prefixes(p + 4))
    End Function
End Module
