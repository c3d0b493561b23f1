''' <summary>
''' Draws a stock candlestick chart with five indicator lines for a window of KabDim.Ndsp bars
''' ending at bar KabDim.Ken, plus a legend and text boxes that show one bar's values. Load sizes
''' the form to the screen, lays out the controls around a centred area, sets up the scroll bar and
''' draws. Each redraw runs the same steps: MNXALL finds the price range of the window, SCALE4
''' rounds it to grid steps, DrawEachGraph draws captions, the date grid, candles and lines, and
''' DISP_KAB fills the text boxes. All drawing maps index and price to pixels through WSCOEF and
''' WLDSCR, which talk only through the shared DrwGra fields, so WSCOEF must run again whenever its
''' bounds change. Scrolling moves the window end, and moving the mouse picks the bar under the
''' cursor.
''' </summary>
Public Class DrwIchimoku
    Dim Ylen As Integer

    ''' <summary>
    ''' Caption characters for the price axis; only (0, 0) and (0, 1) are filled in Load, and GraNam
    ''' draws them.
    ''' </summary>
    Dim Ltr(3, 5) As String
    Dim Ltr1 As String
    ''' <summary>
    ''' Indices 1 to 5 hold the legend names in the order DrawEachGraph draws them, matching
    ''' TextBox7 to TextBox11.
    ''' </summary>
    Dim Ltr2(5) As String

    ''' <summary>
    ''' The form covers the primary screen and every control is placed relative to PB1, so the
    ''' layout follows the screen size.
    ''' </summary>
    Private Sub DrwIchimoku_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        '** タイトル表示 **
        Me.Text = Tempor.TIT
        Beep()

        '*****************
        Ltr(0, 0) = "株"
        Ltr(0, 1) = "価"
        Ltr1 = "年　　月　　日"
        Ltr2(1) = "転換線"     : Ltr2(2) = "基準線"  : Ltr2(3) = "先行スパン１"
        Ltr2(4) = "先行スパン２" : Ltr2(5) = "遅行スパン"

        '****** シム画面用の位置関係を設定 ******
        '*** 全体の領域
        PBsize.PB1lft = (Me.Width - B5size.Z5wid) / 2
        PBsize.PB1wid = B5size.Z5wid
        PBsize.PB1top = (Me.Height - B5size.Z5hgt) / 2
        PBsize.PB1hgt = B5size.Z5hgt
        ' The buttons are 180 px wide and sit at Xcnt − 390, − 190, + 10 and + 210, which leaves
        ' 20 px gaps around the centre line.
        PBsize.Xcnt = Me.Width \ 2

        '*** ボタンの長さ設定
        Button1.Width = 180 : Button1.Height = 30
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30

        '*** 上欄ボタンの位置を指定
        Button1.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button1.Left = PBsize.Xcnt + 210
        Button2.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button2.Left = PBsize.Xcnt - 390
        Button3.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button3.Left = PBsize.Xcnt - 190
        Button4.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button4.Left = PBsize.Xcnt + 10
        '*** 描画領域の寸法
        PBsize.PB2wid = 755
        ' The 755 × 430 plot area is centred inside PB1, then moved 55 px right and 50 px up.
        PBsize.PB2lft = PBsize.PB1lft + (PBsize.PB1wid - PBsize.PB2wid) \ 2 + 55
        PBsize.PB2hgt = 430
        PBsize.PB2top = PBsize.PB1top + (PBsize.PB1hgt - PBsize.PB2hgt) \ 2 - 50

        '*** テキストボックスの長さ
        TextBox1.Width = 65 : TextBox1.Height = 10
        TextBox2.Width = 45 : TextBox2.Height = 10
        TextBox3.Width = 45 : TextBox3.Height = 10 : TextBox4.Width = 45 : TextBox4.Height = 10
        TextBox5.Width = 45 : TextBox5.Height = 10 : TextBox6.Width = 50 : TextBox6.Height = 10

        '*** テキストボックスの位置
        TextBox1.Top = PBsize.PB1top : TextBox1.Left = PBsize.PB1lft + 175
        TextBox2.Top = PBsize.PB1top : TextBox2.Left = PBsize.PB1lft + 275
        TextBox3.Top = PBsize.PB1top : TextBox3.Left = PBsize.PB1lft + 358
        TextBox4.Top = PBsize.PB1top : TextBox4.Left = PBsize.PB1lft + 440
        TextBox5.Top = PBsize.PB1top : TextBox5.Left = PBsize.PB1lft + 520
        TextBox6.Top = PBsize.PB1top : TextBox6.Left = PBsize.PB1lft + 615

        Label1.Top = PBsize.PB1top + 5 : Label1.Left = PBsize.PB1lft + 150
        Label2.Top = PBsize.PB1top + 5 : Label2.Left = PBsize.PB1lft + 253
        Label3.Top = PBsize.PB1top + 5 : Label3.Left = PBsize.PB1lft + 330
        Label4.Top = PBsize.PB1top + 5 : Label4.Left = PBsize.PB1lft + 413
        Label5.Top = PBsize.PB1top + 5 : Label5.Left = PBsize.PB1lft + 495
        Label6.Top = PBsize.PB1top + 5 : Label6.Left = PBsize.PB1lft + 575

        '*** ラベルの位置
        Label10.Top = PBsize.PB1top : Label10.Left = PBsize.PB1lft
        ' Str puts a leading space before a non-negative number, so the code is followed by two
        ' spaces before the name.
        Label10.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei

        '*** スクロールバーの位置
        HScrollBar1.Left = PBsize.PB1lft + 110
        ' The scroll bar has the same width as the plot, so each thumb position lines up with the
        ' visible window.
        HScrollBar1.Width = PBsize.PB2wid
        HScrollBar1.Top = PBsize.PB1top + 540

        Ylen = 450

        '***** 数値の初期値設定 *****
        NumGra.Yrat = 1
        NumGra.Trat = 1

        '**** Hscrollの最大最小設定
        KabDim.Ndsp = 150               'REM デフォルト値表示範囲
        KabDim.Ken = KabDim.Nkab
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        ' Windows Forms limits values reached by scrolling to Maximum − LargeChange + 1, which
        ' here is Nkab.
        HScrollBar1.Maximum = KabDim.Nkab + 19
        ' Setting Minimum to Ndsp keeps Kst = Ken − Ndsp + 1 at 1 or above; a scroll value of 150
        ' gives Kst = 1.
        HScrollBar1.Minimum = KabDim.Ndsp
        HScrollBar1.LargeChange = 20
        HScrollBar1.SmallChange = 2
        ' Starting at Nkab keeps the thumb in step with the Ken set above.
        HScrollBar1.Value = KabDim.Nkab

        '***** グラフ描画 *****
        MyGraph()
    End Sub

    ''' <summary>
    ''' Runs on every Paint and is also called directly from Load. It recomputes the axis range
    ''' before drawing and then shows the last bar of the window in the text boxes.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint

        '***** 描画準備 *****
        Call MNXALL()
        Call SCALE4()

        '*** 図面取り込み
        DrwAxe.Ymin = DrwAxe.Min
        DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv
        DrwAxe.Yfxp = DrwAxe.Fxp
        '***** 描画 *****
        Call DrawEachGraph()

        '*** 枠内部に数値表示
        Tempor.n = KabDim.Ken
        Call DISP_KAB()
    End Sub
    ''' <summary>
    ''' Does the same range preparation as MyGraph but draws nothing; the scroll handler calls it
    ''' before DrawEachGraph.
    ''' </summary>
    Private Sub EachCalculation()
        '***** 描画準備 *****
        Call MNXALL()
        Call SCALE4()

        '*** 図面取り込み
        DrwAxe.Ymin = DrwAxe.Min
        DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv
        DrwAxe.Yfxp = DrwAxe.Fxp

    End Sub
    ''' <summary>
    ''' Scans Kst..Ken and counts a bar's low and high only when its close is above zero, and an
    ''' indicator value only when it is not −9999. Starting at ±1e9 lets the first accepted value
    ''' replace both bounds. If nothing qualifies, Min stays at 1e9 and Max at −1e9. The loop
    ''' variable is the shared Tempor.i.
    ''' </summary>
    Private Sub MNXALL()
        DrwAxe.Min = 1000000000.0#
        DrwAxe.Max = -DrwAxe.Min
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If (KabDim.En(Tempor.i) > 0) Then
                If (DrwAxe.Min > KabDim.Lo(Tempor.i)) Then DrwAxe.Min = KabDim.Lo(Tempor.i)
                If (DrwAxe.Max < KabDim.Hi(Tempor.i)) Then DrwAxe.Max = KabDim.Hi(Tempor.i)
            End If

            If (Tempor.Tnk(Tempor.i) <> -9999.0#) Then
                If (DrwAxe.Min > Tempor.Tnk(Tempor.i)) Then DrwAxe.Min = Tempor.Tnk(Tempor.i)
                If (DrwAxe.Max < Tempor.Tnk(Tempor.i)) Then DrwAxe.Max = Tempor.Tnk(Tempor.i)
            End If

            If (Tempor.Kjn(Tempor.i) <> -9999.0#) Then
                If (DrwAxe.Min > Tempor.Kjn(Tempor.i)) Then DrwAxe.Min = Tempor.Kjn(Tempor.i)
                If (DrwAxe.Max < Tempor.Kjn(Tempor.i)) Then DrwAxe.Max = Tempor.Kjn(Tempor.i)
            End If

            If (Tempor.SP1(Tempor.i) <> -9999.0#) Then
                If (DrwAxe.Min > Tempor.SP1(Tempor.i)) Then DrwAxe.Min = Tempor.SP1(Tempor.i)
                If (DrwAxe.Max < Tempor.SP1(Tempor.i)) Then DrwAxe.Max = Tempor.SP1(Tempor.i)
            End If

            If (Tempor.SP2(Tempor.i) <> -9999.0#) Then
                If (DrwAxe.Min > Tempor.SP2(Tempor.i)) Then DrwAxe.Min = Tempor.SP2(Tempor.i)
                If (DrwAxe.Max < Tempor.SP2(Tempor.i)) Then DrwAxe.Max = Tempor.SP2(Tempor.i)
            End If

            If (Tempor.TPN(Tempor.i) <> -9999.0#) Then
                If (DrwAxe.Min > Tempor.TPN(Tempor.i)) Then DrwAxe.Min = Tempor.TPN(Tempor.i)
                If (DrwAxe.Max < Tempor.TPN(Tempor.i)) Then DrwAxe.Max = Tempor.TPN(Tempor.i)
            End If
        Next Tempor.i
    End Sub
    '****** 軸の目盛りを求める(SCALE4) ******
    Public Sub SCALE4()
        ' The tick is one twentieth of the range, rounded down to a power of ten and then raised
        ' to 2× or 5× that power. The range must be positive for the logarithm. Example: Min 812
        ' and Max 1034 give t = 11.1, then TIC = 10 and t = 1.11, so TIC stays 10.
        Tempor.t = (DrwAxe.Max - DrwAxe.Min) / 20.0#
        DrwAxe.TIC = 10.0# ^ (Int(System.Math.Log(Tempor.t) / System.Math.Log(10.0#)))
        Tempor.t = Tempor.t / DrwAxe.TIC
        If (Tempor.t >= 5.0#) Then
            DrwAxe.TIC = 5.0# * DrwAxe.TIC
        ElseIf (Tempor.t >= 2.0#) Then
            DrwAxe.TIC = 2.0# * DrwAxe.TIC
        End If
        ' The grid step Ntv is five ticks, which is 50 in the example. Fxp counts the decimal
        ' places Ntv needs: it rises until Ntv × 10^Fxp is within 1e-4 of a whole number, so 0.5
        ' gives Fxp = 1.
        DrwAxe.Ntv = 5.0# * DrwAxe.TIC
        DrwAxe.Fxp = 0
        Do While Math.Abs(Int(DrwAxe.Ntv * 10.0# ^ (DrwAxe.Fxp) + 0.5) - (DrwAxe.Ntv * 10.0# ^ DrwAxe.Fxp)) >= 0.0001
            DrwAxe.Fxp = DrwAxe.Fxp + 1
        Loop
        ' Min is rounded down and Max up to multiples of Ntv; in the example, 812 becomes 800, and
        ' 1034 becomes Int(20.68 + 0.9999) × 50 = 1050.
        DrwAxe.Min = DrwAxe.Ntv * Int(DrwAxe.Min / DrwAxe.Ntv)
        DrwAxe.Max = DrwAxe.Ntv * Int(DrwAxe.Max / DrwAxe.Ntv + 0.9999)
    End Sub
    '***** 描画 *****
    Public Sub DrawEachGraph()
        ' GraWhole must run before XaxSec, and XaxSec before GraRosoku. XaxSec reads the frame set
        ' by GraWhole and leaves the screen bounds Xs0, Xs1, Ys0 and Ys1 in DrwGra, which
        ' GraRosoku reuses.
        Dim myTom As New Pen(System.Drawing.Color.Tomato)
        Dim myGrn As New Pen(System.Drawing.Color.Green)
        Dim myVio As New Pen(System.Drawing.Color.Violet)
        Dim g As System.Drawing.Graphics
        ' CreateGraphics draws straight onto the form, so nothing is kept; the picture comes back
        ' only when Paint or the scroll handler redraws it.
        g = CreateGraphics()

        '*** 枠と目盛りの数値を描画
        Call GraNam()
        '*** 枠内指標を表示
        Call GraWhole()
        '*** 横目盛り表示
        Call XaxSec()
        '*** ローソク描画
        Call GraRosoku()

        '*** 凡例を描画
        Tempor.t0 = PBsize.PB1lft + 120 : Tempor.t1 = PBsize.PB1top + 30
        ' Each legend entry is a 45 px sample line at PB1top + 30, its name, and a text box just
        ' after the name, where DISP_KAB writes that indicator's value.
        g.DrawLine(Pens.Blue, Tempor.t0, Tempor.t1, Tempor.t0 + 45, Tempor.t1)
        g.DrawString(Ltr2(1), DrwPen.FntR09, DrwPen.BrBlu, PBsize.PB1lft + 167, PBsize.PB1top + 25)
        TextBox7.Width = 45 : TextBox7.Height = 10
        TextBox7.Top = PBsize.PB1top + 23 : TextBox7.Left = PBsize.PB1lft + 208

        Tempor.t0 = PBsize.PB1lft + 260 : Tempor.t1 = PBsize.PB1top + 30
        g.DrawLine(Pens.Red, Tempor.t0, Tempor.t1, Tempor.t0 + 45, Tempor.t1)
        g.DrawString(Ltr2(2), DrwPen.FntR09, DrwPen.BrRed, PBsize.PB1lft + 305, PBsize.PB1top + 25)
        TextBox8.Width = 45 : TextBox8.Height = 10
        TextBox8.Top = PBsize.PB1top + 23 : TextBox8.Left = PBsize.PB1lft + 348

        '-----1 20081009
        myTom.DashStyle = Drawing2D.DashStyle.Dash
        Tempor.t0 = PBsize.PB1lft + 400 : Tempor.t1 = PBsize.PB1top + 30
        g.DrawLine(myTom, Tempor.t0, Tempor.t1, Tempor.t0 + 45, Tempor.t1)
        g.DrawString(Ltr2(3), DrwPen.FntR09, Brushes.Tomato, PBsize.PB1lft + 445, PBsize.PB1top + 25)
        TextBox9.Width = 45 : TextBox9.Height = 10
        TextBox9.Top = PBsize.PB1top + 23 : TextBox9.Left = PBsize.PB1lft + 505

        '-----2 20081009
        myGrn.DashStyle = Drawing2D.DashStyle.Dash
        Tempor.t0 = PBsize.PB1lft + 560 : Tempor.t1 = PBsize.PB1top + 30
        g.DrawLine(myGrn, Tempor.t0, Tempor.t1, Tempor.t0 + 45, Tempor.t1)
        g.DrawString(Ltr2(4), DrwPen.FntR09, DrwPen.BrGrn, PBsize.PB1lft + 605, PBsize.PB1top + 25)
        TextBox10.Width = 45 : TextBox10.Height = 10
        TextBox10.Top = PBsize.PB1top + 23 : TextBox10.Left = PBsize.PB1lft + 665

        '-----3 20081009
        myVio.DashStyle = Drawing2D.DashStyle.Dash
        Tempor.t0 = PBsize.PB1lft + 717 : Tempor.t1 = PBsize.PB1top + 30
        g.DrawLine(myVio, Tempor.t0, Tempor.t1, Tempor.t0 + 45, Tempor.t1)
        g.DrawString(Ltr2(5), DrwPen.FntR09, Brushes.Violet, PBsize.PB1lft + 760, PBsize.PB1top + 25)
        TextBox11.Width = 45 : TextBox11.Height = 10
        TextBox11.Top = PBsize.PB1top + 23 : TextBox11.Left = PBsize.PB1lft + 820

    End Sub

    '*** 枠と目盛りの数値描画(GRANAM)(横書き)
    Public Sub GraNam()
        ' Draws the two price-axis characters down the left side and the date-axis caption under
        ' the plot.
        Dim g As System.Drawing.Graphics
        g = CreateGraphics()

        Tempor.x1 = PBsize.PB2lft
        Tempor.x2 = PBsize.PB2lft + PBsize.PB2wid

        g.DrawString(Ltr(0, 0), DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 20, PBsize.PB1top + 150)
        g.DrawString(Ltr(0, 1), DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 20, PBsize.PB1top + 350)
        g.DrawString("立　会　年　月　日", DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 430, PBsize.PB1top + 510)
    End Sub
    ''' <summary>
    ''' Ay0 is the bottom edge and Ay1 the top edge of the plot. Ahgt receives the bottom coordinate
    ''' rather than a height, and Awid receives the width, so XaxSec must read them that way.
    ''' </summary>
    Public Sub GraWhole()
        DrwAxe.Ax0 = PBsize.PB2lft : DrwAxe.Ax1 = PBsize.PB2wid
        DrwAxe.Ay0 = PBsize.PB2top + PBsize.PB2hgt
        DrwAxe.Ay1 = PBsize.PB2top
        DrwAxe.Alft = DrwAxe.Ax0 : DrwAxe.Awid = DrwAxe.Ax1
        DrwAxe.Atop = DrwAxe.Ay1 : DrwAxe.Ahgt = DrwAxe.Ay0
    End Sub
    Public Sub XaxSec()
        Dim g As System.Drawing.Graphics
        g = CreateGraphics()

        '*** 1) 枠内全体を描画
        DrwGra.Xs0 = DrwAxe.Alft : DrwGra.Xs1 = DrwAxe.Alft + DrwAxe.Awid
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Ys0 = DrwAxe.Ahgt : DrwGra.Ys1 = DrwAxe.Atop
        DrwGra.Yw0 = DrwGra.Ys0 : DrwGra.Yw1 = DrwGra.Ys1

        Call WSCOEF()

        '*** レート取得
        DrwAxe.Dx = 5.0#
        DrwAxe.Dy = DrwGra.Ys0 - DrwGra.Ys1
        ' These bounds and the slot width are kept for the mouse hit test; the world span is Ndsp
        ' + 1 slots, so 755 / 151 gives 5 px per bar.
        Tempor.dx0 = DrwGra.Xs0 : Tempor.dx1 = DrwGra.Xs1
        Tempor.dy1 = DrwAxe.Atop
        Tempor.dy0 = DrwAxe.Ahgt
        Tempor.dlt = DrwAxe.Awid / (KabDim.Ndsp + 1)

        '*** 2)横軸取得
        '*** 日付の横線を描く
        Tempor.Yr0 = -1
        Tempor.Mo0 = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            Tempor.Yr = Int(KabDim.Dt(DrwGra.Xw) / 10000)
            Tempor.Mo = Int((KabDim.Dt(DrwGra.Xw) - 10000 * Tempor.Yr) / 100)

            If Tempor.Mo0 <> Tempor.Mo Then
                Tempor.Mo0 = Tempor.Mo
                DrwGra.Yw = DrwAxe.Ay0
                ' The line runs from the bottom to the top of the plot at this bar's x; the month
                ' number goes 5 px below the bottom edge, and a new year goes 20 px below it.
                Call WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                DrwGra.Yw = DrwAxe.Ay1 : Call WLDSCR()
                g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
                g.DrawString(Tempor.Mo0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 6, Tempor.t1 + 5)
                If Tempor.Yr0 <> Tempor.Yr Then
                    Tempor.Yr0 = Tempor.Yr
                    g.DrawString(2000 + Tempor.Yr0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8, Tempor.t1 + 20)
                End If
            End If
        Next DrwGra.Xw
    End Sub
    ''' <summary>
    ''' Redefines the Y side of the mapping as prices Ymin..Ymax while keeping the screen bounds
    ''' from XaxSec. Grid lines start one step above Ymin, and each label is shifted left by about 7
    ''' px per character of Str(Yw), leading space included, so it ends near the frame's left edge.
    ''' </summary>
    Public Sub GraRosoku()
        Dim 終値 As Single
        Dim myTom As New Pen(System.Drawing.Color.Tomato)
        Dim myGrn As New Pen(System.Drawing.Color.Green)
        Dim myVio As New Pen(System.Drawing.Color.Violet)
        Dim g As System.Drawing.Graphics
        g = CreateGraphics()
        myTom.DashStyle = Drawing2D.DashStyle.DashDot
        myGrn.DashStyle = Drawing2D.DashStyle.Dash
        myVio.DashStyle = Drawing2D.DashStyle.Dash
        '*** 枠内の罫線を描く
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Ymin : DrwGra.Yw1 = DrwAxe.Ymax

        '*** 横方向
        DrwAxe.Dy = NumGra.Yunt * NumGra.Yrat
        Call WSCOEF()

        For DrwGra.Yw = DrwAxe.Ymin + DrwAxe.Yntv To DrwAxe.Ymax Step DrwAxe.Yntv
            DrwGra.Xw = DrwGra.Xw0 : Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1 : Call WLDSCR()
            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Tempor.t = Int(Str(DrwGra.Yw).Length)
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - (Tempor.t * 7), Tempor.t1 - 10)
        Next DrwGra.Yw

        ''********************************************************
        ''    ローソク線
        ''********************************************************
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            Tempor.t = KabDim.Dt(DrwGra.Xw)

            ' Each price becomes a screen y; the body is 3 px wide, centred on the bar's x, with
            ' the wick running from high to low.
            DrwGra.Yw = KabDim.St(DrwGra.Xw) : Call WLDSCR() : Dim 始値 As Single = DrwGra.Ys
            DrwGra.Yw = KabDim.En(DrwGra.Xw) : Call WLDSCR() : 終値 = DrwGra.Ys
            DrwGra.Yw = KabDim.Hi(DrwGra.Xw) : Call WLDSCR() : Dim 高値 As Single = DrwGra.Ys
            DrwGra.Yw = KabDim.Lo(DrwGra.Xw) : Call WLDSCR() : Dim 安値 As Single = DrwGra.Ys
            ' Higher prices map to smaller screen y. 始値 < 終値 therefore means the open is above the
            ' close, drawn as a blue body, while a close above the open is red. An equal open and
            ' close draws a short cross instead of a body.
            If 始値 < 終値 Then
                g.FillRectangle(Brushes.Blue, DrwGra.Xs - 1.0!, 始値, 3.0!, 終値 - 始値)
                g.DrawLine(Pens.Blue, DrwGra.Xs, 高値, DrwGra.Xs, 安値)
            ElseIf (始値 > 終値) Then
                g.FillRectangle(Brushes.Red, DrwGra.Xs - 1.0!, 終値, 3.0!, 始値 - 終値)
                g.DrawLine(Pens.Red, DrwGra.Xs, 高値, DrwGra.Xs, 安値)
            Else
                ' If drawing a cross throws, the whole candle loop stops, so no later bar in the
                ' window is drawn.
                Try
                    g.DrawLine(Pens.DarkCyan, DrwGra.Xs - 1.0!, 始値, DrwGra.Xs + 1.0!, 始値) '+
                    g.DrawLine(Pens.DarkCyan, DrwGra.Xs, 高値, DrwGra.Xs, 安値) '|
                Catch ex As Exception
                    Exit For
                End Try

            End If
        Next DrwGra.Xw

        ''********************************************************
        ''　　　転換線
        ''********************************************************
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.Tnk(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.Tnk(DrwGra.Xw) : Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1.0!, 1.0!)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys

                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.Tnk(DrwGra.Xw)
                    Call WLDSCR()
                    g.DrawLine(DrwPen.myBlu, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                    Tempor.ind = 1
                End If
            End If
        Next DrwGra.Xw

        ''********************************************************
        ''　　　基準線
        ''********************************************************
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.Kjn(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.Kjn(DrwGra.Xw) : Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrRed, DrwGra.Xs, DrwGra.Ys, 1.0!, 1.0!)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.Kjn(DrwGra.Xw)
                    Call WLDSCR()
                    g.DrawLine(DrwPen.myRed, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                    Tempor.ind = 1
                End If
            End If
        Next DrwGra.Xw

        ''********************************************************
        ''　　　先行スパン１
        ''********************************************************
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.SP1(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.SP1(DrwGra.Xw) : Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1.0!, 1.0!)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.SP1(DrwGra.Xw)
                    Call WLDSCR()
                    g.DrawLine(myTom, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next DrwGra.Xw

        ''********************************************************
        ''　　　先行スパン２
        ''********************************************************
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.SP2(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.SP2(DrwGra.Xw) : Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrGrn, DrwGra.Xs, DrwGra.Ys, 1.0!, 1.0!)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.SP2(DrwGra.Xw)
                    Call WLDSCR()
                    g.DrawLine(myGrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next DrwGra.Xw

        ''********************************************************
        ''　　　遅行スパン
        ''********************************************************
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.TPN(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.TPN(DrwGra.Xw) : Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrRed, DrwGra.Xs, DrwGra.Ys, 1.0!, 1.0!)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.TPN(DrwGra.Xw)
                    Call WLDSCR()
                    g.DrawLine(myVio, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next DrwGra.Xw

        '*** 枠を描く
        DrwGra.Xw = KabDim.Kst - 1 : DrwGra.Yw = DrwAxe.Ymax : Call WLDSCR()
        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1 : DrwGra.Yw = DrwAxe.Ymin : Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)

    End Sub

    ''' <summary>
    ''' Xtrn is pixels per index and Ytrn pixels per world unit. Ytrn is negative when Ys1 lies
    ''' above Ys0. Example: bottom 600, top 170 and prices 800 to 1050 give Ytrn = −430 / 250 =
    ''' −1.72. Stop halts execution when the Y range is zero, before the division.
    ''' </summary>
    Public Sub WSCOEF()
        DrwGra.Xtrn = (DrwGra.Xs1 - DrwGra.Xs0) / (DrwGra.Xw1 - DrwGra.Xw0)
        If DrwGra.Yw1 = DrwGra.Yw0 Then Stop
        DrwGra.Ytrn = (DrwGra.Ys1 - DrwGra.Ys0) / (DrwGra.Yw1 - DrwGra.Yw0)
    End Sub

    ''' <summary>
    ''' Callers set Xw and Yw, call this, then read Xs and Ys. With the example above, price 925
    ''' maps to 600 − 1.72 × 125 = 385.
    ''' </summary>
    Public Sub WLDSCR()
        DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)
    End Sub

    ''' <summary>
    ''' Only updates the boxes when n is above 0 and inside Kst..Ken; otherwise every box keeps its
    ''' previous text. Only the lagging span's −9999 is replaced by dashes.
    ''' </summary>
    Private Sub DISP_KAB()
        Dim YY, MM, DD As Single

        If (Tempor.n > 0) And (KabDim.Kst <= Tempor.n) And (Tempor.n <= KabDim.Ken) Then
            ' Dt holds a date as a YYMMDD number shown as 20YY. For example, 81009 gives YY = 8, MM
            ' = 10, DD = 9, which shows as "2008/10/09". Right(…, 2) pads single digits with a
            ' leading zero.
            YY = KabDim.Dt(Tempor.n) \ 10000

            Tempor.ss = FNNUM(2000 + YY)
            MM = (KabDim.Dt(Tempor.n) - 10000 * YY) \ 100
            Tempor.ss = Tempor.ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(MM), 2)
            DD = KabDim.Dt(Tempor.n) - 10000 * YY - 100 * MM
            Tempor.ss = Tempor.ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(DD), 2)
            TextBox1.Text = Tempor.ss

            TextBox2.Text = KabDim.St(Tempor.n)
            TextBox3.Text = KabDim.Hi(Tempor.n)
            TextBox4.Text = KabDim.Lo(Tempor.n)
            TextBox5.Text = KabDim.En(Tempor.n)
            TextBox6.Text = KabDim.Dk(Tempor.n)

            TextBox7.Text = Format(Tempor.Tnk(Tempor.n), "#####.0")
            TextBox8.Text = Format(Tempor.Kjn(Tempor.n), "#####.0")
            TextBox9.Text = Format(Tempor.SP1(Tempor.n), "#####.0")
            TextBox10.Text = Format(Tempor.SP2(Tempor.n), "#####.0")
            If (Tempor.TPN(Tempor.n) = -9999.0#) Then
                TextBox11.Text = " -----"
            Else
                TextBox11.Text = Format(Tempor.TPN(Tempor.n), "#####.0")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The form is cleared first because drawing is not retained and the old candles would stay
    ''' under the new ones. The new value becomes the window end, then the range, drawing and text
    ''' boxes are redone in the same order as MyGraph.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As Graphics = CreateGraphics()
        g.Clear(System.Drawing.SystemColors.ActiveBorder)

        KabDim.Ken = e.NewValue
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1

        '*** 描画
        Call EachCalculation()
        Call DrawEachGraph()

        Tempor.n = KabDim.Ken
        Call DISP_KAB()


    End Sub

    ''' <summary>
    ''' Uses the bounds and slot width saved by XaxSec, which stay at their defaults until the first
    ''' draw. Inside the plot's vertical band, x is mapped to a bar index. Above or below the band,
    ''' the left side picks Kst and anything else picks Ken.
    ''' </summary>
    Private Sub DrwIchimoku_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Tempor.x = e.X : Tempor.y = e.Y

        If Tempor.dy1 <= Tempor.y And Tempor.y <= Tempor.dy0 Then
            If Tempor.x > Tempor.dx1 Then
                Tempor.n = KabDim.Ken
            ElseIf (Tempor.x < Tempor.dx0) Then
                Tempor.n = KabDim.Kst
            Else
                ' The − 1 undoes the empty slot at Kst − 1. With dx0 = 200 and dlt = 5, x = 253
                ' gives Int(10.6) = 10, so n = Kst + 9. Just right of dx0 the result is Kst − 1,
                ' which DISP_KAB ignores.
                Tempor.n = KabDim.Kst + Int((Tempor.x - Tempor.dx0) / Tempor.dlt) - 1
            End If
        Else
            If (Tempor.x < Tempor.dx0) Then
                Tempor.n = KabDim.Kst
            Else
                Tempor.n = KabDim.Ken
            End If
        End If

        Call DISP_KAB()

    End Sub

    ''' <summary>
    ''' Mid drops the first character of Str, which is the leading space or minus sign, and the sign
    ''' is added back for negatives. This writes the shared Tempor.t0, so a call must not fall
    ''' between a drawing step that stores t0 and the step that uses it.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single
        Tempor.t0 = Mid(Str(T), 2)
        If (Math.Abs(T) < 1) Then
            If T < 0 Then
                FNNUM = "-0." + Tempor.t0
            Else
                FNNUM = "0." + Tempor.t0
            End If
        Else
            If T < 0 Then
                FNNUM = "-" + Tempor.t0
            Else
                FNNUM = Tempor.t0
            End If
        End If
    End Function

    ''' <summary>
    ''' Advances Napp through 1..Nmei, wrapping back to 1 after Nmei, then opens a new Meigara form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim hMEI As New Meigara

        '************************************************************************************
        '*** 銘柄変更条件                                                                ****
        '************************************************************************************
        MeiLst.Napp = MeiLst.Napp + 1
        If (MeiLst.Napp > MeiLst.Nmei) Then
            MeiLst.Napp = 1
        End If
        Beep()
        hMEI.Show()


    End Sub

    ''' <summary>
    ''' End stops the whole application at once, without closing forms in the normal way.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Each click opens a new instance of the menu form.
        Dim hTecAnal As New mnuTechAnal

        hTecAnal.Show()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Each click opens a new SelIchimoku form.
        Dim hSelIchimoku As New SelIchimoku
        hSelIchimoku.Show()
    End Sub
End Class
