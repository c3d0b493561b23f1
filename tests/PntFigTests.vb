Imports System.Drawing
Imports TechAnal

Public Class PntFigTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' Closes that move 10 yen a day from one turning price to the next, then stay between the
    ''' last price and 5 yen beside it, which makes no new box, up to day 160.
    ''' </summary>
    Private Shared Sub WriteTurns(ParamArray turns() As Single)
        Dim closes As New List(Of Single) From {turns(0)}
        For k = 1 To turns.Length - 1
            Dim stepBy As Single = If(turns(k) > turns(k - 1), 10, -10)
            Do Until closes.Last() = turns(k)
                closes.Add(closes.Last() + stepBy)
            Loop
        Next
        Dim last As Single = turns.Last(), aside As Single = last + If(turns(turns.Length - 2) < last, -5, 5)
        Do While closes.Count < 160
            closes.Add(If(closes.Count Mod 2 = 0, aside, last))
        Loop
        WriteStock(closes.ToArray())
    End Sub

    ''' <summary>
    ''' Whether the chart shows a buy mark (a red square) on the box of column m whose top is
    ''' price, or a sell mark (a filled blue circle) on the box whose top is price.
    ''' </summary>
    Private Shared Function Marked(ByVal chart As DrwPntFig, ByVal m As Integer, ByVal price As Single, ByVal buy As Boolean) As Boolean
        chart.MyGraph()
        DrwGra.Xw = m - 0.1! : DrwGra.Yw = price : chart.WLDSCR()
        Using bmp = ScreenPart(chart, New Point(CInt(DrwGra.Xs) + If(buy, 4, 2), CInt(DrwGra.Ys) + 3), New Size(1, 1))
            Return bmp.GetPixel(0, 0).ToArgb() = If(buy, Color.Red, Color.Blue).ToArgb()
        End Using
    End Function

    <Fact>
    Public Sub ColumnsGrowAndTurnOnlyByNtenBoxes()
        ' Up to 1100, back 30 yen (three boxes, no turn), up to 1120, back 40 yen: an O column of
        ' three boxes from 1110 down to 1080.
        WriteTurns(1000, 1100, 1070, 1120, 1080)
        Dim chart = OpenPntFig(1)
        Hover(chart, 5, 5)

        Assert.Equal(2, Tempor.Ngyo)
        Assert.Equal({1000.0!, 1120.0!, 1080.0!, 1110.0!}, {Tempor.Low(1), Tempor.Upp(1), Tempor.Low(2), Tempor.Upp(2)})
        Assert.Equal({1, 13}, {Tempor.Tno(1), Tempor.Tno(2)})
        Assert.Equal(15, Tempor.Nmrk)
        Assert.Equal({0, 1, 1, 2}, {Tempor.jnd(12), Tempor.jnd(13), Tempor.jnd(15), Tempor.jnd(16)})
        ' The O column began on day 23, the fourth day down from 1120.
        Assert.Equal(23, Tempor.Dno(2))
        Assert.Equal("2023/01/03", Box(chart, 1))
        Assert.Equal("2", Box(chart, 7))
    End Sub

    <Fact>
    Public Sub DoubleTopAndBottomBreakouts()
        ' Columns X 1000-1100, O 1090-1050, X 1060-1150 breaks 1100 in its box 1100-1110,
        ' O 1140-1030 breaks 1050 in its box 1040-1050; a signal needs one box more beyond.
        WriteTurns(1000, 1100, 1050, 1150, 1030)
        Dim chart = OpenPntFig(1)

        Assert.True(Marked(chart, 3, 1110, True))
        Assert.True(Marked(chart, 4, 1050, False))
        Assert.False(Marked(chart, 4, 1040, False))
        Assert.False(Marked(chart, 3, 1120, True))
    End Sub

    <Fact>
    Public Sub PreviousTopsAndBottomsBroken()
        ' X 1000-1100, O 1090-1050, X 1060-1120, O 1110-1040, then X 1050-1150 breaks both tops in
        ' its box 1120-1130 and O 1140-1020 both bottoms in its box 1030-1040.
        WriteTurns(1000, 1100, 1050, 1120, 1040, 1150, 1020)
        Dim chart = OpenPntFig(4)

        Assert.True(Marked(chart, 5, 1130, True))
        Assert.True(Marked(chart, 6, 1040, False))
    End Sub

    <Theory>
    <InlineData(3, 6, 1120, "1000 1200 1100 1180 1120 1160 1100")>
    <InlineData(6, 8, 1100, "1000 1200 1100 1150 1100 1150 1100 1150 1080")>
    <InlineData(7, 9, 1100, "1200 1100 1150 1110 1160 1100 1150 1110 1160 1080")>
    <InlineData(9, 7, 1080, "1200 1100 1170 1100 1170 1080 1130 1060")>
    <InlineData(10, 7, 1140, "1200 1100 1160 1120 1180 1140 1200 1120")>
    Public Sub SellSignalsMarkTheFirstBoxPastTheBottom(ByVal type As Integer, ByVal m As Integer, ByVal top As Single, ByVal turns As String)
        ' Each series builds the type's columns, its last O column breaking the bottom it watches
        ' by two boxes; the mark stands on the first box past that bottom, whose top is given.
        WriteTurns(turns.Split(" "c).Select(Function(t) CSng(t)).ToArray())
        Dim chart = OpenPntFig(type)

        Assert.True(Marked(chart, m, top, False))
        Assert.False(Marked(chart, m, top - 10, False))
    End Sub

End Class
