' Draws, on a full-screen form, a price chart for a window of Ndsp consecutive bars Kst..Ken from
' the shared arrays: one candle per bar, a line through MAV, and two lines at MAV plus and minus
' Haba times Sig, with month lines along the bottom. State lives in the imported modules' shared
' variables, so the steps must run in MyGraph's order: range, scale, area, date axis, price plot.
' WSCOEF and WLDSCR turn world coordinates (bar index, price) into pixels through shared
' Xw/Yw/Xs/Ys, and each drawing step sets its own mapping first. The scroll bar moves the window
' and redraws; mouse movement picks a bar and shows its figures in the text boxes.
Imports TechAnal.B5size
Imports TechAnal.DrwAxe
Imports TechAnal.DrwGra
Imports TechAnal.DrwPen
Imports TechAnal.KabDim
Imports TechAnal.MeiLst
Imports TechAnal.MovAve
Imports TechAnal.NumGra
Imports TechAnal.PBsize
Imports TechAnal.Tempor

Public Class DrwBollin

    ''' <summary>
    ''' Pixel height of the price plot; MyGraph sets it to 440 on every repaint.
    ''' </summary>
    Private Ylen As Integer

    Private Sub DrwBollin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Text = TIT
        Beep()

        '[PictureBox]
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt
        Xcnt = Width \ 2

        '[Button]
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

        '[Picture]
        PB2wid = 755
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        '[OHLC]
        TextBox1.Width = 65 : TextBox1.Height = 10
        TextBox2.Width = 50 : TextBox2.Height = 10
        TextBox3.Width = 50 : TextBox3.Height = 10
        TextBox4.Width = 50 : TextBox4.Height = 10
        TextBox5.Width = 50 : TextBox5.Height = 10
        TextBox6.Width = 50 : TextBox6.Height = 10
        TextBox7.Width = 50 : TextBox7.Height = 10
        TextBox8.Width = 50 : TextBox8.Height = 10
        TextBox9.Width = 50 : TextBox9.Height = 10
        TextBox10.Width = 50 : TextBox10.Height = 10
        TextBox11.Width = 50 : TextBox11.Height = 10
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
        TextBox9.Left = PB1lft + 430
        TextBox10.Top = PB1top + 20
        TextBox10.Left = PB1lft + 550
        TextBox11.Top = PB1top + 20
        TextBox11.Left = PB1lft + 665

        '[Label]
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
        Label11.Left = PB1lft + 608
        Label12.Top = PB1top + 3
        Label12.Left = PB1lft

        '[BottonTITLE]
        Label12.Top = PB1top
        Label12.Left = PB1lft
        Label12.Text = Str(Cod) & " " & Mei

        '[HorizontalScrollbar0]
        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540

        '[-Start][Kaburoku][Kab_Ndsp][Kab_Ken][Kab_Kst]
        Ndsp = 150
        Ken = Nkab
        Kst = Ken - Ndsp + 1
        HScrollBar1.Maximum = Nkab + 9
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = Nkab

        MyGraph()
    End Sub

    ''' <summary>
    ''' Runs on every Paint and redraws everything, then fills the text boxes for the window's last
    ''' bar.
    ''' </summary>
    Sub MyGraph() Handles MyBase.Paint
        Ylen = 440
        Yrat = 1
        Trat = Yrat
        Yunt = Ylen / Trat

        Call MnxBollin()

        Call SCALE4()
        ' SCALE4 rounds Min and Max outward in place; the copies in Ymin/Ymax/Yntv are what
        ' GraRosoku maps and labels.
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp

        Call GraWhole()

        Call XaxSec()

        Call GraRosoku()

        n = Ken
        DISP_KAB()

    End Sub
    '--------------------------------------
    Sub WSCOEF()
        ' Linear map coefficients. Example: Kst 1, Ken 150 gives Xw0 0, Xw1 151; over 755 pixels
        ' Xtrn = 5, so bar i lands at Alft + 5i.
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If Yw1 = Yw0 Then : Stop
        End If
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub
    Sub WLDSCR()
        ' Callers set Xw and Yw, call this, then read Xs and Ys.
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub

    '--------------------------------------
    Private Sub MnxBollin()
        ' Starts at plus and minus 1e9 so the first qualifying bar replaces both. Only bars with
        ' En above 0 count; their Lo and Hi widen the range, and the band edges do too unless MAV
        ' holds the -9999 no-value marker.
        Min = 1.0E+09 : Max = -1.0E+09

        For i = Kst To Ken
            If En(i) > 0 Then
                If Min > Lo(i) Then Min = Lo(i)
                If Max < Hi(i) Then Max = Hi(i)
                If MAV(i) = -9999 Then GoTo L1
                t = Haba * Sig(i)
                If Min > MAV(i) - t Then Min = MAV(i) - t
                If Max < MAV(i) + t Then Max = MAV(i) + t
L1:
            End If
        Next
    End Sub
    Sub SCALE4()
        Dim stp As Single

        stp = (Max - Min) / 20
        ' Power of ten at or below a twentieth of the range. Example: Max 1870, Min 1170 gives stp =
        ' 35 and TIC = 10; stp / TIC = 3.5 is rounded to 4, so TIC becomes 20 and Ntv 100. A range
        ' of a few yen gets a step below 1.
        TIC = 10 ^ Int(Math.Log(stp) / Math.Log(10.0))
        stp = CInt(stp / TIC)
        If stp >= 5 Then : TIC = 5.0 * TIC
        ElseIf stp >= 2 Then : TIC = 2.0 * TIC
        End If

        ' Ntv is the spacing of the price grid lines, five tick steps.
        Ntv = 5 * TIC

        ' Fxp counts the decimals Ntv needs: for Ntv 100 the loop ends at 0, for 0.5 it stops at 1
        ' because 0.5*10 is whole.
        Fxp = 0
        Do While (Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) >= 0.0001)
            Fxp = Fxp + 1
        Loop

        ' Rounds Min down and Max up to whole grid steps: with Ntv 100, Min 1170 becomes 1100 and
        ' Max 1870 becomes Int(18.7 + 0.9999) * 100 = 1900.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
    End Sub

    '--------------------------------------
    Sub GraWhole()
        ' Alft/Awid/Atop/Ahgt are the plot rectangle that XaxSec and GraRosoku map into.
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay0 = PB2hgt
        Ay1 = PB2top + 10

        Alft = Ax0
        Awid = Ax1
        Atop = Ay1
        Ahgt = Ay0

    End Sub
    Sub XaxSec()
        Dim g As Graphics

        g = CreateGraphics()
        Xs0 = Alft
        Xs1 = Alft + Awid
        ' Bars Kst-1 and Ken+1 sit on the left and right edges, so no candle touches the frame.
        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Ys1 = Atop
        Ys0 = Ys1 + Awid
        ' Yw0 and Yw1 equal Ys0 and Ys1, so the Y map here is the identity and dy0, dy1 below pass
        ' through as pixel rows.
        Yw0 = Ys0
        Yw1 = Ys1

        WSCOEF()

        Dx = 5 : Dy = Ys0 - Ys1

        ' dx0, dx1, dy0 and dy1 stay in shared variables; GraRosoku derives the bar width from dx0
        ' and dx1, and the mouse handler uses all four as the hit rectangle.
        dx0 = Xs0 : dx1 = Xs1 : dy1 = Atop

        dy0 = PB2top + Ahgt
        ' Yr0 at -1 and Mo0 at 0 make the window's first bar draw a line with its month and year,
        ' unless its month field is 0.
        Yr0 = -1
        Mo0 = 0
        For Xw = Kst To Ken
            ' Dt packs a two-digit year times 10000, plus month times 100, plus day; integer
            ' division splits off the year, then the month.
            Yr = Int(Dt(Xw) / 10000) : Mo = Int((Dt(Xw) - 10000 * Yr) / 100)
            If Not (Mo0 = Mo) Then
                Mo0 = Mo : Yw = dy0
                WLDSCR() : t0 = Xs : t1 = Ys
                Yw = dy1
                WLDSCR()
                g.DrawLine(myWht, Xs, Ys, t0, t1)

                g.DrawString(Mo0, FntR09, BrBlk, Xs - 6, t1 + 5)
                If Not (Yr0 = Yr) Then
                    Yr0 = Yr
                    g.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
                End If
            End If
        Next

    End Sub
    Sub GraRosoku()
        Dim close, open, high, low As Single
        Dim g As Graphics

        g = CreateGraphics()
        ' With Ylen 440 and Yrat 1, Dy is 440. Ymin maps to the bottom row Atop + 440 and Ymax to
        ' Atop, so Ytrn is negative and prices rise upward: with Ymin 1100 and Ymax 1900, price
        ' 1500 maps to Atop + 220.
        Dy = Yunt * Yrat
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Ymin
        Yw1 = Ymax
        Ys0 = Atop + Dy
        Ys1 = Atop
        WSCOEF()
        '------------------------------------
        ' Y-axis
        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0
            WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Xw1
            WLDSCR()
            g.DrawLine(myWht, Xs, Ys, t0, t1)

            u = Str(Yw).Length
            t = Int(Str(Yw).Length)
            ' Shifts each label left 7 pixels per character of Str(Yw) so labels end near the
            ' plot's left edge.
            g.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next
        '-----------------------------------------------------------------
        ' Character ローソク足
        For Xw = Kst To Ken
            t = Dt(Xw)
            Yw = St(Xw) : WLDSCR() : open = Ys
            Yw = En(Xw) : WLDSCR() : close = Ys
            Yw = Hi(Xw) : WLDSCR() : high = Ys
            Yw = Lo(Xw) : WLDSCR() : low = Ys
            ' Screen Y grows downward, so open < close here means the open price is above the
            ' close; those bars are drawn blue, the others red. A bar whose open equals its close
            ' gets neither body nor wick.
            If open < close Then
                g.FillRectangle(Brushes.Blue, Xs - 1, open, 3, Math.Abs(close - open))
                g.DrawLine(Pens.Blue, Xs, high, Xs, low)
            ElseIf open > close Then
                g.FillRectangle(Brushes.Red, Xs - 1, close, 3, Math.Abs(close - open))
                g.DrawLine(Pens.Red, Xs, high, Xs, low)
            End If
        Next
        ' MoveAver
        dlt = (dx1 - dx0) / (Ndsp + 1)
        ' ind stays 0 until the first bar with a MAV value; that bar gets a single dot, and each
        ' later bar joins a segment from the previous point. The -9999 check is only made before
        ' the first point. The two band loops below repeat this with MAV plus and minus Haba *
        ' Sig.
        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If MAV(Xw) = -9999 Then GoTo L1
                Yw = MAV(Xw) : WLDSCR() : g.FillRectangle(BrBlu, Xs, Ys, 1, 1)
                t0 = Xs : t1 = Ys : ind = 1 : GoTo L1
            End If
            Yw = MAV(Xw) : WLDSCR() : g.DrawLine(myBlu, t0, t1, Xs, Ys)
            t0 = Xs : t1 = Ys
L1:
        Next

        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If MAV(Xw) = -9999 Then GoTo L2
                Yw = MAV(Xw) + Haba * Sig(Xw) : WLDSCR() : g.FillRectangle(BrRed, Xs, Ys, 1, 1)
                t0 = Xs : t1 = Ys : ind = 1 : GoTo L2
            End If
            Yw = MAV(Xw) + Haba * Sig(Xw) : WLDSCR() : g.DrawLine(myRed, t0, t1, Xs, Ys)
            t0 = Xs : t1 = Ys
L2:
        Next

        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If MAV(Xw) = -9999 Then GoTo L3
                Yw = MAV(Xw) - Haba * Sig(Xw) : WLDSCR() : g.FillRectangle(BrRed, Xs, Ys, 1, 1)
                t0 = Xs : t1 = Ys : ind = 1 : GoTo L3
            End If
            Yw = MAV(Xw) - Haba * Sig(Xw) : WLDSCR() : g.DrawLine(myRed, t0, t1, Xs, Ys)
            t0 = Xs : t1 = Ys
L3:
        Next

        ' Surrounding-box(株価領域の枠の表示)
        Xw = Kst - 1 : Yw = Ymax : WLDSCR() : t0 = Xs : t1 = Ys
        Xw = Ken + 1 : Yw = Ymin : WLDSCR() : g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)


        Xw = Xw0 : Yw = Yw1 : WLDSCR()
        g.DrawString("株", FntB09, BrBlk, Xs - 90, Ys + 3 * Yunt / 10) ' 全ての座標指定が、左上端！
        g.DrawString("価", FntB09, BrBlk, Xs - 90, Ys + 7 * Yunt / 10)
        g.DrawString("立　会　年　月　日", FntB09, BrBlk, PB1lft + 430, PB1top + 520)
    End Sub
    ' ---------------------------
    ' - Display In # of Xw(mx)
    Private Sub DISP_KAB()
        Dim yy, mm, dd As Single
        ' Indexes outside the shown window leave the text boxes as they were.
        If 0 < n And Kst <= n And n <= Ken Then
            yy = Dt(n) \ 10000 : ss = FNNUM(2000 + yy)
            mm = (Dt(n) - 10000 * yy) \ 100 : ss = ss & "/" & Strings.Right("0" & FNNUM(mm), 2)
            dd = Dt(n) - 10000 * yy - 100 * mm : ss = ss & "/" & Strings.Right("0" & FNNUM(dd), 2)
            TextBox1.Text = ss
            TextBox2.Text = St(n) : TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n) : TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)
            ' The change box needs the previous bar, so bar 1 shows dashes.
            If n = 1 Then
                TextBox7.Text = " ------"
            Else
                TextBox7.Text = En(n) - En(n - 1)
            End If
            ' -9999 marks a bar with no MAV value; the four band boxes then show dashes.
            If MAV(n) = -9999 Then
                TextBox8.Text = " ------" : TextBox9.Text = " ------"
                TextBox10.Text = " ------" : TextBox11.Text = " ------"
            Else
                TextBox8.Text = Format$(MAV(n), "######.0")
                TextBox9.Text = Format$(MAV(n) + Haba * Sig(n), "######.0")
                TextBox10.Text = Format$(MAV(n) - Haba * Sig(n), "######.0")
                TextBox11.Text = Format$(Sig(n), "###.0")
            End If
        End If
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As Graphics
        g = CreateGraphics()
        ' Clears first because drawing on a CreateGraphics surface adds to what is already
        ' painted.
        g.Clear(SystemColors.ActiveBorder)
        ' The new scroll value becomes the window's last bar, and the window keeps Ndsp bars.
        Ken = e.NewValue
        Kst = Ken - Ndsp + 1
        MyGraph()
        n = Ken
        DISP_KAB()
    End Sub

    Private Sub DrwBollin_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        x = e.X : y = e.Y
        If dx0 <= x And x <= dx1 And dy1 <= y And y <= dy0 Then
            If x > dx1 Then
                n = Ken
            ElseIf x < dx0 Then
                n = Kst
            Else
                ' Bar Kst sits at dx0 + dlt. With dlt 5, x = dx0 + 12 gives Int(2.4) = 2 and n =
                ' Kst + 1.
                n = Kst + Int((x - dx0) / dlt) - 1
            End If
        Else
            ' Outside the plot, the left side picks the first bar of the window and anywhere else
            ' the last.
            If x < dx0 Then
                n = Kst
            Else
                n = Ken
            End If
        End If

        DISP_KAB()

    End Sub

    Function FNNUM(ByVal T) As Single
        ' Str puts a leading space before a non-negative number and a minus sign before a negative
        ' one; Mid drops that first character, and the sign is added back below.
        t0 = Mid(Str(T), 2)
        '-----------------------------------------------------------------------
        'Vs. 1.000a        絶対値が 1 未満の場合の処理。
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
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As Meigara
        frm = New Meigara
        ' Napp steps through 1..Nmei and wraps back to 1 before the Meigara form opens.
        Napp += 1
        If Napp > Nmei Then Napp = 1
        frm.Show()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Beeps, then ends the whole application.
        Beep() : End
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As mnuTechAnal
        frm = New mnuTechAnal
        frm.Show()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As SelBollin
        frm = New SelBollin
        frm.Show()
    End Sub

End Class
