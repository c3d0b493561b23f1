' Draws a full-screen chart of a stock's prices over a 150-day window: candlesticks with two
' moving averages in an upper pane, MACD with its signal line in a lower pane, and month and year
' ticks underneath. MyGraph runs on Load and on every Paint. It finds each pane's range, rounds
' the range with SCALE4, then draws the axes, the price pane and the MACD pane in that order. All
' drawing goes through one linear mapping: WSCOEF sets its coefficients from the Xw/Yw and Xs/Ys
' bounds, and WLDSCR applies it to Xw and Yw, so WSCOEF must run before each pane's WLDSCR calls.
' The data arrays, the window bounds Kst and Ken and the working variables are shared by all these
' methods, and -9999 marks a day with no moving average, MACD or signal. The scroll bar moves Ken
' and redraws, and mouse movement picks a day n whose values DISP_KAB writes into the text boxes.
Option Explicit On

Imports System.drawing
Imports System.Windows.Forms
Public Class DrwMACD

    ''' <summary>
    ''' Pixel height of both panes together. Load sets it to 440 and splits it 3:1, so the price
    ''' pane gets 330 and the MACD pane 110; with Atop = PB2top + 10 the panes end exactly at the
    ''' 450-pixel PB2 bottom.
    ''' </summary>
    Dim Ylen As Integer

    ''' <summary>
    ''' Sizes the form to the primary screen and places every control relative to a Z5wid by Z5hgt
    ''' area (PB1) centred on it. It then sets the pane proportions and the 150-day window ending at
    ''' the newest day, Nkab, and draws once.
    ''' </summary>
    Private Sub DrwMACD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()
        Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Left
        Me.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Top
        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        Text = TIT
        Beep()

        PB1lft = (Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Height - Z5hgt) / 2
        PB1hgt = Z5hgt
        Xcnt = Width \ 2

        Button1.Width = 180 : Button1.Height = 30
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30

        ' Four 180-wide buttons sit in one row 20 px apart, symmetric about Xcnt: they span
        ' Xcnt-390 to -210, -190 to -10, 10 to 190 and 210 to 390.
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10

        PB2wid = 755
        ' PB2 is the plot rectangle, 755 by 450, centred in PB1 and then shifted 55 px right and
        ' 50 px up.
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
        TextBox9.Width = 50 : TextBox9.Height = 10
        TextBox10.Width = 50 : TextBox10.Height = 10
        TextBox11.Width = 50 : TextBox11.Height = 10

        ' The first row of text boxes sits on PB1's top edge and the second row 20 px lower, each
        ' beside its label; DISP_KAB fills them.
        TextBox1.Top = PB1top : TextBox1.Left = PB1lft + 203
        TextBox2.Top = PB1top : TextBox2.Left = PB1lft + 315
        TextBox3.Top = PB1top : TextBox3.Left = PB1lft + 405
        TextBox4.Top = PB1top : TextBox4.Left = PB1lft + 495
        TextBox5.Top = PB1top : TextBox5.Left = PB1lft + 585
        TextBox6.Top = PB1top : TextBox6.Left = PB1lft + 690
        TextBox7.Top = PB1top : TextBox7.Left = PB1lft + 818
        TextBox8.Top = PB1top + 20 : TextBox8.Left = PB1lft + 380
        TextBox9.Top = PB1top + 20 : TextBox9.Left = PB1lft + 520
        TextBox10.Top = PB1top + 20 : TextBox10.Left = PB1lft + 620
        TextBox11.Top = PB1top + 20 : TextBox11.Left = PB1lft + 732

        Label1.Top = PB1top + 5 : Label1.Left = PB1lft + 175
        Label2.Top = PB1top + 5 : Label2.Left = PB1lft + 283
        Label3.Top = PB1top + 5 : Label3.Left = PB1lft + 373
        Label4.Top = PB1top + 5 : Label4.Left = PB1lft + 463
        Label5.Top = PB1top + 5 : Label5.Left = PB1lft + 554
        Label6.Top = PB1top + 5 : Label6.Left = PB1lft + 647
        Label7.Top = PB1top + 5 : Label7.Left = PB1lft + 753
        Label8.Top = PB1top + 25 : Label8.Left = PB1lft + 295
        Label9.Top = PB1top + 25 : Label9.Left = PB1lft + 445
        Label10.Top = PB1top + 25 : Label10.Left = PB1lft + 580
        Label11.Top = PB1top + 25 : Label11.Left = PB1lft + 680

        Label12.Top = PB1top : Label12.Left = PB1lft : Label12.Text = Str(Cod) + " " + Mei
        ' Labels 13 and 14 spell 株価 (stock price) vertically beside the upper pane, and labels 15
        ' to 17 read "MACD and signal" beside the lower one.
        Label13.Top = PB1top + 140 : Label13.Left = PB1lft + 30 : Label13.Text = "株"
        Label14.Top = PB1top + 280 : Label14.Left = PB1lft + 30 : Label14.Text = "価"
        Label15.Top = PB1top + 400 : Label15.Left = PB1lft + 30 : Label15.Text = "ＭＡＣＤ"
        Label16.Top = PB1top + 425 : Label16.Left = PB1lft + 47 : Label16.Text = "と"
        Label17.Top = PB1top + 450 : Label17.Left = PB1lft + 30 : Label17.Text = "シグナル"

        Label18.Top = PB1top + 520 : Label18.Left = PB1lft + 420 : Label18.Text = "立　会　年　月　日"

        HScrollBar1.Left = PB1lft + 85 : HScrollBar1.Width = PB2wid : HScrollBar1.Top = PB1top + 540

        Ylen = 440
        Yrat = 3 : Zrat = 1 : Trat = Yrat + Zrat
        ' Yunt = 440 \ 4 = 110 pixels per ratio unit.
        Yunt = Ylen \ Trat

        ' Kst = Nkab - 149, so the window holds exactly Ndsp days.
        Ndsp = 150 : Ken = Nkab : Kst = Ken - Ndsp + 1

        ' WinForms lets the user scroll only up to Maximum - LargeChange + 1, so Nkab + 9 with
        ' LargeChange 10 makes Nkab the largest reachable Ken. Minimum Ndsp keeps Kst at 1 or
        ' more.
        HScrollBar1.Maximum = Nkab + 9
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = Nkab

        MyGraph()
    End Sub    ' 終
    ''' <summary>
    ''' The steps must run in this order. SCALE4 works on the Min and Max left by the range scan
    ''' just before it, and XaxSec sets Xs0, Xs1 and the mouse bounds that the later drawing and the
    ''' hit test use.
    ''' </summary>
    Sub MyGraph() Handles MyBase.Paint
        MNXKAB()
        SCALE4()
        ' SCALE4's results are copied out at once because the MACD scan and the second SCALE4 call
        ' overwrite Min, Max, Ntv and Fxp.
        Ymin = Min : Ymax = Max : Yntv = Ntv : Yfxp = Fxp

        MnxMACD()
        SCALE4()
        Zmin = Min : Zmax = Max : Zntv = Ntv : Zfxp = Fxp

        GraWhole()
        XaxSec()

        GraRosoku()
        GraMACD()

        n = Ken
        DISP_KAB()
    End Sub

    ''' <summary>
    ''' Takes the lowest Lo and highest Hi over Kst to Ken, plus Mav1 and Mav2 where they are not
    ''' -9999, so the average lines fit inside the price pane. Min and Max start at ±1000000000 so
    ''' the first day replaces them.
    ''' </summary>
    Private Sub MNXKAB()
        Min = 1000000000 : Max = -Min
        For i = Kst To Ken
            If Mav1(i) <> -9999 Then
                If Min > Mav1(i) Then Min = Mav1(i)
                If Max < Mav1(i) Then Max = Mav1(i)
            End If
            If Mav2(i) <> -9999 Then
                If Min > Mav2(i) Then Min = Mav2(i)
                If Max < Mav2(i) Then Max = Mav2(i)
            End If
            If Min > Lo(i) Then Min = Lo(i)
            If Max < Hi(i) Then Max = Hi(i)
            If Max > 2000000 Then Stop
        Next
    End Sub
    ''' <summary>
    ''' Same scan for MACD and Sig; only values other than -9999 count.
    ''' </summary>
    Private Sub MnxMACD()
        Min = 1000000000 : Max = -Min
        For i = Kst To Ken
            If MACD(i) <> -9999 Then
                If Min > MACD(i) Then Min = MACD(i)
                If Max < MACD(i) Then Max = MACD(i)
            End If
            If Sig(i) <> -9999 Then
                If Min > Sig(i) Then Min = Sig(i)
                If Max < Sig(i) Then Max = Sig(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Awid holds a width, but Ahgt holds the bottom pixel row (PB2top + 450), not a height; Atop
    ''' is 10 px below PB2's top.
    ''' </summary>
    Sub GraWhole()
        Ax0 = PB2lft : Ax1 = PB2wid
        Ay0 = PB2top + PB2hgt : Ay1 = PB2top + 10
        Alft = Ax0 : Awid = Ax1
        Atop = Ay1 : Ahgt = Ay0
    End Sub
    ''' <summary>
    ''' Draws a vertical line at each day whose month differs from the day before. Each line is
    ''' labelled with its month, and with the year below it when the year changes too.
    ''' </summary>
    Sub XaxSec()
        Dim MyGrphics1 As Graphics = Me.CreateGraphics

        Xs0 = Alft : Xs1 = Alft + Awid
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        ' With Yw0 = Ys0 and Yw1 = Ys1, Ytrn comes to 1 and WLDSCR leaves Yw unchanged, so Ay0 and
        ' Ay1 act as pixel rows. Only X is scaled, by 755 / 151 = 5 pixels per day.
        Ys1 = Atop : Yw0 = Ys0 : Yw1 = Ys1
        WSCOEF()

        Dx = 5 : Dy = Ys0 - Ys1

        ' These keep the plot's left, right, top and bottom for the mouse handler.
        dx0 = Xs0 : dx1 = Xs1 : dy1 = Atop : dy0 = Ahgt

        ' Mo0 = 0 and Yr0 = -1 match no real date, so the first day of the window always gets a
        ' line, a month and a year.
        Yr0 = -1 : Mo0 = 0
        For Xw = Kst To Ken
            ' Dt is read as year * 10000 + month * 100 + day with a two-digit year; the year is
            ' shown as 2000 + Yr.
            Yr = Int(Dt(Xw) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)
            If Mo0 <> Mo Then
                Mo0 = Mo
                Yw = Ay0 : WLDSCR()
                t0 = Xs : t1 = Ys
                Yw = Ay1 : WLDSCR()
                MyGrphics1.DrawLine(myWht, Xs, Ys, t0, t1)
                MyGrphics1.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)
                If Yr0 <> Yr Then
                    Yr0 = Yr
                    MyGrphics1.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws the price pane: grid lines with labels, one candle per day, the Mav1 and Mav2 lines
    ''' and a frame. It reuses Xs0 and Xs1 from XaxSec.
    ''' </summary>
    Sub GraRosoku()
        Dim Hsc As Single, Lsc As Single, Ssc As Single, Esc As Single
        Dim MyGrphics1 As Graphics = Me.CreateGraphics

        ' The pane bottom, Ys0, maps to Ymin and Atop maps to Ymax, so prices grow upward.
        Dy = Yunt * Yrat
        Xw0 = Kst - 1 : Xw1 = Ken + 1 : Yw0 = Ymin : Yw1 = Ymax
        Ys0 = Atop + Dy : Ys1 = Atop : WSCOEF()

        ' The grid starts one step above Ymin, where the frame's bottom edge lies.
        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0 : WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Xw1 : WLDSCR()
            MyGrphics1.DrawLine(myWht, Xs, Ys, t0, t1)

            u = Len(Str(Yw))
            t = Int(Len(Str(Yw)))
            ' The label moves left 7 px per character of Str(Yw), which includes the leading space
            ' Str adds for positive numbers.
            MyGrphics1.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next

        For Xw = Kst To Ken
            t = Dt(Xw)
            Yw = St(Xw) : WLDSCR() : Ssc = Ys
            Yw = En(Xw) : WLDSCR() : Esc = Ys
            Yw = Hi(Xw) : WLDSCR() : Hsc = Ys
            Yw = Lo(Xw) : WLDSCR() : Lsc = Ys

            ' Screen Y grows downward, so Ssc < Esc means the open St was above the close En, and
            ' such days are blue. Days that close higher are red. Each candle is a 3 px body
            ' centred on the day's X plus a 1 px line from Lo to Hi.
            If Ssc < Esc Then
                MyGrphics1.FillRectangle(System.Drawing.Brushes.Blue, Xs - 1, Ssc, 3, Esc - Ssc)
                MyGrphics1.DrawLine(System.Drawing.Pens.Blue, Xs, Lsc, Xs, Hsc)
            ElseIf Ssc > Esc Then
                MyGrphics1.FillRectangle(System.Drawing.Brushes.Red, Xs - 1, Esc, 3, Ssc - Esc)
                MyGrphics1.DrawLine(System.Drawing.Pens.Red, Xs, Lsc, Xs, Hsc)
            Else
                ' Open equal to close gives a 3 px dash; an exception here ends the candle loop.
                Try
                    MyGrphics1.DrawLine(System.Drawing.Pens.DarkCyan, Xs - 1, Ssc, Xs + 1, Ssc)
                    MyGrphics1.DrawLine(System.Drawing.Pens.DarkCyan, Xs, Lsc, Xs, Hsc)
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next


        ' ind records whether the first point is plotted. Missing days are skipped and each later
        ' valid point is joined to the previous valid one, so gaps are bridged.
        ind = 0
        For Xw = Kst To Ken
            If Mav1(Xw) <> -9999 Then
                If ind = 0 Then
                    Yw = Mav1(Xw) : WLDSCR()
                    MyGrphics1.FillRectangle(System.Drawing.Brushes.Green, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys : ind = 1
                Else
                    Yw = Mav1(Xw) : WLDSCR()
                    MyGrphics1.DrawLine(System.Drawing.Pens.Green, t0, t1, Xs, Ys)
                    t0 = Xs : t1 = Ys
                End If
            End If
        Next


        ind = 0
        For Xw = Kst To Ken
            If Mav2(Xw) <> -9999 Then
                If ind = 0 Then
                    Yw = Mav2(Xw) : WLDSCR()
                    MyGrphics1.FillRectangle(System.Drawing.Brushes.LimeGreen, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys : ind = 1
                Else
                    Yw = Mav2(Xw) : WLDSCR()
                    MyGrphics1.DrawLine(System.Drawing.Pens.LimeGreen, t0, t1, Xs, Ys)
                    t0 = Xs : t1 = Ys
                End If
            End If
        Next
        ' dlt is one day's pixel width, 755 / 151 = 5; the mouse handler divides by it.
        dlt = (dx1 - dx0) / (Ndsp + 1)

        ' The frame runs from (Kst - 1, Ymax) to (Ken + 1, Ymin), leaving one empty day slot at
        ' each side.
        Xw = Kst - 1 : Yw = Ymax : WLDSCR() : t0 = Xs : t1 = Ys
        Xw = Ken + 1 : Yw = Ymin : WLDSCR()
        MyGrphics1.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub
    ''' <summary>
    ''' Draws the MACD pane the same way into the 110 px band below the price pane, with a dashed
    ''' green line where the grid value is 0.
    ''' </summary>
    Sub GraMACD()
        Dim MyGrphics1 As Graphics = Me.CreateGraphics
        Dim MyPen As New Pen(Color.Green)
        MyPen.DashStyle = Drawing2D.DashStyle.Dash

        Dz = Yunt * Zrat
        Xw0 = Kst - 1 : Xw1 = Ken + 1 : Yw0 = Zmin : Yw1 = Zmax
        ' Ys0 = Atop + 440 is this pane's bottom, and Ys1 = Atop + 330 is its top, which is also
        ' the price pane's bottom.
        Ys0 = Atop + Ylen
        Ys1 = Ys0 - Yunt : WSCOEF()

        For Yw = Zmin To Zmax Step Zntv
            Xw = Kst - 1 : WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Ken + 1 : WLDSCR()
            If Yw = 0 Then
                MyGrphics1.DrawLine(MyPen, Xs, Ys, t0, t1)
            Else
                MyGrphics1.DrawLine(myWht, Xs, Ys, t0, t1)
            End If

            Call FxdPnt(Yw, s, Int(Zfxp))
            ss = Strings.Left(s, 1)
            ' The label moves left by 9 px per character, or 8 px when the string starts with "-",
            ' with 4 px more for a single character: "-25" moves 24 px and "5" moves 13 px.
            If ss = "-" Then n = 8 Else n = 9
            If s.Length = 1 Then n = n + 4
            n = n * s.Length
            MyGrphics1.DrawString(s, FntR09, BrBlk, t0 - n, t1 - 10)

        Next

        ' Leading -9999 values are skipped until the first valid MACD value; from then on every
        ' day up to Ken is joined to the one before.
        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If MACD(Xw) <> -9999 Then
                    Yw = MACD(Xw) : WLDSCR()
                    MyGrphics1.FillRectangle(System.Drawing.Brushes.Magenta, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys : ind = 1
                End If
            Else
                Yw = MACD(Xw) : WLDSCR()
                MyGrphics1.DrawLine(System.Drawing.Pens.Magenta, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys
            End If
        Next


        ind = 0
        For Xw = Kst To Ken
            If ind = 0 Then
                If Sig(Xw) <> -9999 Then
                    Yw = Sig(Xw) : WLDSCR()
                    MyGrphics1.FillRectangle(System.Drawing.Brushes.Peru, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys : ind = 1
                End If
            Else
                Yw = Sig(Xw) : WLDSCR()
                MyGrphics1.DrawLine(System.Drawing.Pens.Peru, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys
            End If
        Next

        Xw = Kst - 1 : Yw = Zmax : WLDSCR() : t0 = Xs : t1 = Ys
        Xw = Ken + 1 : Yw = Zmin : WLDSCR()
        MyGrphics1.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)

    End Sub
    ''' <summary>
    ''' Must be called whenever those bounds change and before WLDSCR. Stop breaks into the debugger
    ''' on an empty Y range, before the division.
    ''' </summary>
    Sub WSCOEF()
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If Yw1 = Yw0 Then Stop
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub
    ''' <summary>
    ''' Uses the coefficients from the last WSCOEF call; in the price pane, Xw = Kst gives Xs = Xs0
    ''' + 5.
    ''' </summary>
    Sub WLDSCR()
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub
    ''' <summary>
    ''' Picks a grid step of 5, 10, 20 or 50 times a power of ten and widens Min and Max outward to
    ''' multiples of it. Example: Min 1234, Max 1987 gives stp 38, TIC 10 then 20, step Ntv 100,
    ''' range 1200 to 2000.
    ''' </summary>
    Sub SCALE4()
        Dim stp As Integer

        stp = (Max - Min) / 20
        ' stp is an Integer, so a range under 10 rounds to 0 and gives the smallest step, 5.
        If stp = 0 Then TIC = 1 Else TIC = 10 ^ (Int(Math.Log(stp) / Math.Log(10)))
        stp = stp / TIC
        If stp >= 5 Then TIC = 5 * TIC Else If stp >= 2 Then TIC = 2 * TIC
        Ntv = 5 * TIC : Fxp = 0
        ' Fxp counts the decimal places Ntv needs. It rises until Ntv * 10^Fxp is within 0.0001 of
        ' a whole number, and GraMACD uses it for its labels.
        Do While Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) >= 0.0001
            Fxp = Fxp + 1
        Loop

        ' The 0.9999 acts as a ceiling for Max, so a Max already on a multiple, such as 2000 with
        ' Ntv 100, stays put.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
    End Sub

    ''' <summary>
    ''' Shows day n's date, open, high, low, close, Dk, change from the previous close and four
    ''' indicator values. An n below 1 or outside Kst to Ken leaves the boxes unchanged.
    ''' </summary>
    Private Sub DISP_KAB()
        Dim mm As Single, dd As Single, yy As Single
        If n > 0 And Kst <= n And n <= Ken Then
            yy = Dt(n) \ 10000
            ss = FNNUM(2000 + yy)
            mm = (Dt(n) - 10000 * yy) \ 100
            ' Right("0" & ..., 2) pads the month and the day to two digits, so 7 becomes "07".
            ss = ss + "/" + Strings.Right(("0" & FNNUM(mm)), 2)
            dd = Dt(n) - 10000 * yy - 100 * mm
            ss = ss + "/" + Strings.Right(("0" & FNNUM(dd)), 2)
            TextBox1.Text = ss

            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)
            ' Reads index n - 1, which for n = Kst is the day before the window.
            TextBox7.Text = En(n) - En(n - 1)

            ' -9999 shows as dashes; other values get one decimal.
            If Mav1(n) = -9999 Then
                TextBox8.Text = " ------"
            Else
                TextBox8.Text = Format(Mav1(n), "######.0")
            End If

            If Mav2(n) = -9999 Then
                TextBox9.Text = " ------"
            Else
                TextBox9.Text = Format(Mav2(n), "######.0")
            End If

            If MACD(n) = -9999 Then
                TextBox10.Text = " ------"
            Else
                TextBox10.Text = Format(MACD(n), "######.0")
            End If

            If Sig(n) = -9999 Then
                TextBox11.Text = " ------"
            Else
                TextBox11.Text = Format(Sig(n), "######.0")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Clears the form, makes the window end at the new scroll value and redraws.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim MyGrphics1 As Graphics = Me.CreateGraphics
        MyGrphics1.Clear(SystemColors.ActiveBorder)

        Ken = e.NewValue
        Kst = Ken - Ndsp + 1
        MyGraph()
        n = Ken
        DISP_KAB()
    End Sub
    ''' <summary>
    ''' Inside the plot's vertical band, x left or right of the plot gives Kst or Ken, and x within
    ''' it gives a day from its position. Outside the band, x left of the plot gives Kst and
    ''' anything else gives Ken.
    ''' </summary>
    Private Sub DrwMACD_MouseMove(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        x = e.X : y = e.Y

        If dy1 <= y And y <= dy0 Then
            If x > dx1 Then
                n = Ken
            Else
                If x < dx0 Then
                    n = Kst
                Else
                    ' With dlt 5, x = dx0 + 52 gives Int(10.4) = 10 and n = Kst + 9, the day drawn
                    ' at dx0 + 50. Within 5 px of dx0, n becomes Kst - 1, which DISP_KAB's range
                    ' check ignores.
                    n = Kst + Int((x - dx0) / dlt) - 1
                End If
            End If
        Else
            If x < dx0 Then
                n = Kst
            Else
                n = Ken
            End If
        End If
        DISP_KAB()

    End Sub

    ''' <summary>
    ''' Rounds |n| to Fxp decimals, drops Str's first character, puts "0" before a fraction, pads
    ''' zeros, then adds "-": n = 1.5 with Fxp 2 gives "1.50". At Fxp 0, "-" is added only for n ≤
    ''' -1.
    ''' </summary>
    Public Sub FxdPnt(ByVal n As Object, ByRef s As Object, ByVal Fxp As Object)
        s = Mid(Str(Int(Math.Abs(n) * 10 ^ Fxp + 0.5) / 10 ^ Fxp), 2)
        If Fxp > 0 And n <> 0 And Math.Abs(n) < 1 Then s = "0" + s
        If Fxp > 0 Then
            If InStr(s, ".") = 0 Then s = s + "."
            t = InStr(s, ".")
            For i = Len(s) - t + 1 To Fxp
                s = s + "0"
            Next
        End If
        If (Fxp = 0 And n <= -1) Or (Fxp > 0 And n < 0) Then s = "-" + s
    End Sub

    ''' <summary>
    ''' Drops Str's first character (its sign position) and puts "-" back for negatives. Values
    ''' between -1 and 1 get "0." or "-0." in front, and the result is returned as a Single.
    ''' </summary>
    Public Function FNNUM(ByVal T As Object) As Single
        t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then Return "-0." + t0 Else Return "0." + t0
        Else
            If T < 0 Then Return "-" + t0 Else Return t0
        End If
    End Function

    ''' <summary>
    ''' Advances Napp, wrapping past Nmei back to 1, then opens a Meigara form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As New Meigara
        Napp = Napp + 1
        If Napp > Nmei Then Napp = 1
        frm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End stops the whole application at once.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As New mnuTechAnal
        frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelMACD
        frm.Show()
    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
    End Sub

    End Class
