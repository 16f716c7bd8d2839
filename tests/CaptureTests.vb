Imports System.IO

''' <summary>Saving and loading captures: CSV, WAV with its stored layout, GIF.</summary>
Public Class CaptureTests
    ''' <summary>
    ''' Every file these tests write goes into one fixed folder under the temp directory, so a later
    ''' run overwrites the files an earlier run left there.
    ''' </summary>
    Dim dir As String = Path.Combine(Path.GetTempPath(), "capture-tests")

    Public Sub New()
        ' CreateDirectory does nothing when the folder already exists, so building the class again
        ' for each test is harmless.
        Directory.CreateDirectory(dir)
    End Sub

    ''' <summary>A CSV in savecsv's layout with two channels of n rows: v1 = 65536 * i, v2 = -3 * i.</summary>
    Private Function HandMadeCsv(ByVal n As Integer) As String
        ' The path is always the same. A second call overwrites the first file, as in
        ' WavSavedThenOpenedKeepsItsLayout, which loads 300 rows and then 5.
        Dim f As String = Path.Combine(dir, "hand.csv")
        Using w As New StreamWriter(f)
            ' The five header rows give the title, the channel count and the time value, followed
            ' by one column per channel for names, offsets, scales and IsDC flags. The tests
            ' expect opencsv to accept exactly this shape.
            w.WriteLine("Title,Hand,Channels,2,Time,0.01,LSA,False")
            w.WriteLine("Name,up,down")
            w.WriteLine("Offset,0,0")
            w.WriteLine("Scale,200,200")
            w.WriteLine("IsDC,True,True")
            For i As Integer = 0 To n - 1
                ' Row i holds 65536 * i, which changes only in the upper 16 bits, so channel 0
                ' comes back unchanged from the 16-bit WAV round trip. For n = 300 the last row is
                ' 299, 19595264, -897.
                w.WriteLine("{0},{1},{2}", i, 65536 * i, -3 * i)
            Next
        End Using
        Return f
    End Function

    ''' <summary>Each channel's samples in the capture buffer, oldest first.</summary>
    Private Function Samples(ByVal ch As Integer) As Integer()
        ' The packet count is d.BIdx \ d.packetLen, so any partial packet is dropped. Channel ch
        ' of packet p is read as an Int32 at p * packetLen + bOffset(ch). For example, if
        ' packetLen were 8 and bOffset(1) were 4, packet 3 of channel 1 would be read from bytes
        ' 28 to 31. Reading starts at byte 0, which matches the unwrapped-buffer check in the
        ' frame test.
        Return Enumerable.Range(0, d.BIdx \ d.packetLen).Select(Function(p) BitConverter.ToInt32(d.vals, p * d.packetLen + d.bOffset(ch))).ToArray
    End Function

    ''' <summary>The trace the drawing code made last, oldest first.</summary>
    Private Function Drawn(ByVal view As Integer) As Integer()
        ' gr.forxn is the last index, so there are forxn + 1 points. Reading forx(view, forxn - i)
        ' reverses the order, putting forx index 0 last. With forxn = 2 the result is forx(v,2),
        ' forx(v,1), forx(v,0).
        Return Enumerable.Range(0, gr.forxn + 1).Select(Function(i) gr.forx(view, gr.forxn - i)).ToArray
    End Function

    <Fact>
    Public Sub HandMadeCsvLoadsBothTraces()
        OnUI(Sub()
                 dch.opencsv(HandMadeCsv(300))
                 Assert.Equal({"up", "down"}, d.name)
                 Assert.Equal({"up", "down"}, mf.ChannelL.Items.Cast(Of String))
                 Assert.Equal(2, dch.numView)
                 Assert.True(gr.doGraph)
                 ' The buffer has to match every one of the 300 written values exactly, not only
                 ' the drawn ones.
                 Assert.Equal(Enumerable.Range(0, 300).Select(Function(i) 65536 * i), Samples(0))
                 Assert.Equal(Enumerable.Range(0, 300).Select(Function(i) -3 * i), Samples(1))
                 ' initLoop is called so that forx gets filled. The bounds use row 298 rather than
                 ' the largest row, 299, so the check still passes if the final row is not drawn.
                 d.initLoop()
                 Assert.True(Drawn(0).Max >= 298 * 65536)
                 Assert.True(Drawn(1).Min <= -3 * 298)
             End Sub)
    End Sub

    <Fact>
    Public Sub CsvSavedThenOpenedShowsTheSameTraces()
        OnUI(Sub()
                 dch.opencsv(HandMadeCsv(300))
                 Dim f As String = Path.Combine(dir, "saved.csv")
                 dch.savecsv(f)
                 ' The drawn traces are captured before opencsv replaces the buffer. The check on
                 ' the last point shows that view 0's trace reaches the end of the data.
                 Dim shown = {Drawn(0), Drawn(1)}
                 Assert.True(shown(0).Last >= 298 * 65536)
                 dch.opencsv(f)
                 Assert.Equal({"up", "down"}, d.name)
                 ' The reopened buffer has to equal the drawn trace in both count and order, not
                 ' the 300 rows of the hand-made file.
                 Assert.Equal(shown(0), Samples(0))
                 Assert.Equal(shown(1), Samples(1))
             End Sub)
    End Sub

    <Fact>
    Public Sub WavSavedThenOpenedKeepsItsLayout()
        OnUI(Sub()
                 dch.opencsv(HandMadeCsv(300))
                 ' Removing view 1 leaves one view, while both channel names stay. The reopened
                 ' file has to bring back that one-view layout.
                 dch.remove(1)
                 ' Index 22 is a timescale other than the one HandMadeCsv sets. OpenWAV has to
                 ' restore it from the side file.
                 mf.TimeL.SelectedIndex = 22
                 Dim f As String = Path.Combine(dir, "saved.wav")
                 dch.SaveWAV(f)
                 Assert.True(File.Exists(f & ".comments"))
                 Using r As New WaveStreamReader(f)
                     Assert.Equal(2S, r.Channels)
                     Assert.Equal(16S, r.BitsPerSample)
                     ' 298 * 2 * 2 = 1192 bytes, that is 298 frames of two 16-bit channels. Both
                     ' channels are written even though only one is viewed.
                     Assert.Equal(298 * 2 * 2, r.Length)
                 End Using
                 ' Loading 5 rows first resets the views and the buffer, so what follows must come
                 ' from OpenWAV, not from the 300-row load.
                 dch.opencsv(HandMadeCsv(5))
                 dch.OpenWAV(f)
                 Assert.Equal({"up", "down"}, d.name)
                 Assert.Equal(1, dch.numView)
                 Assert.Equal(0, dch.viewIdx(0))
                 Assert.Equal(22, mf.TimeL.SelectedIndex)
                 ' Only 298 frames were saved, so only that many packets are compared.
                 Assert.Equal(Enumerable.Range(0, 298).Select(Function(i) 65536 * i), Samples(0).Take(298))
             End Sub)
    End Sub

    <Fact>
    Public Sub WavWithAFrameChannelKeepsEachChannelInPlace()
        OnUI(Sub() mf.NewToolStripMenuItem.PerformClick())
        StartBoard(BoardTests.Cfg)
        Try
            ' Connecting must not raise any dialog.
            Assert.Empty(WithDialogs(Sub() Press(mf.SConnectB)))
            OnUI(Sub()
                     ' The value 300000 is written through edit row 0. The wait below then needs
                     ' d.getLast(1) to report it after more than 500 samples.
                     Panel("Edit", "T0").Text = "300000"
                     Press(Panel("Edit", "E0"))
                 End Sub)
            Assert.True(WaitFor(Function() d.getLast(1) = 300000 AndAlso d.numSamples() > 500))
        Finally
            ' Disconnect runs in Finally so that streaming stops before the buffer is read, and
            ' the settings are put back even if the wait fails.
            Disconnect()
        End Try
        OnUI(Sub()
                 ' SaveWAV starts at packet 0 of an unwrapped buffer; a row keeps a long's upper 16 bits.
                 Assert.False(d.wrapped)
                 Dim n As Integer = d.numSamples()
                 ' 300000 is &H493E0, and masking it leaves &H40000 = 262144. That is the value
                 ' expected once the edit has taken effect, after packet 400.
                 Dim level = Samples(1).Take(n).Select(Function(v) v And &HFFFF0000).ToArray
                 Assert.Contains(262144, level.Skip(400))
                 ' The frame is read as d.framesize Int32s from d.fastBuffer and masked the same
                 ' way as the level.
                 Dim frame = Enumerable.Range(0, d.framesize).Select(Function(i) BitConverter.ToInt32(d.fastBuffer, i * 4) And &HFFFF0000).ToArray
                 Dim f As String = Path.Combine(dir, "frame.wav")
                 dch.SaveWAV(f)
                 dch.OpenWAV(f)
                 Assert.Equal(level, Samples(1).Take(n))
                 ' After the round trip, channel 5 starts with the frame values and reads zero
                 ' from packet 400 to n.
                 Assert.Equal(frame, Samples(5).Take(frame.Length))
                 Assert.All(Samples(5).Skip(400).Take(n - 400), Sub(v) Assert.Equal(0, v))
             End Sub)
    End Sub

    <Fact>
    Public Sub ForeignWavLoadsOneChannelPerWavChannel()
        Dim f As String = Path.Combine(dir, "foreign.wav")
        ' With no .comments file, OpenWAV has no stored layout and must name the channels itself.
        File.Delete(f & ".comments")
        Using w As New BinaryWriter(File.Create(f))
            ' The RIFF size is 36 header bytes plus 400 data bytes. The Char arrays are ASCII, so
            ' each character writes one byte.
            w.Write("RIFF".ToCharArray) : w.Write(36 + 400) : w.Write("WAVEfmt ".ToCharArray)
            ' This is the fmt chunk: 16 bytes long, PCM format 1, 2 channels, 8000 Hz, a byte rate
            ' of 32000 = 8000 * 4, a block align of 4, and 16 bits per sample.
            w.Write(16) : w.Write(1S) : w.Write(2S) : w.Write(8000) : w.Write(32000) : w.Write(4S) : w.Write(16S)
            ' 400 data bytes make 100 frames of 4 bytes each.
            w.Write("data".ToCharArray) : w.Write(400)
            For i As Short = 0 To 99
                w.Write(CShort(i * 10)) : w.Write(CShort(-i))
            Next
        End Using
        OnUI(Sub()
                 dch.OpenWAV(f)
                 Assert.Equal({"ch1", "ch2"}, d.name)
                 Assert.Equal({"ch1", "ch2"}, mf.ChannelL.Items.Cast(Of String))
                 ' Each 16-bit value lands in the upper half of an Int32. Frame 3's 30 becomes
                 ' 1966080, and its -3 becomes -196608.
                 Assert.Equal(Enumerable.Range(0, 100).Select(Function(i) 65536 * 10 * i), Samples(0).Take(100))
                 Assert.Equal(Enumerable.Range(0, 100).Select(Function(i) -65536 * i), Samples(1).Take(100))
             End Sub)
    End Sub

    <Fact>
    Public Sub FileOfAnotherKindSaysItCouldNotBeRead()
        Dim f As String = Path.Combine(dir, "notes.wav")
        File.WriteAllText(f, "not a wave file at all")
        ' The opener has to show exactly one dialog with this text, and no others.
        Dim seen = WithDialogs(Sub() dch.OpenWAV(f))
        Assert.Equal({"Could not read from file " & f}, seen)
        ' The WAV reader itself refuses the file. Dispose is only reached if construction
        ' succeeds.
        Assert.Throws(Of WaveStreamException)(Sub() Call New WaveStreamReader(f).Dispose())
        ' A CSV holding only a short title row is refused with the same message.
        File.WriteAllText(Path.Combine(dir, "notes.csv"), "Title,x" & vbCrLf)
        seen = WithDialogs(Sub() dch.opencsv(Path.Combine(dir, "notes.csv")))
        Assert.Equal({"Could not read from file " & Path.Combine(dir, "notes.csv")}, seen)
    End Sub

    <Fact>
    Public Sub GifAndClipboardTakeThePicture()
        OnUI(Sub()
                 dch.opencsv(HandMadeCsv(300))
                 Dim f As String = Path.Combine(dir, "graph.gif")
                 ' The GIF keeps the picture's width, which the test expects to equal gr.dx.
                 gr.makePic().Save(f, Imaging.ImageFormat.Gif)
                 Using img As Image = Image.FromFile(f)
                     Assert.Equal(Imaging.ImageFormat.Gif.Guid, img.RawFormat.Guid)
                     Assert.Equal(gr.dx, img.Width)
                 End Using
                 ' The menu item is clicked on the UI thread, which the harness runs as STA. The
                 ' clipboard needs that.
                 mf.CopyToolStripMenuItem.PerformClick()
                 Assert.Equal("Copied graph to clipboard", mf.CstatusL.Text)
                 Assert.True(Clipboard.ContainsImage())
             End Sub)
    End Sub
End Class
