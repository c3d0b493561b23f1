Imports TechAnal

Public Class LineChartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>The given closes from day 1, then the last two taking turns up to day 160.</summary>
    Private Shared Sub WriteCloses(ParamArray closes() As Single)
        Dim all As New List(Of Single)(closes)
        Do While all.Count < 160
            all.Add(all(all.Count - 2))
        Loop
        WriteStock(all.ToArray())
    End Sub

    ''' <summary>Low, top, direction and day of each of the first count lines, one after another.</summary>
    Private Shared Function Lines(ByVal count As Integer) As Single()
        Return Enumerable.Range(1, count).SelectMany(Function(k) {Tempor.Low(k), Tempor.Upp(k), Tempor.jnd(k), Tempor.Tno(k)}).ToArray()
    End Function

    <Fact>
    Public Sub RenkoBricksContinueTurnAndIgnoreSmallMoves()
        ' Day 3 fills two bricks, day 4 turns down, day 5 rises 20 yen (too little to turn) and
        ' day 6 turns up.
        WriteCloses(1000, 1010, 1035, 1005, 1025, 1030, 1025)
        Dim chart = OpenChart(New SelRenkou, "10")

        Assert.IsType(Of DrwRenkou)(chart)
        Assert.Equal(5, Tempor.Nren)
        Assert.Equal(New Single() {1000, 1010, 0, 2, 1010, 1020, 0, 3, 1020, 1030, 0, 3, 1010, 1020, 1, 4, 1020, 1030, 0, 6}, Lines(5))
        Assert.Equal(0, Tempor.Upp(6))
        Assert.Equal("5", Box(chart, 7))
        Assert.Equal("1030", Box(chart, 10))
    End Sub

    <Fact>
    Public Sub RenkoScrollArrowsMoveTheWindowTenBricks()
        ' A brick a day: 159 bricks, shown from 61 to 160; each arrow fires Scroll and EndScroll
        ' as a click does.
        WriteStock(Line(160, 1000, 10))
        Dim chart = OpenChart(New SelRenkou, "10")
        Dim bar = chart.Controls("HScrollBar1")
        Dim arrow = Sub(name As String) GetType(ScrollBar).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, Nothing)

        Assert.Equal({61, 160}, {Tempor.Rst, Tempor.Ren})
        arrow("SmallDecrement")
        Assert.Equal({51, 150, 51, 150}, {Tempor.Rst, Tempor.Ren, KabDim.Kst, KabDim.Ken})
        Assert.Equal("150", Box(chart, 8))
        arrow("SmallIncrement")
        ' The drawing (Kst to Ken) stops at the last brick.
        Assert.Equal({61, 160, 61, 159}, {Tempor.Rst, Tempor.Ren, KabDim.Kst, KabDim.Ken})
        ' A drag to 175 draws bricks 41 to 140 on the axis of the grid, which ends at 141.
        Drag(chart, 175)
        Assert.Equal({41, 140, 141}, {Tempor.Rst, Tempor.Ren, DrwGra.Xw1})
    End Sub

    <Fact>
    Public Sub NewPriceLinesTurnOnlyPastTheLastThree()
        ' Day 2 is unchanged; new highs on days 3, 4, 5 and 7; 1015 on day 8 stays above the
        ' lowest low of the last three lines, 1005 on day 9 breaks it; new lows follow (the chart
        ' needs ten lines).
        WriteCloses(1000, 1000, 1010, 1020, 1030, 1015, 1040, 1015, 1005, 995, 985, 975, 965, 955)
        Dim chart = OpenChart(New SelShinne, "3")
        Hover(chart, 5, 5)

        Assert.IsType(Of DrwShinne)(chart)
        Assert.Equal(10, Tempor.Nsin)
        Assert.Equal(New Single() {1000, 1010, 0, 3, 1010, 1020, 0, 4, 1020, 1030, 0, 5, 1030, 1040, 0, 7, 1005, 1030, 1, 9}, Lines(5))
        Assert.Equal(New Single() {995, 1005, 1, 10}, Lines(6).Skip(20))
        Assert.Equal({1, 100, 1, 10}, {Tempor.Rst, Tempor.Ren, KabDim.Kst, KabDim.Ken})
        Assert.Equal("1", Box(chart, 7))
        Assert.Equal("1000", Box(chart, 8))
    End Sub

    <Fact>
    Public Sub KagiLinesExtendAndTurnByTheWholeWidth()
        ' The first line starts on day 3, 30 yen up; it extends on day 4, falls 25 yen on day 5
        ' (no turn), turns on day 6, extends down on day 7 and turns up on day 9.
        WriteCloses(1000, 1020, 1030, 1050, 1025, 1020, 1010, 1035, 1040, 1030, 1035)
        Dim chart = OpenChart(New SelKagiasi, "30")

        Assert.IsType(Of drwKagiasi)(chart)
        Assert.Equal(3, Tempor.Nkgi)
        Assert.Equal(New Single() {1000, 1050, 0, 4, 1010, 1050, 1, 7, 1010, 1040, 0, 9}, Lines(3))
        Assert.Equal("3", Box(chart, 7))
        Assert.Equal("1040", Box(chart, 10))
    End Sub

    <Fact>
    Public Sub KagiDragDrawsThePageOfItsGridInItsScale()
        ' A line a day from day 2, between 2000 and 2040 but for lines 31 to 36, which reach 3040.
        WriteStock(Enumerable.Range(1, 160).Select(Function(d) CSng(If(d >= 32 And d <= 36, 3000, 2000) + If(d Mod 2 = 0, 40, 0))).ToArray())
        Dim chart = OpenChart(New SelKagiasi, "30")
        Drag(chart, 170)

        Assert.Equal(3040, Tempor.Upp(31))
        Assert.Equal({31, 130}, {Tempor.Rst, Tempor.Ren})
        Assert.InRange(Tempor.Upp(31), DrwAxe.Ymin, DrwAxe.Ymax)
    End Sub

End Class
