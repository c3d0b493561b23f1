''' <summary>
''' A full-screen form that charts a 150-bar window of daily price data in three stacked panels:
''' candlesticks with monthly gridlines, then PCK with PCD, then PCD with SD, with the fields of one
''' bar shown in text boxes along the top. All state lives in shared modules (KabDim for the bars,
''' Tempor for the indicator series and scratch values, DrwAxe and DrwGra for the scales and the
''' current world-to-screen mapping), so the order of calls matters. Each redraw runs
''' EachCalculation, which fits the axis ranges through SCALE4, then DrawEachGraph, whose panel
''' routines each set a mapping with WSCOEF and convert points with WLDSCR, and finally DISP_KAB.
''' Scrolling moves the end of the window and redraws. Mouse movement picks the bar under the cursor
''' for the text boxes.
''' </summary>
Public Class DrwStochastics

    Dim Ltr(3, 5) As String
    Dim Ltr1 As String

    Private Sub DrwStochastics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form covers the primary screen, and every later position is derived from this size
        ' or from fixed pixel offsets.
        Left = Screen.PrimaryScreen.Bounds.Left
        Width = Screen.PrimaryScreen.Bounds.Width
        Top = Screen.PrimaryScreen.Bounds.Top
        Height = Screen.PrimaryScreen.Bounds.Height

        Text = Tempor.TIT

        Beep()

        'Ngra=1:株価　2:株価＋折れ線(最低,最高)　3:株価＋折れ線(始,終)　
        NumGra.Ngra = 3
        ' Ngra is set to 3 just above. XaxSec only checks whether it equals 1, so any other value
        ' gives the three-panel split.
        Ltr(0, 0) = "株" : Ltr(0, 1) = "価"
        Ltr(1, 0) = "%K" : Ltr(1, 1) = " " : Ltr(1, 2) = "と" : Ltr(1, 3) = " " : Ltr(1, 4) = "%D"
        Ltr(2, 0) = "%D" : Ltr(2, 1) = " " : Ltr(2, 2) = "と" : Ltr(2, 3) = " " : Ltr(2, 4) = "SD"
        Ltr1 = "立会年月日"
        'Ｇｒｐｈｉｃｓ設計図  (DrwGig.JPG  480 x 640 pixels)
        'PB1     :   PictureBox1
        PBsize.PB1lft = (Width - B5size.Z5wid) / 2
        PBsize.PB1wid = B5size.Z5wid
        PBsize.PB1top = (Height - B5size.Z5hgt) / 2
        PBsize.PB1hgt = B5size.Z5hgt
        PBsize.Xcnt = Me.Width \ 2
        Button1.Width = 180 : Button1.Height = 30 '_/_/_/_/_/　OK
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30
        ' The four 180-pixel buttons sit at Xcnt-390, -190, +10 and +210. That leaves 20-pixel
        ' gaps, keeps the span centered on Xcnt, and gives the left-to-right order Button2,
        ' Button3, Button4, Button1, all 50 pixels above PB1's bottom.
        Button1.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button1.Left = PBsize.Xcnt + 210
        Button2.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button2.Left = PBsize.Xcnt - 390
        Button3.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button3.Left = PBsize.Xcnt - 190
        Button4.Top = PBsize.PB1top + PBsize.PB1hgt - 50 : Button4.Left = PBsize.Xcnt + 10
        '//////////////////////////////////////////////////////////////////////////////////
        'PB2 :
        PBsize.PB2wid = 755 : PBsize.PB2lft = PBsize.PB1lft + (PBsize.PB1wid - PBsize.PB2wid) \ 2 + 55
        PBsize.PB2hgt = 450 : PBsize.PB2top = PBsize.PB1top + (PBsize.PB1hgt - PBsize.PB2hgt) \ 2 - 50
        '//////////////////////////////////////////////////////////////////////////////////
        TextBox1.Width = 65 : TextBox1.Height = 10
        TextBox2.Width = 45 : TextBox2.Height = 10
        TextBox3.Width = 45 : TextBox3.Height = 10
        TextBox4.Width = 45 : TextBox4.Height = 10
        TextBox5.Width = 45 : TextBox5.Height = 10
        TextBox6.Width = 50 : TextBox6.Height = 10
        TextBox7.Width = 40 : TextBox7.Height = 10
        TextBox8.Width = 40 : TextBox8.Height = 10
        TextBox9.Width = 40 : TextBox9.Height = 10

        TextBox1.Top = PBsize.PB1top : TextBox1.Left = PBsize.PB1lft + 180
        TextBox2.Top = PBsize.PB1top : TextBox2.Left = PBsize.PB1lft + 280
        TextBox3.Top = PBsize.PB1top : TextBox3.Left = PBsize.PB1lft + 360
        TextBox4.Top = PBsize.PB1top : TextBox4.Left = PBsize.PB1lft + 440
        TextBox5.Top = PBsize.PB1top : TextBox5.Left = PBsize.PB1lft + 520
        TextBox6.Top = PBsize.PB1top : TextBox6.Left = PBsize.PB1lft + 610
        TextBox7.Top = PBsize.PB1top : TextBox7.Left = PBsize.PB1lft + 690
        TextBox8.Top = PBsize.PB1top : TextBox8.Left = PBsize.PB1lft + 760
        TextBox9.Top = PBsize.PB1top : TextBox9.Left = PBsize.PB1lft + 828
        Label1.Top = PBsize.PB1top + 5 : Label1.Left = PBsize.PB1lft + 152
        Label2.Top = PBsize.PB1top + 5 : Label2.Left = PBsize.PB1lft + 253
        Label3.Top = PBsize.PB1top + 5 : Label3.Left = PBsize.PB1lft + 332
        Label4.Top = PBsize.PB1top + 5 : Label4.Left = PBsize.PB1lft + 410
        Label5.Top = PBsize.PB1top + 5 : Label5.Left = PBsize.PB1lft + 492
        Label6.Top = PBsize.PB1top + 5 : Label6.Left = PBsize.PB1lft + 568
        Label7.Top = PBsize.PB1top + 5 : Label7.Left = PBsize.PB1lft + 663
        Label8.Top = PBsize.PB1top + 5 : Label8.Left = PBsize.PB1lft + 733
        Label9.Top = PBsize.PB1top + 5 : Label9.Left = PBsize.PB1lft + 802
        Label10.Top = PBsize.PB1top : Label10.Left = PBsize.PB1lft
        ' Str adds a leading space for a non-negative code.
        Label10.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei
        Label11.Top = 720 : Label11.Left = 600 : Label11.Text = Ltr1
        ' The scroll bar has the same width as the chart area and sits below it.
        HScrollBar1.Left = PBsize.PB1lft + 85 : HScrollBar1.Width = PBsize.PB2wid : HScrollBar1.Top = PBsize.PB1top + 540
        ' Ylen is the total pixel height of the three panels and equals PB2hgt.
        Tempor.Ylen = 450
        ' The panels are split in the ratio 3:1:1, so Yunt = 450 \ 5 = 90 pixels: 270 for prices
        ' and 90 for each indicator panel.
        NumGra.Yrat = 3 : NumGra.Zrat = 1 : NumGra.Wrat = 1
        NumGra.Trat = NumGra.Yrat + NumGra.Zrat + NumGra.Wrat
        NumGra.Yunt = Tempor.Ylen \ NumGra.Trat
        KabDim.Ndsp = 150
        ' The window shows the last Ndsp bars. With Nkab = 500, Kst = 351 and Ken = 500.
        KabDim.Ken = KabDim.Nkab : KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        ' Minimum Ndsp keeps Kst = Ken - Ndsp + 1 at 1 or more. A user-driven scroll stops at
        ' Maximum - LargeChange + 1, which is Nkab.
        HScrollBar1.Maximum = KabDim.Nkab + 19 : HScrollBar1.Minimum = KabDim.Ndsp : HScrollBar1.LargeChange = 20
        HScrollBar1.SmallChange = 2
        ' Starting at Nkab matches Ken, so the thumb begins at the rightmost reachable position.
        HScrollBar1.Value = KabDim.Nkab

        ' This draws once during Load. Later redraws come from the Paint handler and the scroll
        ' handler.
        MyGraph()

    End Sub

    ''' <summary>
    ''' This runs on every Paint. Each drawing routine creates its own Graphics from the form rather
    ''' than using the paint event's. The steps must run in this order because drawing reads the
    ''' ranges just computed and DISP_KAB reads Tempor.n.
    ''' </summary>
    Sub MyGraph() Handles MyBase.Paint
        EachCalculation()
        DrawEachGraph()
        Tempor.n = KabDim.Ken   'データ表示用
        DISP_KAB()
    End Sub

    ''' <summary>
    ''' SCALE4 reads and writes the shared DrwAxe.Min, Max, Ntv and Fxp. Each range finder must
    ''' therefore be followed at once by SCALE4 and by the copy into its own Y, Z or W fields,
    ''' before the next finder overwrites them.
    ''' </summary>
    Private Sub EachCalculation()
        MNXKAB()
        SCALE4() : DrwAxe.Ymin = DrwAxe.Min : DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv : DrwAxe.Yfxp = DrwAxe.Fxp
        MnxGr1()    'PCK,PCD
        SCALE4() : DrwAxe.Zmin = DrwAxe.Min : DrwAxe.Zmax = DrwAxe.Max
        DrwAxe.Zntv = DrwAxe.Ntv : DrwAxe.Zfxp = DrwAxe.Fxp
        MnxGr2()    'PCD,SD
        SCALE4() : DrwAxe.Wmin = DrwAxe.Min : DrwAxe.Wmax = DrwAxe.Max
        DrwAxe.Wntv = DrwAxe.Ntv : DrwAxe.Wfxp = DrwAxe.Fxp
    End Sub

    Private Sub MNXKAB()
        ' Starting from plus and minus one billion means any bar in the window replaces both
        ' bounds.
        DrwAxe.Min = 1000000000.0# : DrwAxe.Max = -DrwAxe.Min
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If DrwAxe.Min > KabDim.Lo(Tempor.i) Then DrwAxe.Min = KabDim.Lo(Tempor.i)
            If DrwAxe.Max < KabDim.Hi(Tempor.i) Then DrwAxe.Max = KabDim.Hi(Tempor.i)
        Next Tempor.i
        ' When the lowest Lo equals the highest Hi, SCALE4 would get a zero range, whose logarithm
        ' is undefined, so 0 to 100 is used instead.
        If DrwAxe.Min = DrwAxe.Max Then
            DrwAxe.Min = 0.0# : DrwAxe.Max = 100.0#
        End If
    End Sub

    Private Sub MnxGr1()
        DrwAxe.Min = 1000000000.0# : DrwAxe.Max = -1000000000.0#
        For Tempor.i = KabDim.Kst To KabDim.Ken
            ' The value -9999 marks a missing entry and is left out of both bounds. The range
            ' spans PCK and PCD together, so both lines share one scale.
            If Tempor.PCK(Tempor.i) <> -9999 And DrwAxe.Min > Tempor.PCK(Tempor.i) Then DrwAxe.Min = Tempor.PCK(Tempor.i)
            If Tempor.PCK(Tempor.i) <> -9999 And DrwAxe.Max < Tempor.PCK(Tempor.i) Then DrwAxe.Max = Tempor.PCK(Tempor.i)
            If Tempor.PCD(Tempor.i) <> -9999 And DrwAxe.Min > Tempor.PCD(Tempor.i) Then DrwAxe.Min = Tempor.PCD(Tempor.i)
            If Tempor.PCD(Tempor.i) <> -9999 And DrwAxe.Max < Tempor.PCD(Tempor.i) Then DrwAxe.Max = Tempor.PCD(Tempor.i)
        Next Tempor.i
    End Sub

    Public Sub MnxGr2()
        DrwAxe.Min = 1000000000.0# : DrwAxe.Max = -1000000000.0#
        For Tempor.i = KabDim.Kst To KabDim.Ken
            ' This is the same scan as MnxGr1, but over PCD and SD, for the bottom panel.
            If Tempor.PCD(Tempor.i) <> -9999 And DrwAxe.Min > Tempor.PCD(Tempor.i) Then DrwAxe.Min = Tempor.PCD(Tempor.i)
            If Tempor.PCD(Tempor.i) <> -9999 And DrwAxe.Max < Tempor.PCD(Tempor.i) Then DrwAxe.Max = Tempor.PCD(Tempor.i)
            If Tempor.SD(Tempor.i) <> -9999 And DrwAxe.Min > Tempor.SD(Tempor.i) Then DrwAxe.Min = Tempor.SD(Tempor.i)
            If Tempor.SD(Tempor.i) <> -9999 And DrwAxe.Max < Tempor.SD(Tempor.i) Then DrwAxe.Max = Tempor.SD(Tempor.i)
        Next Tempor.i
    End Sub

    ''' <summary>
    ''' SCALE4 picks a tick near one twentieth of the range, rounded to 1, 2 or 5 times a power of
    ''' ten. Gridlines are five ticks apart (Ntv), and Min and Max are widened outward to multiples
    ''' of Ntv. For example, Min 1234 and Max 1567 give t = 16.65, TIC = 10, then t = 1.665 so TIC
    ''' stays 10, Ntv = 50, Min = 1200 and Max = 1600.
    ''' </summary>
    Public Sub SCALE4()
        'ﾒﾓﾘ: INPUT MIN:Y MIN, MAX:Y MAX :RETURN TIC, MIN, MAX, NTV, FXP .. DRWAXE.
        Tempor.t = (DrwAxe.Max - DrwAxe.Min) / 20.0#
        ' Int of the base-10 logarithm gives the power of ten at or below t, so t / TIC below
        ' falls in [1, 10).
        DrwAxe.TIC = 10.0# ^ Int(Math.Log(Tempor.t) / Math.Log(10.0#))
        Tempor.t = Tempor.t / DrwAxe.TIC
        If Tempor.t >= 5.0# Then
            DrwAxe.TIC = 5.0# * DrwAxe.TIC
        ElseIf Tempor.t >= 2.0# Then
            DrwAxe.TIC = 2.0# * DrwAxe.TIC
        End If
        DrwAxe.Ntv = 5.0# * DrwAxe.TIC
        DrwAxe.Fxp = 0
        ' Fxp rises until Ntv x 10^Fxp is within 0.0001 of a whole number, giving the decimal
        ' places Ntv needs. Ntv 50 needs 0, 0.5 needs 1 and 0.02 needs 2.
        Do Until Math.Abs(Int(DrwAxe.Ntv * 10.0# ^ DrwAxe.Fxp + 0.5#) - DrwAxe.Ntv * 10.0# ^ DrwAxe.Fxp) < 0.0001
            DrwAxe.Fxp = DrwAxe.Fxp + 1
        Loop
        DrwAxe.Min = DrwAxe.Ntv * Int(DrwAxe.Min / DrwAxe.Ntv)
        ' Adding 0.9999 before Int rounds up unless Max is already a multiple: 1567 / 50 = 31.34
        ' becomes 32, giving 1600, while 1600 / 50 = 32 stays 32.
        DrwAxe.Max = DrwAxe.Ntv * Int(DrwAxe.Max / DrwAxe.Ntv + 0.9999)
    End Sub

    Public Sub DrawEachGraph()
        ' Order matters here. GraWhole fills the DrwAxe frame that XaxSec reads, and XaxSec leaves
        ' DrwGra.Ys0 at the price panel's bottom. GraGr1 and GraGr2 then each start their panel at
        ' the Ys0 left by the routine before.
        GraNam() : GraWhole() : XaxSec() : GraRosoku() : GraGr1() : GraGr2()
    End Sub

    ''' <summary>
    ''' The vertical captions are drawn left of the chart at fixed offsets, each colored like the
    ''' line it names.
    ''' </summary>
    Public Sub GraNam()     '2/6追加
        Dim g As Graphics = Me.CreateGraphics()
        Tempor.x1 = PBsize.PB2lft : Tempor.x2 = PBsize.PB2lft + PBsize.PB2wid
        g.DrawString("株", DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 20, PBsize.PB1top + 90)
        g.DrawString("価", DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 20, PBsize.PB1top + 200)
        g.DrawString("%K", DrwPen.FntB09, DrwPen.BrBlu, PBsize.PB1lft + 20, PBsize.PB1top + 310)
        g.DrawString("と", DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 27, PBsize.PB1top + 340)
        g.DrawString("%D", DrwPen.FntB09, DrwPen.BrBrn, PBsize.PB1lft + 20, PBsize.PB1top + 370)
        g.DrawString("%D", DrwPen.FntB09, DrwPen.BrBrn, PBsize.PB1lft + 20, PBsize.PB1top + 405)
        g.DrawString("と", DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 27, PBsize.PB1top + 435)
        g.DrawString("SD", DrwPen.FntB09, DrwPen.BrGrn, PBsize.PB1lft + 20, PBsize.PB1top + 465)
    End Sub

    Public Sub GraWhole()
        ' Ax1 and Awid hold the width, while Ay0 and Ahgt hold the bottom y coordinate. XaxSec
        ' uses Ahgt as a y position.
        DrwAxe.Ax0 = PBsize.PB2lft : DrwAxe.Ax1 = PBsize.PB2wid
        DrwAxe.Ay0 = PBsize.PB2top + PBsize.PB2hgt : DrwAxe.Ay1 = PBsize.PB2top
        DrwAxe.Alft = DrwAxe.Ax0 : DrwAxe.Awid = DrwAxe.Ax1
        DrwAxe.Atop = DrwAxe.Ay1 : DrwAxe.Ahgt = DrwAxe.Ay0
    End Sub

    Public Sub XaxSec()
        Dim g As Graphics = Me.CreateGraphics()
        ' The x mapping runs from world Kst-1 to Ken+1 across the chart width, leaving an empty
        ' slot at each end: 151 slots for 150 bars.
        DrwGra.Xs0 = DrwAxe.Alft : DrwGra.Xs1 = DrwAxe.Alft + DrwAxe.Awid
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Ys1 = DrwAxe.Atop
        ' If Ngra were 1, prices would take the whole height. Otherwise they take Yrat units, from
        ' PB2top down to PB2top+270.
        If NumGra.Ngra = 1 Then
            DrwGra.Ys0 = DrwAxe.Ahgt
        Else
            DrwGra.Ys0 = PBsize.PB2top + NumGra.Yunt * NumGra.Yrat
        End If
        ' With equal world and screen bounds the y mapping is the identity (Ytrn = 1), so the
        ' month lines below use Ay0 and Ay1 directly as pixel rows.
        DrwGra.Yw0 = DrwGra.Ys0 : DrwGra.Yw1 = DrwGra.Ys1
        Call WSCOEF()
        DrwAxe.Dx = 5.0# : DrwAxe.Dy = DrwGra.Ys0 - DrwGra.Ys1

        '日付表示
        Tempor.dx0 = DrwGra.Xs0 : Tempor.dx1 = DrwGra.Xs1
        ' These bounds and dlt also form the hit area that MouseMove uses to pick a bar. Here dlt
        ' = 755 / 151 = 5 pixels per bar.
        Tempor.dy1 = DrwAxe.Atop : Tempor.dy0 = DrwAxe.Ahgt
        Tempor.dlt = (Tempor.dx1 - Tempor.dx0) / (KabDim.Ndsp + 1)
        ' Mo0 = 0 and Yr0 = -1 match no decoded date, so the first bar always gets a month line
        ' and a year label.
        Tempor.Yr0 = -1 : Tempor.Mo0 = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            ' Dt is read as YYMMDD, so 230415 gives Yr 23 and Mo 4.
            Tempor.Yr = Int(KabDim.Dt(DrwGra.Xw) / 10000.0#)
            Tempor.Mo = Int((KabDim.Dt(DrwGra.Xw) - 10000 * Tempor.Yr) / 100.0#)
            If Tempor.Mo0 <> Tempor.Mo Then
                Tempor.Mo0 = Tempor.Mo : DrwGra.Yw = DrwAxe.Ay0 : Call WLDSCR()
                Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : DrwGra.Yw = DrwAxe.Ay1 : Call WLDSCR()
                ' The first WLDSCR gave the bottom point, saved in t0 and t1, and the second gave
                ' the top, so the line crosses all three panels. The month is written 5 pixels
                ' below the bottom edge and the year, 2000 + Yr, 20 pixels below.
                g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
                g.DrawString(Tempor.Mo0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 6.0#, Tempor.t1 + 5.0#)
                If Tempor.Yr0 <> Tempor.Yr Then
                    Tempor.Yr0 = Tempor.Yr
                    g.DrawString(2000 + Tempor.Yr0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8.0#, Tempor.t1 + 20.0#)
                End If
            End If
        Next DrwGra.Xw

    End Sub

    Public Sub GraRosoku()
        '全体枠ｚ表示
        Dim g As Graphics = Me.CreateGraphics()
        Dim y0, y1, y2, y3 As Single
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        ' The price panel maps Ymin to the row Ys0 and Ymax to the row Ys1, both left by XaxSec,
        ' so higher prices land higher on screen.
        DrwGra.Yw0 = DrwAxe.Ymin : DrwGra.Yw1 = DrwAxe.Ymax
        DrwAxe.Dy = NumGra.Yunt * NumGra.Yrat
        Call WSCOEF()
        For DrwGra.Yw = DrwAxe.Ymin + DrwAxe.Yntv To DrwAxe.Ymax Step DrwAxe.Yntv
            DrwGra.Xw = DrwGra.Xw0 : Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1 : Call WLDSCR()
            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            ' Labels are placed by assuming 7 pixels per character of Str(Yw), which includes a
            ' leading space. For 1250, " 1250" has 5 characters, so the label starts 35 pixels
            ' left of the frame.
            Tempor.t = Int(Len(Str(DrwGra.Yw)))
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.t * 7.0#, Tempor.t1 - 10.0#)
        Next DrwGra.Yw

        '始値・終値を白抜き黒枠ロ棒で、＋のところは赤く、－のところは青く塗る
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            Tempor.t = KabDim.Dt(DrwGra.Xw)
            ' y0 is the screen row of St, y1 of En, y2 of Hi and y3 of Lo.
            DrwGra.Yw = KabDim.St(DrwGra.Xw) : Call WLDSCR() : y0 = DrwGra.Ys
            DrwGra.Yw = KabDim.En(DrwGra.Xw) : Call WLDSCR() : y1 = DrwGra.Ys
            DrwGra.Yw = KabDim.Hi(DrwGra.Xw) : Call WLDSCR() : y2 = DrwGra.Ys
            DrwGra.Yw = KabDim.Lo(DrwGra.Xw) : Call WLDSCR() : y3 = DrwGra.Ys
            ' Screen y grows downward, so y0 < y1 means St is greater than En and the candle is
            ' blue, while y0 > y1 means a rise and red. Equal rows give a 2-pixel dark cyan tick.
            ' Bodies are 3 pixels wide, centered on the bar, and wicks run from Hi to Lo.
            If y0 < y1 Then
                g.FillRectangle(System.Drawing.Brushes.Blue, DrwGra.Xs - 1.0!, y0, 3.0!, y1 - y0)
                g.DrawLine(System.Drawing.Pens.Blue, DrwGra.Xs, y2, DrwGra.Xs, y3)
            ElseIf y0 > y1 Then
                g.FillRectangle(System.Drawing.Brushes.Red, DrwGra.Xs - 1.0!, y1, 3.0!, y0 - y1)
                g.DrawLine(System.Drawing.Pens.Red, DrwGra.Xs, y2, DrwGra.Xs, y3)
            Else
                Try
                    g.DrawLine(System.Drawing.Pens.DarkCyan, DrwGra.Xs - 1.0!, y0, DrwGra.Xs + 1.0!, y0)
                    g.DrawLine(System.Drawing.Pens.DarkCyan, DrwGra.Xs, y2, DrwGra.Xs, y3)
                Catch ex As Exception

                    Exit For
                End Try
            End If
        Next DrwGra.Xw
        ' The frame runs from world (Kst-1, Ymax) to (Ken+1, Ymin), matching the x slots and the
        ' widened price range.
        DrwGra.Xw = DrwGra.Xw0 : DrwGra.Yw = DrwAxe.Ymax : Call WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = DrwGra.Xw1 : DrwGra.Yw = DrwAxe.Ymin : Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)

    End Sub

    Public Sub GraGr1()
        Dim g As Graphics = Me.CreateGraphics()

        '各目盛り点線ｚ表示
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Zmin : DrwGra.Yw1 = DrwAxe.Zmax
        ' The middle panel starts at the previous panel's bottom row and extends Zrat units (90
        ' pixels) down. Assigning Ys1 first keeps the old Ys0 before it is replaced.
        DrwGra.Ys1 = DrwGra.Ys0 : DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Zrat
        Call WSCOEF()
        For DrwGra.Yw = DrwAxe.Zmin + DrwAxe.Zntv To DrwAxe.Zmax Step DrwAxe.Zntv
            DrwGra.Xw = DrwGra.Xw0 : Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1 : Call WLDSCR()
            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Tempor.t = Int(Len(Str(DrwGra.Yw)))
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.t * 7.0#, Tempor.t1 - 10.0#)
        Next DrwGra.Yw

        '全体枠ｚ表示
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Zmin : DrwGra.Yw1 = DrwAxe.Zmax
        ' Dz records the panel height, Yunt x Zrat = 90 pixels.
        DrwAxe.Dz = NumGra.Yunt * NumGra.Zrat
        Call WSCOEF()
        For DrwGra.Yw = DrwAxe.Zmin + DrwAxe.Zntv To DrwAxe.Zmax Step DrwAxe.Zntv
            DrwGra.Xw = DrwGra.Xw0 : Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1 : Call WLDSCR()
            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Tempor.t = Int(Len(Str(DrwGra.Yw)))
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.t * 7.0#, Tempor.t1 - 10.0#)
        Next DrwGra.Yw

        'PCK
        Tempor.ind = 0
        ' ind = 0 means nothing has been plotted yet. The first non-missing value draws a 1-pixel
        ' dot and becomes the pen position, and each later one draws a segment from it, so -9999
        ' gaps are bridged by a straight line.
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.PCK(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.PCK(DrwGra.Xw) : Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1, 1)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.PCK(DrwGra.Xw) : Call WLDSCR()
                    g.DrawLine(DrwPen.myBlu, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next DrwGra.Xw

        'PCD
        Tempor.ind = 0
        ' PCD is drawn in brown on the same Z scale as PCK, using the same gap bridging.
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.PCD(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.PCD(DrwGra.Xw)
                    Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrBrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.PCD(DrwGra.Xw) : Call WLDSCR()
                    g.DrawLine(DrwPen.myBrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next DrwGra.Xw
        '(2/6)
        DrwGra.Xw = KabDim.Kst - 1 : DrwGra.Yw = DrwAxe.Zmax : Call WLDSCR()
        ' This frame runs from (Kst-1, Zmax) to (Ken+1, Zmin) and outlines the middle panel.
        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1 : DrwGra.Yw = DrwAxe.Zmin : Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)

    End Sub

    Public Sub GraGr2()
        Dim g As Graphics = Me.CreateGraphics()

        '各目盛り点線ｚ表示
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Wmin : DrwGra.Yw1 = DrwAxe.Wmax
        ' The bottom panel starts where the middle one ended and is Wrat units tall, so it ends at
        ' PB2top+450, the bottom of the chart area.
        DrwGra.Ys1 = DrwGra.Ys0 : DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Wrat
        Call WSCOEF()
        For DrwGra.Yw = DrwAxe.Wmin + DrwAxe.Wntv To DrwAxe.Wmax Step DrwAxe.Wntv
            DrwGra.Xw = DrwGra.Xw0 : Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1 : Call WLDSCR()
            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Tempor.t = Int(Len(Str(DrwGra.Yw)))
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.t * 7.0#, Tempor.t1 - 10.0#)
        Next DrwGra.Yw

        '全体枠ｚ表示
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Wmin : DrwGra.Yw1 = DrwAxe.Wmax
        ' DW records the panel height, 90 pixels.
        DrwAxe.DW = NumGra.Yunt * NumGra.Wrat
        Call WSCOEF()
        For DrwGra.Yw = DrwAxe.Wmin + DrwAxe.Wntv To DrwAxe.Wmax Step DrwAxe.Wntv
            DrwGra.Xw = DrwGra.Xw0 : Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1 : Call WLDSCR()
            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Tempor.t = Int(Len(Str(DrwGra.Yw)))
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.t * 7.0#, Tempor.t1 - 10.0#)
        Next DrwGra.Yw

        'PCD
        Tempor.ind = 0
        ' PCD is drawn again here on the W scale shared with SD, so its height can differ from the
        ' middle panel's copy.
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.PCD(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.PCD(DrwGra.Xw)
                    Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrBrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.PCD(DrwGra.Xw) : Call WLDSCR()
                    g.DrawLine(DrwPen.myBrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next DrwGra.Xw

        'SD
        Tempor.ind = 0
        ' SD is drawn in green with the same gap bridging.
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.SD(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.SD(DrwGra.Xw) : Call WLDSCR()
                    Try
                        g.FillRectangle(DrwPen.BrGrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    Catch ex As Exception
                        Exit For
                    End Try
                Else
                    DrwGra.Yw = Tempor.SD(DrwGra.Xw) : Call WLDSCR()
                    g.DrawLine(DrwPen.myGrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next DrwGra.Xw
        '(2/6)
        DrwGra.Xw = KabDim.Kst - 1 : DrwGra.Yw = DrwAxe.Wmax : Call WLDSCR()
        ' This frame runs from (Kst-1, Wmax) to (Ken+1, Wmin) and outlines the bottom panel.
        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1 : DrwGra.Yw = DrwAxe.Wmin : Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)

    End Sub

    ''' <summary>
    ''' WSCOEF turns the current DrwGra bounds into pixels per world unit. WLDSCR uses only these
    ''' stored coefficients, so WSCOEF must run again whenever any of the bounds changes. Ytrn is
    ''' negative when Ys1 lies above Ys0 and Yw1 &gt; Yw0.
    ''' </summary>
    Public Sub WSCOEF()
        DrwGra.Xtrn = (DrwGra.Xs1 - DrwGra.Xs0) / (DrwGra.Xw1 - DrwGra.Xw0)
        ' Stop breaks into the debugger when the y range is zero, before the division.
        If DrwGra.Yw1 = DrwGra.Yw0 Then Stop
        DrwGra.Ytrn = (DrwGra.Ys1 - DrwGra.Ys0) / (DrwGra.Yw1 - DrwGra.Yw0)
    End Sub

    ''' <summary>
    ''' For example, the range 1200 to 1600 on rows PB2top+270 to PB2top gives Ytrn = -270 / 400 =
    ''' -0.675, so Yw 1400 lands at PB2top+270 - 135 = PB2top+135.
    ''' </summary>
    Public Sub WLDSCR()
        DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)
    End Sub

    Private Sub DISP_KAB()
        Dim yy, mo As Single
        ' An n of zero or outside the window leaves the boxes as they were. That includes the
        ' Kst-1 that MouseMove yields in the first slot.
        If Tempor.n > 0 And KabDim.Kst <= Tempor.n And Tempor.n <= KabDim.Ken Then
            ' The \ operator truncates. For 230415, yy is 23, the month is (230415 - 230000) \ 100
            ' = 4 and the day is 230415 - 230000 - 400 = 15, shown as 2023/04/15.
            yy = KabDim.Dt(Tempor.n) \ 10000
            Tempor.ss = FNNUM(2000 + yy)
            mo = (KabDim.Dt(Tempor.n) - 10000 * yy) \ 100
            ' Right("0" & ..., 2) pads a one-digit month or day to two digits.
            Tempor.ss = Tempor.ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(mo), 2)
            mo = KabDim.Dt(Tempor.n) - 10000 * yy - 100 * mo
            Tempor.ss = Tempor.ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(mo), 2)
            TextBox1.Text = Tempor.ss : TextBox2.Text = KabDim.St(Tempor.n) : TextBox3.Text = KabDim.Hi(Tempor.n)
            TextBox4.Text = KabDim.Lo(Tempor.n) : TextBox5.Text = KabDim.En(Tempor.n) : TextBox6.Text = KabDim.Dk(Tempor.n)
            'db temporary
            TextBox7.Text = Format(Tempor.PCK(Tempor.n), "####.0")
            TextBox8.Text = Format(Tempor.PCD(Tempor.n), "###.0")
            TextBox9.Text = Format(Tempor.SD(Tempor.n), "###.0")
        End If
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As Graphics = Me.CreateGraphics()
        ' Drawing goes straight onto the form surface, so clearing first removes the previous
        ' window.
        g.Clear(System.Drawing.SystemColors.ActiveBorder)
        ' The new value becomes the last bar, so a value of 300 shows bars 151 to 300. The bar's
        ' Minimum and reachable maximum keep the window inside 1..Nkab.
        KabDim.Ken = e.NewValue : KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        EachCalculation()
        DrawEachGraph()
        Tempor.n = KabDim.Ken   'データ表示用
        DISP_KAB()
    End Sub

    ''' <summary>
    ''' This reads the hit area (dx0, dx1, dy0, dy1 and dlt) left by XaxSec during the last draw.
    ''' </summary>
    Private Sub DrwStochastics_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Tempor.x = e.X : Tempor.y = e.Y
        ' Inside the chart's vertical span the cursor column picks a bar. Above or below it, the
        ' side of dx0 picks the first or last bar.
        If Tempor.dy1 <= Tempor.y And Tempor.y <= Tempor.dy0 Then
            If Tempor.x > Tempor.dx1 Then
                Tempor.n = KabDim.Ken
            ElseIf Tempor.x < Tempor.dx0 Then
                Tempor.n = KabDim.Kst
            Else
                ' Bar Kst sits one slot right of dx0. With dlt 5, x = dx0+12 gives Int(2.4) - 1 =
                ' 1, so bar Kst+1, which is drawn at dx0+10.
                Tempor.n = KabDim.Kst + Int((Tempor.x - Tempor.dx0) / Tempor.dlt) - 1
            End If
        Else
            If Tempor.x < Tempor.dx0 Then
                Tempor.n = KabDim.Kst
            Else
                Tempor.n = KabDim.Ken
            End If
        End If
        DISP_KAB()
    End Sub

    ''' <summary>
    ''' FNNUM drops the first character of Str(T), which is a space for non-negative values or the
    ''' minus sign, and puts the sign back where needed. The return type converts the text to
    ''' Single. It overwrites Tempor.t0, which the drawing routines use to hold a saved point.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single
        Tempor.t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim myForm As New Meigara
        ' Napp steps through 1..Nmei and wraps to 1 after Nmei before the Meigara form opens.
        MeiLst.Napp = MeiLst.Napp + 1
        If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1
        Beep()
        myForm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' After the beep, End terminates the whole application, not only this form.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Show opens the new form without closing this one. Button4 does the same.
        Dim myForm As New mnuTechAnal
        myForm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim myForm As New SelStochastics
        myForm.Show()
    End Sub

End Class
