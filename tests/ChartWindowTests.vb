Imports System.Drawing
Imports TechAnal

''' <summary>What every chart does with its window: drawing it, scrolling it and drawing it again.</summary>
Public Class ChartWindowTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>The dialogs of the charts drawn day by day, in the menu's order.</summary>
    Private Shared Function DayCharts() As Form()
        Return {New SelBollin, New SelEnvelope, New SelKairisen, New SelMACD, New SelDirMov, New SelSpwave,
            New SelIchimoku, New SelMomentum, New SelStochastics, New SelVolRatio, New SelOnBalVol, New SelParabo,
            New SelPcROscil, New SelPsycol, New SelRateChange, New SelRelStrInd, New SelRnkCorInd, New SelShinohara}
    End Function

    <Fact>
    Public Sub EveryDayChartDrawsTheWindowItIsDraggedTo()
        Dim lagging As New List(Of String)
        For Each dialog In DayCharts()
            WriteZigzag()
            Dim chart = OpenChart(dialog)
            Drag(chart, 150)
            ' Days 1 to 150 are drawn on an axis that ends a day past the window.
            If DrwGra.Xw1 <> 151 Then lagging.Add(chart.Name)
            CloseAll()
        Next
        Assert.True(lagging.Count = 0, String.Join(", ", lagging))
    End Sub

    <Fact>
    Public Sub EveryChartDrawsAStockOfAFewYen()
        ' Closes of 50 to 54 yen, each day's high a yen above and low a yen below: 10-yen bricks
        ' and 30-yen Kagi turns make none at all.
        Dim closes = Enumerable.Range(1, 160).Select(Function(d) CSng(50 + (d * d Mod 11) \ 2)).ToArray()
        Dim failed As New List(Of String)
        Dim charts = DayCharts().Select(Function(f) Tuple.Create(f, New String() {})).Concat({
            Tuple.Create(CType(New SelRenkou, Form), {"1"}), Tuple.Create(CType(New SelShinne, Form), {"3"}),
            Tuple.Create(CType(New SelKagiasi, Form), {"2"}), Tuple.Create(CType(New SelRenkou, Form), {"10"}),
            Tuple.Create(CType(New SelKagiasi, Form), {"30"})})
        For Each c In charts
            WriteStock(closes, closes.Select(Function(p) p + 1).ToArray(), closes.Select(Function(p) p - 1).ToArray())
            Try
                OpenChart(c.Item1, c.Item2)
            Catch ex As Exception
                failed.Add(c.Item1.Name & ": " & ex.GetBaseException().GetType().Name)
            End Try
            CloseAll()
        Next
        Assert.True(failed.Count = 0, String.Join(", ", failed))
    End Sub

    <Fact>
    Public Sub EveryChartIsDrawnAgainWhenUncovered()
        Dim blank As New List(Of String)
        Dim charts = DayCharts().Concat({New SelPntFig, New SelRenkou, New SelShinne, New SelKagiasi})
        For Each dialog In charts
            WriteZigzag()
            Dim chart = If(TypeOf dialog Is SelPntFig, OpenPntFig(1), OpenChart(dialog))
            If Not FrameAfterRepaint(chart) Then blank.Add(chart.Name)
            CloseAll()
        Next
        Assert.True(blank.Count = 0, String.Join(", ", blank))
    End Sub

    ''' <summary>
    ''' Repaints the chart as the screen does when a window over it goes away, and tells whether
    ''' the left edge of its frame stands there again.
    ''' </summary>
    Private Shared Function FrameAfterRepaint(ByVal chart As Form) As Boolean
        chart.Invalidate()
        chart.Update()
        Application.DoEvents()
        Using bmp = ScreenPart(chart, New Point(CInt(DrwAxe.Ax0) - 1, CInt(DrwAxe.Ay1) + 40), New Size(3, 100))
            Dim black = 0
            For x = 0 To 2
                For y = 0 To 99
                    If bmp.GetPixel(x, y).ToArgb() = Color.Black.ToArgb() Then black += 1
                Next
            Next
            Return black > 50
        End Using
    End Function

End Class
