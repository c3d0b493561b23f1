Imports System.Drawing
Imports System.IO
Imports TechAnal

''' <summary>
''' Drives the program as a user does: a data folder of its own, a dialog, Meigara and the chart.
''' </summary>
Public Module Drive

    ''' <summary>
    ''' Writes a stock list of one stock, 1001, and its price file of the given days into a new
    ''' folder, and points MeiLst.Fdir at it. Opens, highs and lows default to the close.
    ''' </summary>
    Public Sub WriteStock(ByVal closes() As Single, Optional ByVal highs() As Single = Nothing,
                          Optional ByVal lows() As Single = Nothing, Optional ByVal opens() As Single = Nothing,
                          Optional ByVal volumes() As Double = Nothing)
        Dim dir As String = Path.Combine(Path.GetTempPath(), "TechAnalTest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "MeiLst.csv"), "1001,テスト銘柄" & vbLf, System.Text.Encoding.UTF8)
        Dim lines As New List(Of String)
        For k = 0 To closes.Length - 1
            Dim day As Date = New Date(2023, 1, 2).AddDays(k)
            lines.Add(String.Join(",", day.ToString("yyMMdd"), Pick(opens, closes, k), Pick(highs, closes, k),
                                  Pick(lows, closes, k), closes(k), If(volumes Is Nothing, 1000, volumes(k))))
        Next
        File.WriteAllLines(Path.Combine(dir, "1001.csv"), lines)
        MeiLst.Fdir = dir
    End Sub

    Private Function Pick(ByVal given() As Single, ByVal closes() As Single, ByVal k As Integer) As Single
        Return If(given Is Nothing, closes(k), given(k))
    End Function

    ''' <summary>Closes start + rate * day for days 1 to n.</summary>
    Public Function Line(ByVal n As Integer, ByVal start As Single, ByVal rate As Single) As Single()
        Return Enumerable.Range(1, n).Select(Function(d) start + rate * d).ToArray()
    End Function

    ''' <summary>Closes rising 10 yen a day from 1010, each day's high 5 above and low 5 below.</summary>
    Public Sub WriteSteadyRise()
        Dim closes = Line(160, 1000, 10)
        WriteStock(closes, closes.Select(Function(c) c + 5).ToArray(), closes.Select(Function(c) c - 5).ToArray())
    End Sub

    ''' <summary>
    ''' Days that alternate from day 2: up 20 yen on 3000 shares, down 10 yen on 1000 shares. The
    ''' last day closes unchanged when flatEnd is set.
    ''' </summary>
    Public Sub WriteAlternatingDays(Optional ByVal flatEnd As Boolean = False)
        Dim closes(159) As Single, volumes(159) As Double
        closes(0) = 1000 : volumes(0) = 1000
        For k = 1 To 159
            closes(k) = closes(k - 1) + If(k Mod 2 = 1, 20, -10)
            volumes(k) = If(k Mod 2 = 1, 3000, 1000)
        Next
        If flatEnd Then closes(159) = closes(158)
        WriteStock(closes, volumes:=volumes)
    End Sub

    ''' <summary>
    ''' Closes up 10 yen a day to 1400 on day 40, down to 1000 on day 80, up again after it, and
    ''' unchanged from day flatFrom on; each day's high 5 above the close and low 5 below.
    ''' </summary>
    Public Sub WriteZigzag(Optional ByVal flatFrom As Integer = 999)
        Dim closes = Enumerable.Range(1, 160).Select(Function(d) CSng(If(d <= 40, 1000 + 10 * d,
            If(d <= 80, 1800 - 10 * d, 200 + 10 * Math.Min(d, flatFrom))))).ToArray()
        WriteStock(closes, closes.Select(Function(c) c + 5).ToArray(), closes.Select(Function(c) c - 5).ToArray())
    End Sub

    ''' <summary>
    ''' Shows the dialog, fills its boxes in order, clicks 指定ＯＫ and then Meigara's 指定ＯＫ;
    ''' returns the chart that opened.
    ''' </summary>
    Public Function OpenChart(ByVal dialog As Form, ParamArray values() As String) As Form
        dialog.Show()
        For k = 0 To values.Length - 1
            dialog.Controls("TextBox" & (k + 1)).Text = values(k)
        Next
        Click(dialog)
        Click(Application.OpenForms.OfType(Of Meigara).Single())
        Return Application.OpenForms.Cast(Of Form).Last()
    End Function

    ''' <summary>Goes through SelPntFig, TestType with the given pattern type and Meigara.</summary>
    Public Function OpenPntFig(ByVal type As Integer) As DrwPntFig
        Dim dialog As New SelPntFig
        dialog.Show()
        Click(dialog)
        Dim chooser = Application.OpenForms.OfType(Of TestType).Single()
        CType(chooser.Controls.Find("RadioButton" & type, True)(0), RadioButton).Checked = True
        Click(chooser)
        chooser.Close()
        Click(Application.OpenForms.OfType(Of Meigara).Single())
        Return Application.OpenForms.OfType(Of DrwPntFig).Single()
    End Function

    Public Sub Click(ByVal form As Form)
        CType(form.Controls("Button1"), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Moves the mouse over a chart to the point x, y of its client area.</summary>
    Public Sub Hover(ByVal form As Form, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(
            form, {New MouseEventArgs(MouseButtons.None, 0, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Drags the chart's scroll thumb to value: the Scroll event that each move of a drag fires
    ''' before the mouse is let go.
    ''' </summary>
    Public Sub Drag(ByVal chart As Form, ByVal value As Integer)
        Dim bar = CType(chart.Controls("HScrollBar1"), ScrollBar)
        GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(
            bar, {New ScrollEventArgs(ScrollEventType.ThumbTrack, bar.Value, value)})
    End Sub

    ''' <summary>
    ''' What the screen shows of the given size at the point p of a chart's client area, once the
    ''' chart's drawing has reached the screen: its Graphics are finalized.
    ''' </summary>
    Public Function ScreenPart(ByVal chart As Form, ByVal p As Point, ByVal size As Size) As Bitmap
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Threading.Thread.Sleep(200)
        Dim bmp As New Bitmap(size.Width, size.Height)
        Using g = Graphics.FromImage(bmp)
            g.CopyFromScreen(chart.PointToScreen(p), Point.Empty, size)
        End Using
        Return bmp
    End Function

    ''' <summary>The text of a chart's box.</summary>
    Public Function Box(ByVal form As Form, ByVal k As Integer) As String
        Return form.Controls("TextBox" & k).Text.Trim()
    End Function

    ''' <summary>
    ''' Runs the action and returns whether it showed a message box, which is closed.
    ''' </summary>
    Public Function ShowsMessage(ByVal action As Action) As Boolean
        Dim shown As Boolean = False
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.GetType().Name.Contains("MessageBox") Then shown = True : f.Close()
                Next
            End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return shown
    End Function

    ''' <summary>Closes every form that a test left open and forgets the chosen stock.</summary>
    Public Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        MeiLst.Napp = 0
    End Sub

End Module
