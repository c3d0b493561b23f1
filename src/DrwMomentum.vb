''' <summary>
''' Shows a stock's candlestick chart above its momentum line for a 150-bar window, full screen,
''' with a readout of one bar's values. Load lays out the controls and the scroll bar, and MyGraph,
''' which also handles Paint, scales both panels and redraws them. MNXKAB, MnxMom and SCALE4 all
''' work on the shared DrwAxe Min, Max, Ntv and Fxp, so each result is copied to the Y (price) or Z
''' (momentum) fields before the next call. Drawing goes through WSCOEF, which sets a
''' world-to-screen map in DrwGra, and WLDSCR, which applies it. XaxSec leaves pixel bounds in
''' Tempor, and GraRosoku leaves the slot width there; mouse moves use these to choose the bar whose
''' values DISP_KAB shows.
''' </summary>
Public Class DrwMomentum
    Private PB1lft As Integer, PB1wid As Integer, PB1top As Integer, PB1hgt As Integer
    Private PB2lft As Integer, PB2wid As Integer, PB2top As Integer, PB2hgt As Integer
    Private Ylen As Integer
    Private Sub DrwMomentum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()
        Me.Left = Windows.Forms.Screen.PrimaryScreen.Bounds.Left
        Me.Width = Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Me.Top = Windows.Forms.Screen.PrimaryScreen.Bounds.Top
        Me.Height = Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        Me.Text = Tempor.TIT
        Beep()
        ' PB1 is a B5size.Z5wid by Z5hgt area centred on the screen; every other control is placed
        ' at a fixed offset from its left and top edges.
        PB1lft = (Me.Width - B5size.Z5wid) / 2
        PB1wid = B5size.Z5wid
        PB1top = (Me.Height - B5size.Z5hgt) / 2
        PB1hgt = B5size.Z5hgt
        PBsize.Xcnt = Me.Width / 2
        Button1.Width = 180 : Button1.Height = 30
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30
        ' The four 180-pixel buttons share one row 50 px above PB1's bottom, at centre offsets
        ' -390, -190, +10 and +210, which leaves 20 px between them.
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = PBsize.Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = PBsize.Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = PBsize.Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = PBsize.Xcnt + 10
        ' PB2 is the 755 by 450 chart area, centred in PB1 and then moved 55 px right and 50 px up
        ' to leave room for axis labels.
        PB2wid = 755
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50
        TextBox1.Width = 70 : TextBox1.Height = 10
        TextBox2.Width = 50 : TextBox2.Height = 10
        TextBox3.Width = 50 : TextBox3.Height = 10
        TextBox4.Width = 50 : TextBox4.Height = 10
        TextBox5.Width = 50 : TextBox5.Height = 10
        TextBox6.Width = 50 : TextBox6.Height = 10
        TextBox7.Width = 50 : TextBox7.Height = 10
        TextBox8.Width = 50 : TextBox8.Height = 10
        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 175
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 276
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 355
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 434
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 514
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 605
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 723
        TextBox8.Top = PB1top
        TextBox8.Left = PB1lft + 820
        Label1.Top = PB1top + 5 : Label1.Left = PB1lft + 145
        Label2.Top = PB1top + 5 : Label2.Left = PB1lft + 248
        Label3.Top = PB1top + 5 : Label3.Left = PB1lft + 327
        Label4.Top = PB1top + 5 : Label4.Left = PB1lft + 406
        Label5.Top = PB1top + 5 : Label5.Left = PB1lft + 485
        Label6.Top = PB1top + 5 : Label6.Left = PB1lft + 565
        Label7.Top = PB1top + 5 : Label7.Left = PB1lft + 656
        Label8.Top = PB1top + 5 : Label8.Left = PB1lft + 773
        Label10.Top = PB1top
        Label10.Left = PB1lft
        Label10.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei
        Label11.Top = PB1top + 520
        Label11.Left = PB1lft + 420
        Label11.Text = "立　会　年　月　日"
        Label12.Top = PB1top + 140
        Label12.Left = PB1lft + 30
        Label12.Text = "株"
        ' Labels 14 to 17 and 9 stack one katakana each, 20 px apart, so that "モメンタム" reads down
        ' the side of the momentum panel.
        Label13.Top = PB1top + 280
        Label13.Left = PB1lft + 30
        Label13.Text = "価"
        Label14.Top = PB1top + 365
        Label14.Left = PB1lft + 30
        Label14.Text = "モ"
        Label15.Top = PB1top + 385
        Label15.Left = PB1lft + 30
        Label15.Text = "メ"
        Label16.Top = PB1top + 405
        Label16.Left = PB1lft + 30
        Label16.Text = "ン"
        Label17.Top = PB1top + 425
        Label17.Left = PB1lft + 30
        Label17.Text = "タ"
        Label9.Top = PB1top + 445
        Label9.Left = PB1lft + 30
        Label9.Text = "ム"
        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540
        Ylen = 450
        ' The window shows Ndsp bars ending at Ken; it starts at the newest bar, so with Nkab 400
        ' the window is bars 251 to 400.
        KabDim.Ndsp = 150
        KabDim.Ken = KabDim.Nkab
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        ' WinForms lets the user scroll only up to Maximum - LargeChange + 1, so Nkab + 9 - 10 + 1
        ' = Nkab is the last reachable Ken; Minimum Ndsp keeps Kst = Ken - Ndsp + 1 at 1 or more.
        HScrollBar1.Maximum = KabDim.Nkab + 9
        HScrollBar1.Minimum = KabDim.Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = KabDim.Nkab
        MyGraph()
    End Sub
    Sub MyGraph() Handles MyBase.Paint
        ' The 450 px of height is split 2:1, so Yunt is 150, price gets 300 px and momentum gets
        ' the 150 px below it.
        Ylen = 450
        NumGra.Yrat = 2
        NumGra.Zrat = 1
        NumGra.Trat = NumGra.Yrat + NumGra.Zrat
        NumGra.Yunt = Ylen / NumGra.Trat
        MNXKAB()
        SCALE4()
        DrwAxe.Ymin = DrwAxe.Min
        DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv
        DrwAxe.Yfxp = DrwAxe.Fxp
        MnxMom()
        SCALE4()
        DrwAxe.Zmin = DrwAxe.Min
        DrwAxe.Zmax = DrwAxe.Max
        DrwAxe.Zntv = DrwAxe.Ntv
        DrwAxe.Zfxp = DrwAxe.Fxp
        ' GraWhole must come first, because XaxSec, GraRosoku and GraMom all read the A* frame
        ' fields it sets.
        GraWhole()
        XaxSec()
        GraRosoku()
        GraMom()
        ' The readout is reset to the newest visible bar after each redraw.
        Tempor.n = KabDim.Ken
        DISP_KAB()
    End Sub
    Private Sub MNXKAB()                    '指定された期間の株価データの最大値、最小値、範囲
        DrwAxe.Min = 1000000000.0#
        DrwAxe.Max = -DrwAxe.Min
        ' Tempor.i is a shared loop counter; FxdPnt also uses it.
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If DrwAxe.Min > KabDim.Lo(Tempor.i) Then DrwAxe.Min = KabDim.Lo(Tempor.i)
            If DrwAxe.Max < KabDim.Hi(Tempor.i) Then DrwAxe.Max = KabDim.Hi(Tempor.i)
        Next
    End Sub
    Private Sub MnxMom()                    '指定された期間のモメンタムの最大値、最小値、範囲
        DrwAxe.Min = 1000000000.0#
        DrwAxe.Max = -DrwAxe.Min
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If Tempor.Mom(Tempor.i) <> -9999 Then
                If DrwAxe.Min > Tempor.Mom(Tempor.i) Then DrwAxe.Min = Tempor.Mom(Tempor.i)
                If DrwAxe.Max < Tempor.Mom(Tempor.i) Then DrwAxe.Max = Tempor.Mom(Tempor.i)
            End If
        Next
        ' A flat momentum, as on a steady trend, leaves SCALE4 no range; one yen either side of
        ' it keeps the line inside its panel.
        If DrwAxe.Min = DrwAxe.Max Then DrwAxe.Min = DrwAxe.Min - 1 : DrwAxe.Max = DrwAxe.Max + 1
    End Sub
    Sub GraWhole()                          'ＰＢ＃２全体の枠サイズセット
        ' Ay0 is the bottom edge and Ay1 the top, so Ahgt holds the bottom y coordinate, not a
        ' height.
        DrwAxe.Ax0 = PB2lft
        DrwAxe.Ax1 = PB2wid
        DrwAxe.Ay0 = PB2top + PB2hgt
        DrwAxe.Ay1 = PB2top
        DrwAxe.Alft = DrwAxe.Ax0
        DrwAxe.Awid = DrwAxe.Ax1
        DrwAxe.Atop = DrwAxe.Ay1
        DrwAxe.Ahgt = DrwAxe.Ay0
    End Sub
    Sub XaxSec()                            'Ｘ軸目盛り線、目盛り数字
        Dim gr As System.Drawing.Graphics = Me.CreateGraphics()
        DrwGra.Xs0 = DrwAxe.Alft
        DrwGra.Xs1 = DrwAxe.Alft + DrwAxe.Awid
        ' X maps slots Kst-1 to Ken+1 onto PB2's width, a spare slot at each end; 755 px over 151
        ' slots gives 5 px per bar.
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Ys1 = DrwAxe.Atop
        ' Setting Yw0 and Yw1 equal to Ys0 and Ys1 makes Ytrn 1, so Y world values here are plain
        ' pixels.
        DrwGra.Yw0 = DrwGra.Ys0
        DrwGra.Yw1 = DrwGra.Ys1
        WSCOEF()
        DrwAxe.Dx = 5
        DrwAxe.Dy = DrwGra.Ys0 - DrwGra.Ys1
        Tempor.dx0 = DrwGra.Xs0
        Tempor.dx1 = DrwGra.Xs1
        Tempor.dy1 = DrwAxe.Atop
        Tempor.dy0 = DrwAxe.Ahgt
        ' Mo0 starts at 0, a month no date has, so the first bar always gets a gridline; Yr0
        ' starts at -1, so the first gridline always gets a year.
        Tempor.Yr0 = -1
        Tempor.Mo0 = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            ' Dt packs a two-digit year, month and day as 10000*yr + 100*mo + day; the two Int
            ' divisions take the year and the month back out.
            Tempor.Yr = Int(KabDim.Dt(DrwGra.Xw) / 10000)
            Tempor.Mo = Int((KabDim.Dt(DrwGra.Xw) - 10000 * Tempor.Yr) / 100)
            If Tempor.Mo0 <> Tempor.Mo Then
                Tempor.Mo0 = Tempor.Mo
                DrwGra.Yw = DrwAxe.Ay0
                WLDSCR()
                Tempor.t0 = DrwGra.Xs
                Tempor.t1 = DrwGra.Ys
                DrwGra.Yw = DrwAxe.Ay1
                WLDSCR()
                gr.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
                ' The month number goes 5 px below the chart's bottom edge, and a year label, when
                ' the year changes, goes 15 px lower.
                gr.DrawString(Tempor.Mo0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8, Tempor.t1 + 5)
                If Tempor.Yr0 <> Tempor.Yr Then
                    Tempor.Yr0 = Tempor.Yr
                    gr.DrawString(2000 + Tempor.Yr0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8, Tempor.t1 + 20)
                End If
            End If
        Next
    End Sub
    Sub GraRosoku()                         'ﾛｰｿｸ足（ＰＢ＃２）
        Dim gr As System.Drawing.Graphics = Me.CreateGraphics()
        ' Dy is 150 * 2 = 300, so the price panel runs from Atop down to Atop + 300.
        DrwAxe.Dy = NumGra.Yunt * NumGra.Yrat
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Ymin
        DrwGra.Yw1 = DrwAxe.Ymax
        DrwGra.Ys0 = DrwAxe.Atop + DrwAxe.Dy
        DrwGra.Ys1 = DrwAxe.Atop
        WSCOEF()
        ' Gridlines start one step above Ymin, because the frame drawn later already marks the
        ' bottom edge.
        For DrwGra.Yw = DrwAxe.Ymin + DrwAxe.Yntv To DrwAxe.Ymax Step DrwAxe.Yntv
            DrwGra.Xw = DrwGra.Xw0
            WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1
            WLDSCR()
            gr.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Tempor.u = Len(Str$(DrwGra.Yw))
            ' Labels are shifted left 7 px per character of Str$, which includes a leading space
            ' for positive values, so they end near the left frame.
            Tempor.t = Int(Len(Str$(DrwGra.Yw)))
            gr.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - 7 * Tempor.t, Tempor.t1 - 10)
        Next
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            Tempor.t = KabDim.Dt(DrwGra.Xw)                                     '時間（日付）
            DrwGra.Yw = KabDim.St(DrwGra.Xw)                                    '始値
            WLDSCR()
            Dim op As Single = DrwGra.Ys
            DrwGra.Yw = KabDim.En(DrwGra.Xw)                                    '終値
            WLDSCR()
            Dim en As Single = DrwGra.Ys
            DrwGra.Yw = KabDim.Hi(DrwGra.Xw)                                    '高値
            WLDSCR()
            Dim hi As Single = DrwGra.Ys
            DrwGra.Yw = KabDim.Lo(DrwGra.Xw)                                    '安値
            WLDSCR()
            Dim lo As Single = DrwGra.Ys
            ' Screen y grows downward, so op < en means the open price was above the close:
            ' falling bars are filled blue and rising bars red.
            If op < en Then
                ' Each body is 3 px wide, from Xs - 1, centred on the wick.
                gr.FillRectangle(DrwPen.BrBlu, DrwGra.Xs - 1, op, 3, en - op)
                gr.DrawLine(Pens.Blue, DrwGra.Xs, hi, DrwGra.Xs, lo)
            ElseIf op > en Then
                gr.FillRectangle(DrwPen.BrRed, DrwGra.Xs - 1, en, 3, op - en)
                gr.DrawLine(DrwPen.myRed, DrwGra.Xs, hi, DrwGra.Xs, lo)
            Else
                ' If either line fails to draw, Exit For leaves the loop, so bars later in the
                ' window are not drawn.
                Try
                    gr.DrawLine(Pens.DarkCyan, DrwGra.Xs - 1, op, DrwGra.Xs + 1, op)
                    gr.DrawLine(Pens.DarkCyan, DrwGra.Xs, hi, DrwGra.Xs, lo)
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next
        ' dlt is the pixel width of one slot, 755 / 151 = 5 in the usual layout; the mouse handler
        ' divides by it to find a bar.
        Tempor.dlt = (Tempor.dx1 - Tempor.dx0) / (KabDim.Ndsp + 1)
        DrwGra.Xw = KabDim.Kst - 1
        DrwGra.Yw = DrwAxe.Ymax
        WLDSCR()
        Tempor.t0 = DrwGra.Xs
        Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1
        DrwGra.Yw = DrwAxe.Ymin
        WLDSCR()
        gr.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
    End Sub
    ''' <summary>
    ''' Plots momentum in the 150 px strip directly below the price panel, from Atop + 300 to Atop +
    ''' 450.
    ''' </summary>
    Sub GraMom()
        Dim gr As System.Drawing.Graphics = Me.CreateGraphics()
        Dim myGrDash As New System.Drawing.Pen(System.Drawing.Color.Green)
        myGrDash.DashStyle = Drawing2D.DashStyle.Dash
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Zmin
        DrwGra.Yw1 = DrwAxe.Zmax
        DrwGra.Ys0 = DrwAxe.Atop + Ylen
        DrwGra.Ys1 = DrwGra.Ys0 - NumGra.Yunt
        WSCOEF()
        ' Unlike the price grid, this loop includes Zmin; the zero level is drawn dashed green and
        ' the other levels white.
        For DrwGra.Yw = DrwAxe.Zmin To DrwAxe.Zmax Step DrwAxe.Zntv
            DrwGra.Xw = KabDim.Kst - 1
            WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            WLDSCR()

            If DrwGra.Yw = 0 Then gr.DrawLine(myGrDash, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1) Else gr.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            FxdPnt(DrwGra.Yw, Tempor.s, Int(DrwAxe.Zfxp))
            Tempor.ss = Strings.Left(Tempor.s, 1)
            ' Label width is guessed at 8 px a character for negative values and 9 otherwise, with
            ' 14 for a single character; "-50" is moved 24 px left and "5" 14 px.
            If Tempor.ss = "-" Then Tempor.n = 8 Else Tempor.n = 9
            If Tempor.s.Length = 1 Then
                Tempor.n = Tempor.n + 5
            End If
            Tempor.n = Tempor.n * Tempor.s.Length
            gr.DrawString(Tempor.s, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.n, Tempor.t1 - 10)
        Next
        ' ind marks whether a valid point has been seen yet. The first valid value gets a dot, and
        ' each later one joins the previous valid point, so -9999 gaps are bridged by a straight
        ' line.
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.Mom(DrwGra.Xw) <> -9999 Then
                If Tempor.ind = 0 Then
                    Tempor.ind = 1
                    DrwGra.Yw = Tempor.Mom(DrwGra.Xw)
                    WLDSCR()
                    gr.DrawEllipse(DrwPen.myGrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                Else
                    DrwGra.Yw = Tempor.Mom(DrwGra.Xw)
                    WLDSCR()
                    gr.DrawLine(DrwPen.myGrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                End If
            End If
        Next
        DrwGra.Xw = KabDim.Kst - 1
        DrwGra.Yw = DrwAxe.Zmax
        WLDSCR()
        Tempor.t0 = DrwGra.Xs
        Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1
        DrwGra.Yw = DrwAxe.Zmin
        WLDSCR()
        gr.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
    End Sub

    Sub WSCOEF()                            'ワールド－スクリーン変換の係数計算
        ' Xtrn and Ytrn are pixels per world unit. Ytrn is negative whenever Ys1 sits above Ys0,
        ' so larger values plot higher.
        DrwGra.Xtrn = (DrwGra.Xs1 - DrwGra.Xs0) / (DrwGra.Xw1 - DrwGra.Xw0)
        ' Stop suspends execution when the Y range is empty, because the coefficient needs a
        ' nonzero span.
        If DrwGra.Yw1 = DrwGra.Yw0 Then Stop
        DrwGra.Ytrn = (DrwGra.Ys1 - DrwGra.Ys0) / (DrwGra.Yw1 - DrwGra.Yw0)
    End Sub
    Sub WLDSCR()
        ' Linear map from world to screen: with Xs0 at the left edge, Xw0 = Kst - 1 and Xtrn 5,
        ' bar Kst lands 5 px in from the left.
        DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)
    End Sub
    ''' <summary>
    ''' Picks a gridline step of 5 ticks, then rounds Min down and Max up to that step. Min 812 and
    ''' Max 1234 give ret 21.1, TIC 20, Ntv 100, Min 800 and Max 1300.
    ''' </summary>
    Sub SCALE4()                            '各軸の目盛の準備
        Dim ret As Single
        ret = (DrwAxe.Max - DrwAxe.Min) / 20
        DrwAxe.TIC = 10 ^ Int(Math.Log(ret) / Math.Log(10))
        ret = CInt(ret / DrwAxe.TIC)
        If ret >= 5 Then
            DrwAxe.TIC = 5 * DrwAxe.TIC
        ElseIf ret >= 2 Then
            DrwAxe.TIC = 2 * DrwAxe.TIC
        End If
        DrwAxe.Ntv = 5 * DrwAxe.TIC
        DrwAxe.Fxp = 0
        ' Fxp counts the decimals needed to print Ntv exactly: Ntv 100 gives 0, 0.5 gives 1 and
        ' 0.25 gives 2.
        Do While Math.Abs(Int(DrwAxe.Ntv * 10 ^ DrwAxe.Fxp + 0.5) - DrwAxe.Ntv * 10 ^ DrwAxe.Fxp) >= 0.0001
            DrwAxe.Fxp = DrwAxe.Fxp + 1
        Loop
        ' Min is rounded down and Max up to whole multiples of Ntv, so the gridlines begin and end
        ' on the frame.
        DrwAxe.Min = DrwAxe.Ntv * Int(DrwAxe.Min / DrwAxe.Ntv)
        DrwAxe.Max = DrwAxe.Ntv * Int(DrwAxe.Max / DrwAxe.Ntv + 0.9999)
    End Sub
    Private Sub DISP_KAB()
        ' The check drops indexes outside the visible window, such as the Kst - 1 the mouse
        ' handler gives in the first slot.
        If Tempor.n > 0 And KabDim.Kst <= Tempor.n And Tempor.n <= KabDim.Ken Then
            Dim iy As Single = KabDim.Dt(Tempor.n) \ 10000
            Tempor.ss = FNNUM((2000 + iy))
            Dim im As Single = (KabDim.Dt(Tempor.n) - 10000 * iy) \ 100
            ' Right("0" & x, 2) pads month and day to two digits, giving a yyyy/mm/dd string.
            Tempor.ss = Tempor.ss & "/" & Strings.Right("0" & FNNUM(im), 2)
            Dim id As Single = KabDim.Dt(Tempor.n) - 10000 * iy - 100 * im
            Tempor.ss = Tempor.ss & "/" & Strings.Right("0" & FNNUM(id), 2)
            TextBox1.Text = Tempor.ss
            TextBox2.Text = KabDim.St(Tempor.n)
            TextBox3.Text = KabDim.Hi(Tempor.n)
            TextBox4.Text = KabDim.Lo(Tempor.n)
            TextBox5.Text = KabDim.En(Tempor.n)
            TextBox6.Text = KabDim.Dk(Tempor.n)
            ' This is the change from the previous close, so it reads entry n - 1.
            TextBox7.Text = KabDim.En(Tempor.n) - KabDim.En(Tempor.n - 1)
            TextBox8.Text = Format(Tempor.Mom(Tempor.n), "######.0")
        End If
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim gr As System.Drawing.Graphics = Me.CreateGraphics()
        ' Everything is drawn on the form through CreateGraphics, so the old chart must be cleared
        ' before drawing again. A repaint of the window erases the chart, and MyGraph, which
        ' handles Paint, draws it again.
        gr.Clear(SystemColors.ActiveBorder)
        ' The new scroll value becomes the last bar shown, and the window keeps Ndsp bars.
        KabDim.Ken = e.NewValue
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        MyGraph()
        Tempor.n = KabDim.Ken
        DISP_KAB()
    End Sub
    Private Sub DrwMomentum_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Tempor.x = e.X : Tempor.y = e.Y
        ' dy1 and dy0 are PB2's top and bottom edges from XaxSec; inside that band the pointer
        ' picks a bar, and outside it the pointer only picks the first or last bar.
        If Tempor.dy1 <= Tempor.y And Tempor.y <= Tempor.dy0 Then
            If Tempor.x > Tempor.dx1 Then
                Tempor.n = KabDim.Ken
            ElseIf Tempor.x < Tempor.dx0 Then
                Tempor.n = KabDim.Kst
            Else
                ' With dlt 5, a pointer 12 px right of dx0 gives Int(2.4) = 2, so n is Kst + 1,
                ' the bar drawn 10 px in.
                Tempor.n = KabDim.Kst + Int((Tempor.x - Tempor.dx0) / Tempor.dlt) - 1
            End If
        ElseIf Tempor.x < Tempor.dx0 Then
            Tempor.n = KabDim.Kst
        Else
            Tempor.n = KabDim.Ken
        End If
        DISP_KAB()
    End Sub
    ''' <summary>
    ''' Formats n with exactly Fxp decimals. For n = 2 and Fxp 1: Str(2) gives " 2", Mid drops the
    ''' sign position, "." is added and then one "0", giving "2.0".
    ''' </summary>
    Sub FxdPnt(ByVal n As Object, ByRef s As Object, ByVal Fxp As Object)
        s = Mid(Str(Int(Math.Abs(n) * 10 ^ Fxp + 0.5) / 10 ^ Fxp), 2)
        ' Str omits the leading zero of a fraction, so " .5" becomes ".5" and this puts "0" back,
        ' giving "0.5".
        If (Fxp > 0 And n <> 0) And Math.Abs(n) < 1 Then s = "0" + s
        If Fxp > 0 Then
            If InStr(s, ".") = 0 Then s = s + "."
            Tempor.t = InStr(s, ".")
            ' The loop adds zeros until there are Fxp digits after the point; when enough already
            ' exist its start is above Fxp and it does not run.
            For Tempor.i = Len(s) - Tempor.t + 1 To Fxp
                s = s + "0"
            Next
        End If
        ' With no decimals, values between -1 and 0 round to 0 and get no minus sign; with
        ' decimals, every negative n does.
        If (Fxp = 0 And n <= -1) Or (Fxp > 0 And n < 0) Then s = "-" + s
    End Sub
    Function FNNUM(ByVal T) As Single           'fnnum
        ' Str puts a space or a minus sign first; Mid from the second character drops it, and the
        ' sign is added back below.
        Tempor.t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then FNNUM = "-0." + Tempor.t0 Else FNNUM = "0." + Tempor.t0
        Else
            If T < 0 Then FNNUM = "-" + Tempor.t0 Else FNNUM = Tempor.t0
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim new_form As New Meigara
        ' Napp advances cyclically, returning to 1 after Nmei. It changes before Show, which
        ' raises the new form's Load.
        MeiLst.Napp = MeiLst.Napp + 1
        If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1
        new_form.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim new_form As New mnuTechAnal
        ' The menu form opens next to this one; this form stays open.
        new_form.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The momentum selection form opens; this chart stays open and is not redrawn here.
        Dim new_form As New SelMomentum
        new_form.Show()
    End Sub

End Class
