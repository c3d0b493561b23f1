' Draws a full-screen, three-panel chart over a sliding window of Ndsp points ending at index Ken:
' candles with the SMAV and MAV lines on top, the SMKR and MKR lines in the middle, and Bal at the
' bottom. Load lays out the controls and sets the window. MyGraph runs EachCalculation to fix each
' panel's range and tick step, DrawEachGraph to render, and DISP_KAB to fill the text boxes for
' point n. Panels share module-level state: WSCOEF turns the Xw0/Xw1/Yw0/Yw1 world range and the
' Xs0/Xs1/Ys0/Ys1 screen range into coefficients that WLDSCR then applies, so each panel calls
' WSCOEF before its WLDSCR calls. Each panel's bottom Ys0 becomes the next panel's top. The scroll
' bar moves Ken and Kst and redraws, while mouse movement only changes n and refreshes the text
' boxes.
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Public Class DrwKairisen
    ''' <summary>
    ''' Filled by GraNam on every draw: the first index picks the panel label and the second picks
    ''' one character, so each label can be drawn vertically one character at a time.
    ''' </summary>
    Dim Ltr(3, 5) As String
    Dim Ltr1 As String
    Private Sub DrwKairisen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Text = TIT
        Beep()
        ' Centres the Z5wid by Z5hgt area on the screen; every control offset below is measured
        ' from PB1lft and PB1top.
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt
        ' The four 180-pixel buttons sit at Xcnt-390, -190, +10 and +210, leaving 20-pixel gaps
        ' and a layout symmetric about the screen centre.
        Xcnt = Me.Width \ 2
        Button1.Width = 180
        Button1.Height = 30
        Button2.Width = 180
        Button2.Height = 30
        Button3.Width = 180
        Button3.Height = 30
        Button4.Width = 180
        Button4.Height = 30
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10

        PB2wid = 755
        ' The plot rectangle PB2 is centred inside PB1 and then shifted 55 pixels right and 50 up;
        ' GraWhole and the scroll bar take their positions from it.
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        TextBox1.Width = 65
        TextBox1.Height = 10
        TextBox2.Width = 45
        TextBox2.Height = 10
        TextBox3.Width = 45
        TextBox3.Height = 10
        TextBox4.Width = 45
        TextBox4.Height = 10
        TextBox5.Width = 45
        TextBox5.Height = 10
        TextBox6.Width = 50
        TextBox6.Height = 10
        TextBox7.Width = 50
        TextBox7.Height = 10
        TextBox8.Width = 50
        TextBox8.Height = 10
        TextBox9.Width = 50
        TextBox8.Height = 10
        TextBox10.Width = 50
        TextBox8.Height = 10
        TextBox11.Width = 50
        TextBox8.Height = 10
        TextBox12.Width = 40
        TextBox8.Height = 10

        ' TextBox1 to TextBox7 form the upper row at PB1top and TextBox8 to TextBox12 a row 20
        ' pixels lower; DISP_KAB writes into them.
        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 175
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 277
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 358
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 440
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 520
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 617
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 745
        TextBox8.Top = PB1top + 20
        TextBox8.Left = PB1lft + 327
        TextBox9.Top = PB1top + 20
        TextBox9.Left = PB1lft + 460
        TextBox10.Top = PB1top + 20
        TextBox10.Left = PB1lft + 588
        TextBox11.Top = PB1top + 20
        TextBox11.Left = PB1lft + 705
        TextBox12.Top = PB1top + 20
        TextBox12.Left = PB1lft + 812


        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 150
        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 250
        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 330
        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 413
        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 495
        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 575
        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 675
        Label8.Top = PB1top + 25
        Label8.Left = PB1lft + 250
        Label9.Top = PB1top + 25
        Label9.Left = PB1lft + 385
        Label10.Top = PB1top + 25
        Label10.Left = PB1lft + 520
        Label11.Top = PB1top + 25
        Label11.Left = PB1lft + 643
        Label12.Top = PB1top + 25
        Label12.Left = PB1lft + 760
        Label14.Top = 720
        Label14.Left = 780
        Label15.Top = 720
        Label15.Left = 980
        Label16.Top = PB1top
        Label16.Left = PB1lft
        ' Read once at load, so the heading does not change while this form stays open.
        Label16.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei

        HScrollBar1.Left = PB1lft + 85
        ' Matching PB2wid makes the scroll bar span the same width as the plot area.
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540


        'インジケータグラフ表示用データ設定

        'インジケータグラフ　横方向処理  'インジケータグラフエリア縦方向長さ設定
        Ylen = 440
        'インジケータグラフエリア縦方向割合設定
        Yrat = 3    '株価
        ' With Ylen 440 and ratios 3:1:1, Yunt = 440 \ 5 = 88, so the price panel is 264 pixels
        ' tall and the other two panels are 88 each.
        Zrat = 1
        Wrat = 1
        Trat = Yrat + Zrat + Wrat
        Yunt = Ylen \ Trat


        'インジケータグラフ　縦方向処理                   'ZOOM処理（３）
        'ゾーンパラメータ設定    'データ本数

        Ndsp = 150
        ' The window ends at the last point Nkab and spans Ndsp points; for example, Nkab 400
        ' gives Kst 251.
        Ken = Nkab
        Kst = Ken - Ndsp + 1    'Kst >= 1
        ' User scrolling stops at Maximum − LargeChange + 1 = Nkab. Minimum = Ndsp keeps Kst
        ' >= 1 for every scroll position.
        HScrollBar1.Maximum = Nkab + 19
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 20
        HScrollBar1.SmallChange = 2
        HScrollBar1.Value = Nkab

        ' Draws once right away; after that the Paint event calls MyGraph again.
        MyGraph()
    End Sub
    ''' <summary>
    ''' Also runs on every Paint. Ranges are computed before drawing because the panels read Ymin
    ''' through Wfxp. Setting n to Ken makes the text boxes show the last point, replacing any point
    ''' picked with the mouse.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint
        EachCalculation()
        DrawEachGraph()

        'データ枠表示
        n = Ken
        DISP_KAB()
    End Sub
    ''' <summary>
    ''' The min/max routines and SCALE4 all share Min, Max, Ntv and Fxp, so each panel's results are
    ''' copied out before the next routine overwrites them.
    ''' </summary>
    Private Sub EachCalculation()
        MNXKAB()    '株価最大・最小算出
        SCALE4()    '自動スケール処理
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp

        MNXMKR()    '指標最大・最小算出
        SCALE4()    '自動スケール処理
        Zmin = Min
        Zmax = Max
        Zntv = Ntv
        Zfxp = Fxp

        MnxBal()    '指標最大・最小算出
        SCALE4()    '自動スケール処理
        Wmin = Min
        Wmax = Max
        Wntv = Ntv
        Wfxp = Fxp
    End Sub
    ''' <summary>
    ''' Finds the price panel range over the window from Lo, Hi, MAV and SMAV; -9999 marks values
    ''' that are left out of the minimum.
    ''' </summary>
    Private Sub MNXKAB()
        Min = 1.0E+09
        Max = -Min
        For i = Kst To Ken
            If Lo(i) <> -9999 And Min > Lo(i) Then Min = Lo(i)
            If MAV(i) <> -9999 And Min > MAV(i) Then Min = MAV(i)
            If SMAV(i) <> -9999 And Min > SMAV(i) Then Min = SMAV(i)
            If Max < Hi(i) Then Max = Hi(i)
            If Max < MAV(i) Then Max = MAV(i)
            If Max < SMAV(i) Then Max = SMAV(i)
        Next i
        ' A flat window would give SCALE4 a zero span, so a fixed 0 to 100 range is used instead.
        If Min = Max Then Min = 0 : Max = 100            'エラー対策
    End Sub
    ''' <summary>
    ''' Takes one combined range over SMKR and MKR, skipping -9999, so both lines share the middle
    ''' panel's scale.
    ''' </summary>
    Public Sub MNXMKR()
        Min = 1.0E+09
        Max = -1.0E+09
        For i = Kst To Ken
            If SMKR(i) <> -9999 Then
                If Min > SMKR(i) Then Min = SMKR(i)
                If Min > SMKR(i) Then Min = SMKR(i)
                If Max < SMKR(i) Then Max = SMKR(i)
            End If
            If MKR(i) <> -9999 Then
                If Min > MKR(i) Then Min = MKR(i)
                If Min > MKR(i) Then Min = MKR(i)
                If Max < MKR(i) Then Max = MKR(i)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Range of Bal over the window, skipping -9999 entries.
    ''' </summary>
    Public Sub MnxBal()
        Min = 1.0E+09
        Max = -1.0E+09
        For i = Kst To Ken
            If Bal(i) <> -9999 Then
                If Min > Bal(i) Then Min = Bal(i)
                If Max < Bal(i) Then Max = Bal(i)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Picks a step of 1, 2 or 5 times a power of ten near a twentieth of the span, and sets five
    ''' steps as the grid interval Ntv. For example, Min 812 and Max 1043 give t 11.55, TIC 10, t
    ''' 1.155 (so TIC stays 10), Ntv 50, Fxp 0, and a final range of 800 to 1050.
    ''' </summary>
    Public Sub SCALE4()
        t = (Max - Min) / 20
        TIC = 10 ^ Int(Math.Log(t) / Math.Log(10))
        t = t / TIC
        If t >= 5 Then TIC = 5 * TIC Else If t >= 2 Then TIC = 2 * TIC
        Ntv = 5 * TIC
        '小数点
        Fxp = 0

        ' Fxp becomes the number of decimals Ntv needs. For example, a span of 1.2 gives TIC 0.05
        ' and Ntv 0.25; 0.25 and 2.5 are not whole but 25 is, so Fxp is 2.
        While (Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) >= 0.0001)
            Fxp = Fxp + 1
        End While
        ' Widens the range outward to multiples of Ntv. Int floors toward minus infinity, so Min
        ' -0.3 with Ntv 0.25 becomes -0.5, and the +0.9999 rounds Max up unless it is already a
        ' multiple.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
    End Sub
    ''' <summary>
    ''' Drawn through CreateGraphics, which a repaint of the form wipes, so MyGraph handles Paint
    ''' and draws it again.
    ''' </summary>
    Public Sub DrawEachGraph()
        Dim g As Graphics
        Dim myPen As Pen 'You will create the pen as

        g = Me.CreateGraphics ''indicates where W will draw
        myPen = New Pen(Color.Green)
        myPen.DashStyle = DashStyle.Dash


        ' GraWhole must run before XaxSec and GraRosoku, which read Alft, Atop and Ahgt.
        ' GraRosoku, GraMkr and GraBal must keep this order, because each of the later two takes
        ' its top edge from the Ys0 the previous panel left.
        GraNam()    '関数名：GRANAM()  名称：名称描画
        GraWhole()  '関数名：GRAWHL()  名称：ウィンドウ全体線描画設定
        XaxSec()    '関数名：XAXSEC()  名称：Ｘ軸セクション描画
        GraRosoku() '関数名：GRAROS2() 名称：ローソク足グラフ描画
        GraMkr() '関数名：GRAMKR2() 名称：移動平均乖離率グラフ
        GraBal()    '関数名：GRABAL1() 名称：売買収支グラフ
        ' Legend samples 60 pixels long below the plot: a solid green line like SMAV and SMKR,
        ' then a dashed one like MAV and MKR.
        t0 = PB2lft + 590
        t1 = PB2top + 485
        g.DrawLine(Pens.Green, t0, t1, t0 + 60, t1)
        t0 = PB2lft + 690
        t1 = PB2top + 485
        g.DrawLine(myPen, t0, t1, t0 + 60, t1)
    End Sub
    ''' <summary>
    ''' Each label is written one character per DrawString call, stepping 15 pixels down for the two
    ''' lower labels and 150 for the price label, so the text reads vertically along the left edge.
    ''' </summary>
    Public Sub GraNam()
        Dim g As Graphics
        g = Me.CreateGraphics ''indicates where W will draw

        Ltr(0, 0) = "株"
        Ltr(0, 1) = "価"
        Ltr(1, 0) = "乖"
        Ltr(1, 1) = "　"
        Ltr(1, 2) = "離"
        Ltr(1, 3) = "　"
        Ltr(1, 4) = "率"
        Ltr(2, 0) = "乖"
        Ltr(2, 1) = "離"
        Ltr(2, 2) = "率"
        Ltr(2, 3) = "の"
        Ltr(2, 4) = "差"

       'データの名称描画
        x1 = PB2lft
        x2 = PB2lft + PB2wid
        For i = 0 To 1
            g.DrawString(Ltr(0, i), FntB09, BrBlk, PB1lft + 20, PB1top + 90 + i * 150)
        Next i
        For i = 0 To 4
            g.DrawString(Ltr(1, i), FntB09, BrGrn, PB1lft + 20, PB1top + 310 + i * 15)
        Next i
        For i = 0 To 4
            g.DrawString(Ltr(2, i), FntB09, BrBrn, PB1lft + 20, PB1top + 405 + i * 15)
        Next i
        ' Caption centred under the month and year labels that XaxSec draws.
        g.DrawString("立　会　年　月　日", FntB09, BrBlk, PB1lft + 430, PB1top + 520)
    End Sub
    Public Sub GraWhole()
        ' Ahgt receives the bottom y coordinate rather than a height, and Awid the plot width;
        ' Atop is 10 pixels below PB2top.
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay0 = PB2top + PB2hgt
        Ay1 = PB2top + 10
        Alft = Ax0
        Awid = Ax1
        Atop = Ay1
        Ahgt = Ay0

    End Sub
    Public Sub XaxSec()             '関数名：XAXSEC()  名称：Ｘ軸セクション描画
        Dim g As Graphics
        g = Me.CreateGraphics ''indicates where W will draw

        'DTE_CODのレートをグラフに書きこむ為の水平・垂直比率
        '①水平

        Xs0 = Alft:Xs1 = Alft + Awid
        Xw0 = Kst - 1:Xw1 = Ken + 1
        Ys1 = Atop
        ' With Yw0 = Ys0 and Yw1 = Ys1, Ytrn is 1 and WLDSCR returns Ys = Yw for whatever Ys0
        ' holds, provided it differs from Ys1; the Ay0 and Ay1 values below are therefore used as
        ' screen coordinates directly.
        Yw0 = Ys0:Yw1 = Ys1
        WSCOEF()
        Dx = 5
        Dy = Ys0 - Ys1
        ' These bounds of the plot area are kept for the hit test in DrwKairisen_MouseMove.
        dx0 = Xs0 : dx1 = Xs1 : dy1 = Atop : dy0 = Ahgt
        ' These start values differ from any decoded month from 1 upward and from any year of 0 or
        ' more, so the first such point draws a line with both labels.
        Yr0 = -1:Mo0 = 0
        For Xw = Kst To Ken
            ' Dt(Xw) is split into Yr (the digits above 10000) and Mo (the next two digits); a
            ' vertical line and a month label appear at each change of Mo, and a year label,
            ' printed as 2000 + Yr, appears at each change of Yr.
            Yr = Int(Dt(Xw) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)
            If Mo0 <> Mo Then
                Mo0 = Mo
                Yw = Ay0
                WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
                t0 = Xs:t1 = Ys
                Yw = Ay1
                WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
                g.DrawLine(myWht, Xs, Ys, t0, t1)
                g.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)
                If Yr0 <> Yr Then
                    Yr0 = Yr
                    g.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
                End If
            End If
        Next Xw
    End Sub
    Public Sub GraRosoku()
        Dim g As Graphics
        Dim myPen As Pen 'You will create the pen as
        Dim ast, aen, ahi, alo As Single

        g = Me.CreateGraphics ''indicates where W will draw
        myPen = New Pen(Color.Green)
        myPen.DashStyle = DashStyle.Dash


        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Yw0 = Ymin:Yw1 = Ymax
        ' Ys0 is the lower edge, with the larger pixel value, so Ytrn comes out negative and
        ' higher values plot higher on screen.
        Ys1 = Atop:Ys0 = Ys1 + Yunt * Yrat
        WSCOEF()

        '横罫線線
        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            t0 = Xs:t1 = Ys
            Xw = Xw1
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            g.DrawLine(myWht, Xs, Ys, t0, t1)
            u = Str(Yw).Length
            t = Int(Str(Yw).Length)
            g.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next Yw

        'ローソク足の表示
        For Xw = Kst To Ken
            t = Dt(Xw)
            Yw = St(Xw)
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            ast = Ys
            Yw = En(Xw)
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            aen = Ys
            Yw = Hi(Xw)
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            ahi = Ys
            Yw = Lo(Xw)
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            alo = Ys
            ' Screen y grows downward, so ast < aen means the St value is above the En value: a
            ' blue body runs from ast to aen, and the opposite case gets red. Bodies are 3 pixels
            ' wide and centred on Xs, with a wick from Hi to Lo.
            If (ast < aen) Then
                g.FillRectangle(Brushes.Blue, Xs - 1, ast, 3, aen - ast)
                g.DrawLine(Pens.Blue, Xs, ahi, Xs, alo)
            ElseIf ast > aen Then
                g.FillRectangle(Brushes.Red, Xs - 1, aen, 3, ast - aen)
                g.DrawLine(Pens.Red, Xs, ahi, Xs, alo)
            Else
                Try
                    g.DrawLine(Pens.DarkCyan, Xs - 1, ast, Xs + 1, ast)
                    g.DrawLine(Pens.DarkCyan, Xs, ahi, Xs, alo)
                Catch ex As Exception
                    ' An exception in drawing the flat case ends the loop, so later candles in the
                    ' window are not drawn.
                    Exit For
                End Try
            End If
        Next Xw

        '移動平均線描画
        Dlt = (dx1 - dx0) / (Ndsp + 1)
        ' ind is a pen-down flag: leading -9999 entries are skipped, the first valid point gets a
        ' 1-pixel dot, and each later point is joined to the one before it without further checks.
        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If SMAV(Xw) <> -9999 Then
                    Yw = SMAV(Xw)
                    WLDSCR()
                    g.FillRectangle(BrGrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = SMAV(Xw)
                WLDSCR()
                g.DrawLine(Pens.Green, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys
            End If
        Next Xw
        ' The MAV line uses the same walk as SMAV but the dashed pen, matching the second legend
        ' sample.
        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If MAV(Xw) <> -9999 Then
                    Yw = MAV(Xw)
                    WLDSCR()
                    g.FillRectangle(BrGrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = MAV(Xw)
                WLDSCR()
                g.DrawLine(myPen, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys
            End If
        Next Xw

        '罫線外形線
        Xw = Kst - 1
        Yw = Ymax
        WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
        t0 = Xs:t1 = Ys
        Xw = Ken + 1
        Yw = Ymin
        WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
        g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)

    End Sub
    Public Sub GraMkr()
        Dim g As Graphics
        Dim myPen As Pen 'You will create the pen as

        g = Me.CreateGraphics ''indicates where W will draw
        myPen = New Pen(Color.Green)
        myPen.DashStyle = DashStyle.Dash


        Xw0 = Kst - 1
        Xw1 = Ken + 1

        Yw0 = Zmin:Yw1 = Zmax
        ' Stacks this panel directly under the price panel: the old Ys0 becomes the top and the
        ' new bottom is Yunt * Zrat (88 pixels) lower.
        Ys1 = Ys0
        Ys0 = Ys1 + Yunt * Zrat
        WSCOEF()

        '横目盛り線の表示
        For Yw = Zmin + Zntv To Zmax Step Zntv
            Xw = Kst - 1
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            t0 = Xs:t1 = Ys
            Xw = Ken + 1
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            ' The zero line is dashed so it stands out from the other grid lines.
            If Yw = 0 Then
                g.DrawLine(myPen, Xs, Ys, t0, t1)
            Else
                g.DrawLine(myWht, Xs, Ys, t0, t1)
            End If
            ' Labels use Zfxp decimals; each is moved left 8 pixels per character when it starts
            ' with "-" and 9 otherwise, so it ends near the frame.
            FxdPnt(Yw, s, Int(Zfxp))
            ss = Strings.Left(s, 1)
            If ss = "-" Then
                n = 8
            Else
                n = 9
            End If
            n = n * s.Length
            g.DrawString(s, FntR09, BrGrn, t0 - n, t1 - 10)
        Next Yw

        '短期乖離率線描画
        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If SMKR(Xw) <> -9999 Then
                    Yw = SMKR(Xw)
                    WLDSCR()
                    g.FillRectangle(BrGrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = SMKR(Xw)
                WLDSCR()
                g.DrawLine(Pens.Green, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys
            End If
        Next Xw

        '中期乖離率線描画
        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If MKR(Xw) <> -9999 Then
                    Yw = MKR(Xw)
                    WLDSCR()
                    g.FillRectangle(BrGrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = MKR(Xw)
                WLDSCR()
                g.DrawLine(myPen, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys
            End If
        Next Xw

        '乖離線の枠描画
        Xw = Kst - 1
        Yw = Zmax
        WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
        t0 = Xs:t1 = Ys
        Xw = Ken + 1
        Yw = Zmin
        WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
        g.DrawRectangle(Pens.Black, t0, t1, Xs - t0, Ys - t1)
    End Sub
    Public Sub GraBal()
        Dim g As Graphics
        Dim myPen As Pen 'You will create the pen as
        g = Me.CreateGraphics ''indicates where W will draw
        myPen = New Pen(Color.Brown)
        myPen.DashStyle = DashStyle.Dash
        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Yw0 = Wmin:Yw1 = Wmax
        ' Stacks under GraMkr's panel in the same way, using Wrat.
        Ys1 = Ys0
        Ys0 = Ys1 + Yunt * Wrat
        WSCOEF()

        '横目盛り線の表示
        For Yw = Wmin To Wmax Step Wntv
            If Yw < -100 Then Stop
            Xw = Kst - 1
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            t0 = Xs:t1 = Ys
            Xw = Ken + 1
            WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
            If Yw = 0 Then
                g.DrawLine(myPen, Xs, Ys, t0, t1)
            Else
                g.DrawLine(myWht, Xs, Ys, t0, t1)
            End If
            FxdPnt(Yw, s, Int(Wfxp))
            ss = Strings.Left(s, 1)
            If ss = "-" Then
                n = 8
            Else
                n = 9
            End If
            n = n * s.Length
            g.DrawString(s, FntR09, BrBrn, t0 - n, t1 - 10)
        Next Yw
        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If Bal(Xw) <> -9999 Then
                    Yw = Bal(Xw)
                    WLDSCR()
                    g.FillRectangle(BrBrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = Bal(Xw)
                WLDSCR()
                g.DrawLine(myBrn, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys
            End If
        Next Xw
        Xw = Kst - 1
        Yw = Wmax
        WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
        t0 = Xs:t1 = Ys
        Xw = Ken + 1
        Yw = Wmin
        WLDSCR()            '関数名：WLDSCR()  名称：ワールド・座標変換
        g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub
    Public Sub WSCOEF()                 '関数名：WSCOEF()  名称：ワールド→座標変換
        ' For example, Xs0 300, Xs1 1055, Kst 251 and Ken 400 give Xw0 250 and Xw1 401, so Xtrn =
        ' 755 / 151 = 5 and the first point falls at x 305.
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If Yw1 = Yw0 Then Stop
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub
    Public Sub WLDSCR()       '関数名：WLDSCR()  名称：ワールド・座標変換
        ' A linear map of each world point (Xw, Yw) to screen (Xs, Ys) using the coefficients from
        ' the last WSCOEF call.
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub
    Private Sub DISP_KAB()
        Dim yy As Single
        Dim mm As Single
        Dim dd As Single

        ' Values of n outside the window are ignored, such as the Kst-1 that the mouse mapping can
        ' return near the left edge.
        If n > 0 And Kst <= n And n <= Ken Then

            'データ枠表示
            yy = Dt(n) \ 10000
            ss = FNNUM(2000 + yy)
            mm = (Dt(n) - 10000 * yy) \ 100
            ' Prefixing "0" and keeping the right two characters pads the value: 4 becomes "04"
            ' and 12 stays "12".
            ss = ss & "/" & Strings.Right("0" & FNNUM(mm), 2)
            dd = Dt(n) - 10000 * yy - 100 * mm
            ss = ss & "/" & Strings.Right("0" & FNNUM(dd), 2)
            TextBox1.Text = ss

            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)
            If n > 1 Then
                ' The change from the previous point; index 1 has no previous point.
                TextBox7.Text = En(n) - En(n - 1)
            Else
                TextBox7.Text = " ------ "
            End If

            ' A missing SMAV blanks both the SMAV and SMKR boxes, and a missing MAV blanks the
            ' MAV, MKR and Bal boxes.
            If SMAV(n) = -9999 Then
                TextBox8.Text = " ------ "
                TextBox10.Text = " ------ "
            Else
                TextBox8.Text = Format(SMAV(n), "####0.0")
                TextBox10.Text = Format(SMKR(n), "####0.0")
            End If

            If MAV(n) = -9999 Then
                TextBox9.Text = " ------ "
                TextBox11.Text = " ------ "
                TextBox12.Text = " ---- "
            Else
                TextBox9.Text = Format(MAV(n), "####0.0")
                TextBox11.Text = Format(MKR(n), "####0.0")
                TextBox12.Text = Format(Bal(n), "##0.00")
            End If
        End If
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        'スクロールバー処理
        Dim g As Graphics
        g = Me.CreateGraphics
        ' Drawing through CreateGraphics builds up on the form, so the old chart is wiped before
        ' the window moves.
        g.Clear(SystemColors.ActiveBorder)
        ' The window ends at the scrolled-to day, and is drawn before the text boxes show it.
        Ken = e.NewValue
        Kst = Ken - Ndsp + 1
        EachCalculation()
        DrawEachGraph()

        n = Ken
        DISP_KAB()
    End Sub
    Private Sub DrwKairisen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        'マウスの動き判定

        x = e.X
        y = e.Y
        If dy1 <= y And y <= dy0 Then
            If x > dx1 Then
                n = Ken
            ElseIf x < dx0 Then
                n = Kst
            Else
                n = Kst + Int((x - dx0) / Dlt) - 1
            End If
        ElseIf x < dx0 Then
            n = Kst
        Else
            n = Ken
        End If

        DISP_KAB()
    End Sub
    Public Sub FxdPnt(ByVal n, ByRef s, ByVal Fxp)
        ' Rounds |n| to Fxp decimals; Mid drops the leading space that Str gives non-negative
        ' numbers. For example, n = 1.5 with Fxp 2 gives "1.5", and the loop below pads it to
        ' "1.50".
        s = Mid(Str(Int(Math.Abs(n) * 10 ^ Fxp + 0.5) / 10 ^ Fxp), 2)
        ' Str writes values below 1 without a leading zero, for example ".25", so "0" is added in
        ' front.
        If (Fxp > 0) And (n <> 0) And (Math.Abs(n) < 1) Then
            s = "0" + s
        End If
        If (Fxp > 0) Then
            If (InStr(s, ".") = 0) Then
                s = s + "." '小数点付加
            End If
            t = InStr(s, ".")
            For i = Len(s) - t + 1 To Fxp
                s = s + "0"
            Next i
        End If
        ' With no decimals, values between -1 and 0 round to "0" and get no minus sign; for
        ' example, -0.3 with Fxp 0 prints "0".
        If (Fxp = 0 And n <= -1) _
            Or (Fxp > 0) And (n < 0) Then
            s = "-" + s
        End If
    End Sub
    Public Function FNNUM(ByVal T) As Single
        ' Callers here pass whole numbers; for those the result is Str without its leading sign
        ' space, with "-" put back for negatives. The declared return type is Single, so the text
        ' is converted back to a number before callers join it into strings.
        t0 = Mid$(Str$(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then
                FNNUM = "-0." + t0
            Else
                FNNUM = "0." + t0
            End If
        Else
            If T < 0 Then
                FNNUM = "-" + t0
            Else
                FNNUM = t0
            End If
        End If
    End Function
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim mchg As New Meigara
        ' Moves to the next MeiLst entry, wrapping to 1 after Nmei, before opening the Meigara
        ' form.
        MeiLst.Napp = MeiLst.Napp + 1
        If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1
        Beep()
        mchg.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Beep()
        End
    End Sub
    
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim myForm As mnuTechAnal
        ' Opens a new mnuTechAnal form while this one stays open.
        myForm = New mnuTechAnal
        myForm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim myForm As SelKairisen
        ' Opens a new SelKairisen form while this one stays open.
        myForm = New SelKairisen
        myForm.Show()
    End Sub
End Class
