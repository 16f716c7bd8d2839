''' <summary>The main window at start, the timescale and the graph's layout.</summary>
Public Class MainWindowTests
    <Fact>
    Public Sub StartsWithTheTimescaleListAndStepsIt()
        OnUI(Sub()
                 ' The list has one entry per gr.timediv. Index 0 is 50 ns, index 13 is 1 ms and
                 ' index 24 is 5 s.
                 Assert.Equal(gr.timediv.Length, mf.TimeL.Items.Count)
                 Assert.Equal("50 ns/div", mf.TimeL.Items(0))
                 Assert.Equal("1 ms/div", mf.TimeL.Items(13))
                 Assert.Equal("5 s/div", mf.TimeL.Items(24))
                 mf.TimeL.SelectedIndex = 2
                 ' A second window, built and disposed at once, starts in the Disconnected state.
                 Using f As New MainForm
                     Assert.Equal("Disconnected", f.CstatusL.Text)
                 End Using
                 ' From index 2, TimeUB gives "500 ns/div". gr.timeScreen is then 0.000005, ten
                 ' times 500 ns.
                 mf.TimeUB.PerformClick()
                 Assert.Equal("500 ns/div", mf.TimeL.Text)
                 Assert.Equal(0.000005, gr.timeScreen, 9)
                 mf.TimeDB.PerformClick()
                 mf.TimeDB.PerformClick()
                 mf.TimeDB.PerformClick()
                 mf.TimeDB.PerformClick()
                 ' Three TimeDB presses reach index 0, and the fourth leaves it there.
                 Assert.Equal(0, mf.TimeL.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub SetTimeScaleTakesTextOrSeconds()
        OnUI(Sub()
                 ' Text without spaces and with "us" is accepted and shown as "20 µs/div".
                 ' "3ms/div" is not in the list, so the call returns False.
                 Assert.True(mf.setTimeScale("20us/div"))
                 Assert.Equal("20 µs/div", mf.TimeL.Text)
                 Assert.False(mf.setTimeScale("3ms/div"))
                 ' 0.0015 s selects "2 ms/div". 100 s, beyond every entry, sets index 0.
                 mf.setTimeScale(CSng(0.0015))
                 Assert.Equal("2 ms/div", mf.TimeL.Text)
                 mf.setTimeScale(CSng(100))
                 Assert.Equal(0, mf.TimeL.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub SciStringScalesToAPrefix()
        Assert.Equal("1 ms/div", sciString(0.001, "{0} {1}s/div"))
        Assert.Equal("50 ns/div", sciString(CSng(0.00000005), "{0} {1}s/div"))
        Assert.Equal("1 µs/div", sciString(CSng(0.000001), "{0} {1}s/div"))
        ' The format "{0:f2} {1}" turns -2500 into "-2.50 k". A zero gets no prefix.
        Assert.Equal("-2.50 k", sciString(-2500, "{0:f2} {1}"))
        Assert.Equal("0 s", sciString(0, "{0} {1}s"))
    End Sub

    <Fact>
    Public Sub ResizeLaysOutAGraphTheDrawingCodeUses()
        OnUI(Sub()
                 gr.resize(700, 400)
                 ' At 700 by 400, lx lies right of rt, dx lies right of lx, and dx + 80 still fits
                 ' within 700.
                 Assert.True(gr.numpts > 0 And gr.numpts <= 500)
                 Assert.Equal(gr.lt + gr.numpts, gr.rt)
                 Assert.True(gr.lx > gr.rt And gr.dx > gr.lx And gr.dx + 80 <= 700)
                 Assert.Equal(gr.bot - gr.top, gr.h)
                 Assert.True(gr.bot < 400 And gr.top > 6)
                 ' All 29 pairs, 58 points in total, lie inside the plot. Y may rise up to h \ 32
                 ' above top.
                 For s As Integer = 0 To 28
                     For Each p As Point In {gr.grid(s * 2), gr.grid(s * 2 + 1)}
                         Assert.InRange(p.X, gr.lt, gr.rt)
                         Assert.InRange(p.Y, gr.top - gr.h \ 32, gr.bot)
                     Next
                 Next
                 Dim pic As Bitmap = gr.makePic()
                 Assert.Equal(gr.dx, pic.Width)
                 ' The test expects gray a tenth of the way across and one pixel below the middle.
                 Assert.Equal(Color.Gray.ToArgb, pic.GetPixel(gr.lt + gr.numpts \ 10, (gr.top + gr.bot) \ 2 + 1).ToArgb)
                 gr.resize(2000, 900)
                 ' Even at 2000 wide, numpts stops at 500.
                 Assert.Equal(500, gr.numpts)
                 ' The window's own size is restored so that later tests draw at the usual layout.
                 gr.resize(mf.Pic.Width, mf.Pic.Height - mf.TimeScroll.Height)
             End Sub)
    End Sub

    <Fact>
    Public Sub StatsTakeOnlyTheSamplesShown()
        OnUI(Sub()
                 ' Sets up one viewed channel, a, for doStats to work on.
                 Assert.Null(dch.ProcessCfg("a+", New Status))
                 For i As Integer = 0 To 49
                     gr.forx(0, i) = 10 + i
                 Next
                 gr.forxn = 49
                 gr.doStats()
                 Assert.Equal({10, 59}, {d.min(0), d.max(0)})
                 ' 50 values from 10 to 59 have an average of (10 + 59) / 2 = 34.5.
                 Assert.Equal(34.5F, d.avg(0))
                 ' With forxn at 0, only forx(0, 0) = 10 counts.
                 gr.forxn = 0
                 gr.doStats()
                 Assert.Equal(10.0F, d.avg(0))
                 ' From 100 samples on, 101 spread over them (0, 2, ... 200) less the 3 lowest and highest.
                 For i As Integer = 0 To 200
                     gr.forx(0, i) = i
                 Next
                 gr.forxn = 200
                 gr.doStats()
                 ' From 0, 2, ... 200, dropping 0, 2, 4 and 196, 198, 200 leaves 6 to 194, with an
                 ' average of 100.
                 Assert.Equal({6, 194}, {d.min(0), d.max(0)})
                 Assert.Equal(100.0F, d.avg(0))
             End Sub)
    End Sub
End Class
