' Draws a full-screen chart of one stock over a scrolling window of Ndsp days: candlesticks, a
' moving average with two envelope bands around it, and a table of values for one chosen day.
' MyGraph drives each redraw. MNXENV and SCALE4 find the visible price range and tick step, XaxSec
' fixes the horizontal mapping and draws month lines, GraRosoku sets the price-to-pixel mapping
' and draws the grid, candles and frame, and DrwMav5 draws each band line in turn. All plotting
' goes through WSCOEF and WLDSCR, which read and write shared bound variables, so each stage
' relies on values left by the one before it. The scroll bar moves the window's last day Ken, and
' mouse movement picks the day that DISP_KAB shows.
Imports System.Windows.Forms

Public Class DrwEnvelope
    ''' <summary>
    ''' Vertical pixel extent of the price scale, set to 440 in MyGraph and used to derive Yunt.
    ''' </summary>
    Dim Ylen As Integer
    ''' <summary>
    ''' Selects which line DrwMav5 draws next (1 to 5); it is set before each call because DrwMav5
    ''' takes no argument.
    ''' </summary>
    Dim Nlin As Integer

    ''' <summary>
    ''' Lays out every control relative to the first picture area, which is centred on a form
    ''' stretched to cover the whole primary screen.
    ''' </summary>
    Private Sub DrwEnvelope_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Text = TIT

        Beep()
        '    ＰＩＣＴＵＲＥ１の位置
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt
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
        ' The four 180-pixel buttons sit at Xcnt-390, -190, +10 and +210, so they span 780 pixels
        ' centred on Xcnt with 20-pixel gaps.
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10
        '    ＰＩＣＴＵＲＥ２の位置
        PB2wid = 755
        ' The 755 by 450 plot area is centred in the first picture area, then moved 55 pixels
        ' right and 50 up to leave room for the price labels and the date row.
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50
        ' 区間表示
        TextBox1.Width = 65
        TextBox1.Height = 10
        TextBox2.Width = 50
        TextBox2.Height = 10
        TextBox3.Width = 50
        TextBox3.Height = 10
        TextBox4.Width = 50
        TextBox4.Height = 10
        TextBox5.Width = 50
        TextBox5.Height = 10
        TextBox6.Width = 50
        TextBox6.Height = 10
        TextBox7.Width = 50
        TextBox7.Height = 10

        TextBox8.Width = 50
        TextBox8.Height = 10
        TextBox9.Width = 50
        TextBox9.Height = 10
        TextBox10.Width = 50
        TextBox10.Height = 10
        TextBox11.Width = 50
        TextBox11.Height = 10
        TextBox12.Width = 50
        TextBox12.Height = 10

        ' The first row of value boxes sits on the top edge of the picture area, and the second
        ' row sits 20 pixels lower.
        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 175
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 280
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 375
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 470
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 565
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 675
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 805

        TextBox8.Top = PB1top + 20
        TextBox8.Left = PB1lft + 305
        TextBox9.Top = PB1top + 20
        TextBox9.Left = PB1lft + 425
        TextBox10.Top = PB1top + 20
        TextBox10.Left = PB1lft + 545
        TextBox11.Top = PB1top + 20
        TextBox11.Left = PB1lft + 655
        TextBox12.Top = PB1top + 20
        TextBox12.Left = PB1lft + 768

        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 140
        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 250
        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 345
        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 440
        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 535
        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 630
        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 740

        Label8.Top = PB1top + 25
        Label8.Left = PB1lft + 250
        Label9.Top = PB1top + 25
        Label9.Left = PB1lft + 365
        Label10.Top = PB1top + 25
        Label10.Left = PB1lft + 485
        Label11.Top = PB1top + 25
        Label11.Left = PB1lft + 600
        Label13.Top = PB1top + 25
        Label13.Left = PB1lft + 715


        Label12.Top = PB1top + 3
        Label12.Left = PB1lft

        Label12.Top = PB1top
        Label12.Left = PB1lft
        ' Label12 gets its position twice, and the second assignment (PB1top) is the one that
        ' holds.
        Label12.Text = Str(MeiLst.Cod) + " " + MeiLst.Mei

        ' スクロール
        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540
        ' The window shows Ndsp = 150 days ending at Ken, starting with the latest day Nkab, so
        ' Kst = Nkab - 149.
        Ndsp = 150
        Ken = Nkab
        Kst = Ken - Ndsp + 1
        ' A scroll bar can only be dragged up to Maximum - LargeChange + 1, so Nkab + 9 with
        ' LargeChange 10 lets Ken reach exactly Nkab. Minimum = Ndsp keeps Kst = Ken - 149 at 1 or
        ' above.
        HScrollBar1.Maximum = Nkab + 9
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = Nkab

        MyGraph()

    End Sub
    ''' <summary>
    ''' Also handles Paint, because anything drawn with CreateGraphics is lost when the form
    ''' repaints.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint

        Ylen = 440
        Yrat = 1
        Trat = Yrat
        ' With Yrat = 1, Yunt equals Ylen, so the price axis spans 440 pixels.
        Yunt = Ylen / Trat

        MNXENV()

        SCALE4()
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp

        ' The order matters. XaxSec sets Xs0 and Xs1 and the dx/dy bounds, which GraRosoku keeps
        ' when it recomputes the Y mapping. GraRosoku sets Dlt, which the mouse handler uses.
        GraWhole()
        XaxSec()

        GraRosoku()
        Nlin = 1
        DrwMav5()
        Nlin = 2
        DrwMav5()
        Nlin = 3
        DrwMav5()
        Nlin = 4
        DrwMav5()
        Nlin = 5
        DrwMav5()
        n = Ken
        DISP_KAB()

    End Sub
    ''' <summary>
    ''' Copies the plot-area geometry into the A* bounds. Ay0 and Ahgt hold the height and Ay1 holds
    ''' the top plus 10.
    ''' </summary>
    Public Sub GraWhole()
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay0 = PB2hgt
        Ay1 = PB2top + 10
        Alft = Ax0
        Awid = Ax1
        Atop = Ay1
        Ahgt = Ay0
    End Sub

    ''' <summary>
    ''' Maps prices onto Atop+Dy (Ymin) up to Atop (Ymax), so a higher price gives a smaller y. It
    ''' then draws horizontal grid lines, one candle per day, the frame and the axis labels.
    ''' </summary>
    Public Sub GraRosoku()

        Dim YvS, YvL, YvH, YvD As Single

        Dim myDC As System.Drawing.Graphics
        myDC = Me.CreateGraphics


        ' Yunt * Yrat = 440 * 1, so Ymin lands 440 pixels below Atop.
        Dy = Yunt * Yrat ' Y軸の目盛間隔

        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Yw0 = Ymin
        Yw1 = Ymax
        Ys0 = Atop + Dy
        Ys1 = Atop
        Call WSCOEF()
        ' 横線（値）の幅が 1mm 幅となるようにする
        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0
            Call WLDSCR()
            ' 切片と傾きが既知であることを条件にそれぞれが同じこと
            t0 = Xs
            t1 = Ys
            Xw = Xw1
            Call WLDSCR()
            myDC.DrawLine(myWht, Xs, Ys, t0, t1)
            u = Len(Str(Yw))
            t = Int(Len(Str(Yw)))
            myDC.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next


        ' ローソク足
        For Xw = Kst To Ken Step 1
            t = Dt(Xw)
            Yw = St(Xw)
            Call WLDSCR()
            YvS = Ys '  始値の Y 座標値
            Yw = En(Xw) '    終値
            Call WLDSCR()
            YvL = Ys '  終値の Y 座標値
            Yw = Hi(Xw) '   最高値
            Call WLDSCR()
            YvH = Ys '  高値の Y 座標値
            Yw = Lo(Xw)
            Call WLDSCR()
            YvD = Ys '   安値の Y 座標値
            ' A smaller y means a higher price. YvS < YvL is a close below the open, drawn blue,
            ' and the reverse is drawn red. Each body is 3 pixels wide, centred on Xs, with a wick
            ' from high to low.
            If YvS < YvL Then
                myDC.FillRectangle(Brushes.Blue, Xs - 1, YvS, 3, YvL - YvS)
                myDC.DrawLine(Pens.Blue, Xs, YvH, Xs, YvD)
            ElseIf YvS > YvL Then
                myDC.FillRectangle(Brushes.Red, Xs - 1, YvL, 3, YvS - YvL)
                myDC.DrawLine(Pens.Red, Xs, YvH, Xs, YvD)
            Else
                ' Equal open and close gives a short dark-cyan tick. If that drawing throws, the
                ' remaining days are skipped.
                Try
                    myDC.DrawLine(Pens.DarkCyan, Xs - 1, YvS, Xs + 1, YvS)
                    myDC.DrawLine(Pens.DarkCyan, Xs, YvH, Xs, YvD)
                Catch EX As Exception

                    Exit For
                End Try

            End If
        Next

        ' Pixels per day: the 755-pixel width over Ndsp + 1 = 151 slots gives Dlt = 5, matching
        ' Xtrn.
        Dlt = (dx1 - dx0) / (Ndsp + 1)

        ' 外枠
        Xw = Kst - 1
        Yw = Ymax
        Call WLDSCR()
        t0 = Xs : t1 = Ys ' 枠左上
        Xw = Ken + 1
        Yw = Ymin
        Call WLDSCR()
        ' The frame runs from (Kst-1, Ymax) to (Ken+1, Ymin), one slot wider than the candles on
        ' each side.
        myDC.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)

        ' Ｘ軸ラベル
        Xw = Xw0
        Yw = Yw1
        Call WLDSCR()
        ' The two vertical axis characters sit 90 pixels left of the frame, at 3/10 and 7/10 of
        ' Yunt (132 and 308 pixels below the top).
        myDC.DrawString("株", FntB09, BrBlk, Xs - 90, Ys + 3 * Yunt / 10)
        myDC.DrawString("価", FntB09, BrBlk, Xs - 90, Ys + 7 * Yunt / 10)

        myDC.DrawString("立　会　年　月　日", FntB09, BrBlk, PB1lft + 430, PB1top + 520)

    End Sub
    '_____________________________________________________________________________

    Public Sub DrwMav5()
        Dim myDC As System.Drawing.Graphics
        myDC = Me.CreateGraphics

        ' ind marks whether a first point exists yet. It is reset on each call, so every line
        ' starts with a dot rather than a stroke from the previous line's end.
        ind = 0
        For Xw = Kst To Ken Step 1
            ' -9999 marks days with no moving average. They are skipped, and the line joins the
            ' valid points on either side.
            If MAV(Xw) <> -9999 Then
                If ind = 0 Then
                    ind = 1
                    ' Nlin selects the line: 1 is the moving average, 2 and 3 the inner band, 4 and
                    ' 5 the outer band.
                    Select Case Nlin
                        Case 1
                            t = 1 '移動平均
                        Case 2
                            t = Pmn1
                        Case 3
                            t = Pmx1
                        Case 4
                            t = Pmn2
                        Case 5
                            t = Pmx2
                    End Select
                    ' The factor t is 1 for the average line and Pmn/Pmx for a band. For example,
                    ' with Hab1 = 5 the inner band is 0.95 and 1.05 times MAV.
                    Yw = t * MAV(Xw)
                    Call WLDSCR()
                    Try
                        Select Case Nlin
                            Case 1
                                myDC.FillRectangle(BrBlu, Xs, Ys, 1, 1)
                            Case 2
                                myDC.FillRectangle(BrGrn, Xs, Ys, 1, 1)
                            Case 3
                                myDC.FillRectangle(BrGrn, Xs, Ys, 1, 1)
                            Case 4
                                myDC.FillRectangle(BrRed, Xs, Ys, 1, 1)
                            Case 5
                                myDC.FillRectangle(BrRed, Xs, Ys, 1, 1)
                        End Select
                        ' t0,t1 keep the last plotted point, and each following valid day draws a
                        ' segment from it.
                        t0 = Xs : t1 = Ys
                    Catch ex As Exception
                        Exit Sub
                    End Try
                Else
                    Select Case Nlin
                        Case 1
                            Yw = MAV(Xw)
                            Call WLDSCR()
                            myDC.DrawLine(myBlu, t0, t1, Xs, Ys)
                        Case 2
                            Yw = Pmn1 * MAV(Xw)
                            Call WLDSCR()
                            myDC.DrawLine(myGrn, t0, t1, Xs, Ys)
                        Case 3
                            Yw = Pmx1 * MAV(Xw)
                            Call WLDSCR()
                            myDC.DrawLine(myGrn, t0, t1, Xs, Ys)
                        Case 4
                            Yw = Pmn2 * MAV(Xw)
                            Call WLDSCR()
                            myDC.DrawLine(myRed, t0, t1, Xs, Ys)
                        Case 5
                            Yw = Pmx2 * MAV(Xw)
                            Call WLDSCR()
                            myDC.DrawLine(myRed, t0, t1, Xs, Ys)
                    End Select
                    t0 = Xs : t1 = Ys
                End If
            End If
        Next

    End Sub
    '＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿＿
    Public Sub WSCOEF()
        '  座標変換係数計算
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        ' A zero price range would divide by zero, so execution reaches Stop instead.
        If Yw1 = Yw0 Then Stop
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
        ' 係数計算終了
    End Sub
    '_____________________________________________________________________________
    Public Sub WLDSCR()
        '  座標変換（ｗｘ，ｗｙ）→（Ｘｓ，Ｙｓ）
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
        ' 座標変換終了
    End Sub
    '_____________________________________________________________________________
    Private Sub MNXENV()
        ' Band factors as fractions. Hab1 = 5 gives 0.95 and 1.05.
        Pmn1 = 1 - Hab1 / 100
        Pmx1 = 1 + Hab1 / 100
        Pmn2 = 1 - Hab2 / 100
        Pmx2 = 1 + Hab2 / 100

        ' Sentinel start values, replaced by the first counted day.
        Min = 1000000000
        Max = -1000000000
        For i = Kst To Ken Step 1
            ' 終値
            If En(i) > 0 Then
                If Min > Lo(i) Then Min = Lo(i)
                If Max < Hi(i) Then Max = Hi(i)
                If MAV(i) <> -9999 Then '移動平均
                    If Min > MAV(i) * Pmn2 Then Min = MAV(i) * Pmn2
                    If Max < MAV(i) * Pmx2 Then Max = MAV(i) * Pmx2
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Chooses a tick step near one twentieth of the range, rounded to 1, 2 or 5 times a power of
    ''' ten, and makes grid lines five ticks apart. For example, with Min 1234 and Max 1934, NTU =
    ''' 35, TIC = 10, CInt(3.5) = 4 gives TIC = 20, Ntv = 100, and the range widens to 1200 to 2000.
    ''' </summary>
    Public Sub SCALE4()
        Dim NTU As Single
        ' Ｙ軸の目盛を計算
        NTU = (Max - Min) / 20 '  then目盛り数を4から20に変更　060827

        TIC = 10 ^ Int(Math.Log(NTU) / Math.Log(10))
        NTU = CInt(NTU / TIC)
        If NTU >= 5 Then
            TIC = 5 * TIC
        ElseIf NTU >= 2 Then
            TIC = 2 * TIC
        End If
        Ntv = 5 * TIC
        Fxp = 0
        ' Counts the decimal places Ntv needs, so Ntv = 0.5 gives Fxp = 1.
        Do While Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) >= 0.0001
            Fxp = Fxp + 1
        Loop
        ' Min is rounded down and Max up to whole multiples of Ntv. The 0.9999 rounds up without
        ' moving a Max that is already a multiple.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
    End Sub
    Public Sub XaxSec()
        Dim myDC As System.Drawing.Graphics
        myDC = Me.CreateGraphics

        Xs0 = Alft
        Xs1 = Alft + Awid
        ' ｗｘ０→ｗｘ１
        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Ys1 = Atop
        ' With Yw0 = Ys0 and Yw1 = Ys1, Ytrn is 1 and Y world values are screen pixels. Only the X
        ' mapping is a true scale here.
        Ys0 = Ys1 + Awid
        ' ｗｙ０→ｗｙ１
        Yw0 = Ys0
        Yw1 = Ys1
        Call WSCOEF()
        Dx = 5.0
        Dy = Ys0 - Ys1
        dx0 = Xs0 : dx1 = Xs1
        ' dx0..dx1 and dy1..dy0 bound the plot in pixels. The mouse handler uses them for
        ' hit-testing.
        dy1 = Atop : dy0 = PB2top + Ahgt
        '      時間軸上 年・月
        Yr0 = -1 : Mo0 = 0
        For Xw = Kst To Ken Step 1
            ' Dt is split into years past 2000 (over 10000) and month (the next two digits). A
            ' vertical line and the month number are drawn where the month changes, and the year
            ' is added on the first line of each new year.
            Yr = Int(Dt(Xw) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)
            If Mo0 <> Mo Then
                Mo0 = Mo
                Yw = dy0
                Call WLDSCR()
                t0 = Xs : t1 = Ys
                Yw = dy1
                Call WLDSCR()
                myDC.DrawLine(myWht, Xs, Ys, t0, t1)
                myDC.DrawString(Mo0, FntR09, BrBlk, Xs - 6, t1 + 5)
                If Yr0 <> Yr Then
                    Yr0 = Yr
                    myDC.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20) '0831
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills the text boxes for day n, but only when n lies inside the visible window Kst..Ken.
    ''' </summary>
    Private Sub DISP_KAB()
        Dim Mtuk As Single
        Dim Mhiz As Single
        Dim Mnen As Single

        ' 一覧表の表示
        If n > 0 And Kst <= n And n <= Ken Then
            ' Integer division splits Dt into years past 2000, then month, then day, and each part
            ' is zero-padded to two digits.
            Mnen = Dt(n) \ 10000
            ss = FNNUM(2000 + Mnen)
            Mtuk = (Dt(n) - 10000 * Mnen) \ 100 : ss = ss & "/" & Strings.Right("0" & FNNUM(Mtuk), 2)
            Mhiz = Dt(n) - 10000 * Mnen - 100 * Mtuk : ss = ss & "/" & Strings.Right("0" & FNNUM(Mhiz), 2)
            TextBox1.Text = ss
            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)
            ' Day 1 has no previous close, so its change shows dashes.
            If n = 1 Then TextBox7.Text = " ------" Else TextBox7.Text = En(n) - En(n - 1)

            If MAV(n) = -9999 Then
                TextBox8.Text = " ------"
                TextBox9.Text = " ------"
                TextBox10.Text = " ------"
                TextBox11.Text = " ------"
                TextBox12.Text = " ------"
            Else
                ' Boxes 9 to 12 show the inner upper, inner lower, outer upper and outer lower
                ' band values, with one decimal.
                TextBox8.Text = Format(MAV(n), "######.0")
                TextBox9.Text = Format((1 + Hab1 / 100) * MAV(n), "######.0")
                TextBox10.Text = Format((1 - Hab1 / 100) * MAV(n), "######.0")
                TextBox11.Text = Format((1 + Hab2 / 100) * MAV(n), "######.0")
                TextBox12.Text = Format((1 - Hab2 / 100) * MAV(n), "######.0")
            End If

        End If

    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim myDC As System.Drawing.Graphics
        myDC = Me.CreateGraphics
        ' Clears the old drawing before redrawing the new window ending at e.NewValue.
        myDC.Clear(System.Drawing.SystemColors.ActiveBorder)

        Ken = e.NewValue
        Kst = Ken - Ndsp + 1
        MyGraph()
        n = Ken
        DISP_KAB()
    End Sub

    ''' <summary>
    ''' Maps the pointer's x to a day index for the value table.
    ''' </summary>
    Private Sub DrwEnvelope_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        x = e.X
        y = e.Y
        If (dx0 <= x And x <= dx1 And dy1 <= y And y <= dy0) Then
            If x > dx1 Then
                n = Ken

            ElseIf x < dx0 Then
                n = Kst
            Else
                ' Day Xw is drawn at dx0 + 5*(Xw-Kst+1). Dividing by Dlt = 5 and subtracting 1
                ' recovers Xw, so x = dx0 + 10 gives Kst + 1.
                n = Kst + Int((x - dx0) / Dlt) - 1
            End If
        Else
            ' Outside the plot, the table shows the first day of the window when the pointer is to
            ' the left and the last day otherwise.
            If x < dx0 Then
                n = Kst
            Else
                n = Ken
            End If
        End If
        DISP_KAB()
    End Sub
    ''' <summary>
    ''' Str puts a space before non-negative numbers and a minus before negative ones. Mid drops
    ''' that first character, and a minus is added back for negatives.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single
        t0 = Mid(Str(T), 2) ' "%d.%02d",T;
        If Math.Abs(T) < 1 Then
            If T < 0 Then
                FNNUM = "-" + "0." + t0 '"-.";
            Else
                FNNUM = "0." + t0 '".");
            End If
        Else
            If T < 0 Then
                FNNUM = "-" + t0
            Else
                FNNUM = t0 '".");
            End If
        End If
    End Function


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frmA As New TechAnal.Meigara()

        ' Moves to the next entry, wrapping from Nmei back to 1, then opens the Meigara form.
        Napp = Napp + 1
        If Napp > Nmei Then
            Napp = 1
        End If
        frmA.Show()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End stops the whole application.
        Beep()
        End
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frmA As New TechAnal.mnuTechAnal()
        frmA.Show()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frmA As New TechAnal.SelEnvelope()
        frmA.Show()
    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub
End Class
