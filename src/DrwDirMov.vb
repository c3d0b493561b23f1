' Shows a full-screen chart window for a series of daily records: a candle panel on top and two
' line panels below it, each scaled to the values in a 150-bar window that ends at Ken. Loading
' lays out the controls and draws; each paint and each scroll recomputes the ranges in
' EachCalculation, redraws through DrawEachGraph, then fills the text boxes for one bar with
' DISP_KAB. The routines share state through globals rather than arguments: the MNX routines leave
' Min and Max for SCALE4, WSCOEF and WLDSCR work on the Xw/Yw/Xs/Ys family, and each panel starts
' where the previous one left Ys0. Moving the mouse maps the cursor's x position to a bar and
' refreshes the text boxes.
Option Strict Off
Option Explicit On

Imports System.Drawing

Public Class DrwDirMov

    Dim Ylen As Integer
    Dim Xcnt As Integer

    ''' <summary>
    ''' Label strings for the panel titles, filled and drawn by GraNam.
    ''' </summary>
    Dim Ltr(3, 5) As String
    Dim Ltr1 As String

    Private Sub DrwDirMov_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form covers the whole primary screen, and the chart area PB1 is centred in it at
        ' Z5wid by Z5hgt.
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Text = TIT

        'Beex
        Beep()

        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt

        ' The four 180-pixel buttons sit at offsets -390, -190, +10 and +210 from the screen
        ' centre, which leaves 20-pixel gaps in a row centred on the screen.
        Xcnt = Me.Width \ 2

        Button1.Width = 180 : Button1.Height = 30
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30

        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390

        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10

        PB2wid = 755
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55

        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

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


        TextBox1.Top = PB1top : TextBox1.Left = PB1lft + 175
        TextBox2.Top = PB1top : TextBox2.Left = PB1lft + 280
        TextBox3.Top = PB1top : TextBox3.Left = PB1lft + 375
        TextBox4.Top = PB1top : TextBox4.Left = PB1lft + 470
        TextBox5.Top = PB1top : TextBox5.Left = PB1lft + 565
        TextBox6.Top = PB1top : TextBox6.Left = PB1lft + 675
        TextBox7.Top = PB1top : TextBox7.Left = PB1lft + 805

        TextBox8.Top = PB1top + 20 : TextBox8.Left = PB1lft + 375
        TextBox9.Top = PB1top + 20 : TextBox9.Left = PB1lft + 470
        TextBox10.Top = PB1top + 20 : TextBox10.Left = PB1lft + 565
        TextBox11.Top = PB1top + 20 : TextBox11.Left = PB1lft + 675

        '================================
        Label1.Top = PB1top + 5 : Label1.Left = PB1lft + 140
        Label2.Top = PB1top + 5 : Label2.Left = PB1lft + 250
        Label3.Top = PB1top + 5 : Label3.Left = PB1lft + 345
        Label4.Top = PB1top + 5 : Label4.Left = PB1lft + 440
        Label5.Top = PB1top + 5 : Label5.Left = PB1lft + 535
        Label6.Top = PB1top + 5 : Label6.Left = PB1lft + 630
        Label7.Top = PB1top + 5 : Label7.Left = PB1lft + 740

        Label8.Top = PB1top + 25 : Label8.Left = PB1lft + 345
        Label9.Top = PB1top + 25 : Label9.Left = PB1lft + 440
        Label10.Top = PB1top + 25 : Label10.Left = PB1lft + 535
        Label11.Top = PB1top + 25 : Label11.Left = PB1lft + 630

        Label12.Top = PB1top + 5 : Label12.Left = PB1lft

        Label12.Text = Str(Cod) + " " + Mei

        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540


        ' The 450-pixel plot height is split 3:1:1 (Trat = 5), so Yunt is 90: the candle panel
        ' gets 270 pixels and each line panel gets 90.
        Ylen = 450
        Yrat = 3
        Zrat = 1

        Wrat = 1
        Trat = Yrat + Zrat + Wrat


        Yunt = Ylen \ Trat         '１単位の大きさ
        Ndsp = 150

        ' The first view shows the last 150 records: Kst = Nkab - 149 through Ken = Nkab.
        Ken = Nkab
        Kst = Ken - Ndsp + 1

        ' WinForms lets the user scroll only up to Maximum - LargeChange + 1, which is Nkab + 9 -
        ' 10 + 1 = Nkab, so Ken never passes the last record. Minimum = Ndsp keeps Kst = Ken - 149
        ' at 1 or above.
        HScrollBar1.Maximum = Nkab + 9
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = Nkab

        Call MyGraph()

    End Sub

    ''' <summary>
    ''' Runs on every Paint as well as from Load, so the whole chart is recomputed and redrawn each
    ''' time the form repaints. The ranges must be computed before drawing because the drawing
    ''' routines read Ymin, Zmin, Wmin and the other scale globals.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint
        Call EachCalculation()
        Call DrawEachGraph()

        n = Ken
        Call DISP_KAB()
    End Sub

    ''' <summary>
    ''' Each MNX routine leaves the range of its series in the globals Min and Max; SCALE4 rounds
    ''' them in place and sets Ntv and Fxp, which are copied out before the next series overwrites
    ''' them. Because of this, each copy must follow its own SCALE4 call.
    ''' </summary>
    Private Sub EachCalculation()

        Ylen = 450
        Yrat = 3
        Zrat = 1

        Wrat = 1
        Trat = Yrat + Zrat + Wrat

        Yunt = Ylen \ Trat         '１単位の大きさ
        Call MNXKAB()
        Call SCALE4()

        Ymin = Min
        Ymax = Max

        Yntv = Ntv
        Yfxp = Fxp

        'next range
        Call MNXPMDI()
        Call SCALE4()
        Zmin = Min
        Zmax = Max
        Zntv = Ntv
        Zfxp = Fxp

        Call MNXADXR()
        Call SCALE4()
        Wmin = Min
        Wmax = Max
        Wntv = Ntv
        Wfxp = Fxp


    End Sub 'EachCalculation


    Private Sub MNXKAB()

        Min = 1.0E+9!
        Max = -Min

        For i = Kst To Ken
            If (Lo(i) <> -9999.0!) And Min > Lo(i) Then Min = Lo(i)
            If Max < Hi(i) Then Max = Hi(i)
        Next

        ' A flat window would make SCALE4 take the log of zero, so the candle panel falls back to
        ' a 0-100 range.
        If Min = Max Then Min = 0.0! : Max = 100.0!


    End Sub

    ''' <summary>
    ''' Takes one range over both the Pdi and Mdi series so that both lines share an axis; entries
    ''' equal to -9999 are left out.
    ''' </summary>
    Private Sub MNXPMDI()

        Min = 1.0E+9!
        Max = -1.0E+9!

        For i = Kst To Ken

            If Pdi(i) <> -9999.0! Then
                If Min > Pdi(i) Then Min = Pdi(i)
                If Max < Pdi(i) Then Max = Pdi(i)
            End If

            If Mdi(i) <> -9999.0! Then
                If Min > Mdi(i) Then Min = Mdi(i)
                If Max < Mdi(i) Then Max = Mdi(i)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Does the same for Adx and Adxr, giving one shared range for the bottom panel.
    ''' </summary>
    Public Sub MNXADXR()

        Min = 1.0E+9!
        Max = -1.0E+9!

        For i = Kst To Ken

            If Adx(i) <> -9999.0! Then
                If Min > Adx(i) Then Min = Adx(i)
                If Max < Adx(i) Then Max = Adx(i)
            End If

            If Adxr(i) <> -9999.0! Then
                If Min > Adxr(i) Then Min = Adxr(i)
                If Max < Adxr(i) Then Max = Adxr(i)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Picks a grid step of 1, 2 or 5 times a power of ten and widens Min and Max outward to
    ''' multiples of five steps. Example: Min 1000, Max 1234 gives t = 11.7, TIC = 10, then t =
    ''' 1.17, so TIC stays 10; Ntv = 50, Fxp = 0, Min = 1000 and Max = 50 * Int(24.68 + 0.9999) =
    ''' 1250.
    ''' </summary>
    Public Sub SCALE4()

        t = (Max - Min) / 20
        TIC = 10 ^ Int(Math.Log(t) / Math.Log(10))         't*20の桁と同一桁
        'tの桁が1の位であれば100の位となる

        t = t / TIC              'tの桁の数字が１なら、tは1-10の数の内
        '2桁  1-99までになる

        If t >= 5 Then
            TIC = 5 * TIC
        ElseIf t >= 2 Then
            TIC = 2 * TIC
        End If

        Ntv = 5 * TIC
        Fxp = 0                 'Fxpは少数点以下の桁数
        ' Fxp counts the decimal places needed for Ntv to become a whole number, checked against a
        ' 0.0001 tolerance; for Ntv = 0.05 the loop stops at Fxp = 2.
        Do While Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5#) - Ntv * (10 ^ Fxp)) >= 0.0001

            Fxp = Fxp + 1

        Loop

        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)

    End Sub

    ''' <summary>
    ''' Sets the scale factors for WLDSCR from the world range (Xw0..Xw1, Yw0..Yw1) and the screen
    ''' range (Xs0..Xs1, Ys0..Ys1). When the screen Ys0 lies below Ys1, Ytrn comes out negative, so
    ''' larger values are drawn higher.
    ''' </summary>
    Public Sub WSCOEF()

        'Subroutine WSCOEF COeFicients of WorldScreen Transformation

        'Define Xs = Xtrn * Xw + Bx1,   Ys = Ytrn * Yw + By1

        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)

        ' A zero Y range would divide by zero, so execution breaks into the debugger instead.
        If Yw1 = Yw0 Then Stop

        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)


    End Sub

    ''' <summary>
    ''' Maps the point (Xw, Yw) to the screen point (Xs, Ys) with the factors from the last WSCOEF
    ''' call.
    ''' </summary>
    Public Sub WLDSCR()

        'Subroutine WLDSCR WorLD to SCReen transformation

        Xs = Xs0 + Xtrn * (Xw - Xw0)

        Ys = Ys0 + Ytrn * (Yw - Yw0)

    End Sub

    ''' <summary>
    ''' The order matters: GraWhole sets the area that XaxSec reads, XaxSec sets the Ys0 that
    ''' GraRosoku uses, and GRAPMDI and GRAADXR each move Ys0 down past the panel before them.
    ''' </summary>
    Public Sub DrawEachGraph()

        Call GraNam()      'first chart draw (株価)
        Call GraWhole()
        Call XaxSec()
        Call GraRosoku()
        Call GRAPMDI()
        Call GRAADXR()


    End Sub 'DrawEachGraph

    ''' <summary>
    ''' Draws the panel titles along the left edge of PB1 and the axis caption under the chart, in
    ''' colours that match the lines each panel uses.
    ''' </summary>
    Public Sub GraNam()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        Ltr(0, 0) = "株"
        Ltr(0, 1) = "価"
        Ltr(1, 0) = "PDI"
        Ltr(1, 1) = "と"
        Ltr(1, 2) = "MDI"
        Ltr(2, 0) = "ADX"
        Ltr(2, 1) = "と"
        Ltr(2, 2) = "ADXR"

        Ltr1 = "立　会　年　月　日"

        x1 = PB2lft
        x2 = PB2lft + PB2wid

        For i = 0 To 1
            g.DrawString(Ltr(0, i), FntB09, BrBlk, PB1lft + 20, PB1top + 90 + i * 150)
        Next


        g.DrawString(Ltr(1, 0), FntB09, BrBlu, PB1lft + 20, PB1top + 320)
        g.DrawString(Ltr(1, 1), FntB09, BrGrn, PB1lft + 30, PB1top + 345)
        g.DrawString(Ltr(1, 2), FntB09, BrRed, PB1lft + 20, PB1top + 370)

        g.DrawString(Ltr(2, 0), FntB09, BrBlu, PB1lft + 20, PB1top + 410)
        g.DrawString(Ltr(2, 1), FntB09, BrGrn, PB1lft + 30, PB1top + 435)
        g.DrawString(Ltr(2, 2), FntB09, BrRed, PB1lft + 20, PB1top + 460)


        g.DrawString(Ltr1, FntB09, BrBlk, PB1lft + 430, PB1top + 520)


    End Sub


    Public Sub GraWhole()

        'subroutine of GraWhole of GraX2D0
        Ax0 = PB2lft    'Axe area
        Ax1 = PB2wid
        ' Ax1 and Awid hold the width of the area, not its right edge.
        Ay0 = PB2top + PB2hgt   'Ay0... Ay0 should be bottom line coordinate of Axe area，
        Ay1 = PB2top + 20

        'Axe <- Axe area
        Alft = Ax0
        Awid = Ax1
        Atop = Ay1
        Ahgt = Ay0

    End Sub

    ''' <summary>
    ''' Draws a vertical grid line at each change of month, labelled with the month, and adds the
    ''' year below it when the year changes too. It also sets the Ys0/Ys1 bounds that the candle
    ''' panel uses and saves the plot rectangle (dx0, dx1, dy1, dy0) for the mouse handler.
    ''' </summary>
    Public Sub XaxSec()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        Xs0 = Alft
        Xs1 = Alft + Awid

        ' One empty slot is left on each side, so 150 bars fill 151 equal slots across the width.
        Xw0 = Kst - 1
        Xw1 = Ken + 1

        Ys1 = Atop
        If Ngra = 1 Then
            Ys0 = Ahgt
        Else
            Ys0 = PB2top + Yunt * Yrat
        End If

        ' With world Y equal to screen Y, Ytrn is 1 and WLDSCR passes Yw through unchanged, so
        ' only x is mapped here.
        Yw0 = Ys0
        Yw1 = Ys1

        Call WSCOEF()
        Dx = 5.0!
        Dy = Ys0 - Ys1

        dx0 = Xs0 : dx1 = Xs1 : dy1 = Atop : dy0 = Ahgt

        ' Mo0 starts at 0, which no month matches, so the first bar always gets a line and a year
        ' label.
        Yr0 = -1 : Mo0 = 0

        For Xw = Kst To Ken

            ' Dt is read as a packed YYMMDD number: for 240315 this gives Yr = 24 and Mo = 3, and
            ' the year is shown as 2024.
            Yr = Int(Dt(Xw) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)

            If Mo0 <> Mo Then
                Mo0 = Mo
                '
                Yw = Ay0
                Call WLDSCR()
                t0 = Xs : t1 = Ys
                '
                Yw = Ay1
                Call WLDSCR()
                g.DrawLine(Pens.White, Xs, Ys, t0, t1)
                g.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)

                If Yr0 <> Yr Then
                    Yr0 = Yr
                    g.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws the candle panel: horizontal grid lines with value labels every Yntv, a body and a
    ''' wick for each bar, circles at the Imnx points that fall in the window, and a frame.
    ''' </summary>
    Public Sub GraRosoku()
        Dim yEnd As Single
        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        Dim yHigh As Single, yLow As Single, yStart As Single

        Xw0 = Kst - 1
        Xw1 = Ken + 1

        Yw0 = Ymin
        Yw1 = Ymax

        Dy = Yunt * Yrat
        Call WSCOEF()

        ' The loop starts one step above Ymin, so no grid line is drawn on the bottom edge, which
        ' the frame covers.
        For Yw = (Ymin + Yntv) To Ymax Step Yntv


            Xw = Xw0
            Call WLDSCR()
            t0 = Xs : t1 = Ys

            Xw = Xw1
            Call WLDSCR()

            g.DrawLine(Pens.White, Xs, Ys, t0, t1)
            u = Str(Yw).Length
            t = Int(Str(Yw).Length)


            ' The label is moved left by about 7 pixels per character of the value, so it ends
            ' near the left edge of the panel.
            g.DrawString(Yw, FntR09, Brushes.Black, _
                             t0 - t * 7, t1 - 10)


        Next

        For Xw = Kst To Ken

            'Draw Rosoku graph

            t = Dt(Xw)

            Yw = St(Xw) : Call WLDSCR() : yStart = Ys
            Yw = En(Xw) : Call WLDSCR() : yEnd = Ys

            Yw = Hi(Xw) : Call WLDSCR() : yHigh = Ys
            Yw = Lo(Xw) : Call WLDSCR() : yLow = Ys

            ' Screen y grows downward, so yStart < yEnd means St is above En: those bars are blue,
            ' bars where En is above St are red, and equal values get a short dark-cyan dash.
            If (yStart < yEnd) Then
                g.FillRectangle(BrBlu, Xs - 1, yStart, 3, yEnd - yStart)
                g.DrawLine(myBlu, Xs, yHigh, Xs, yLow)

            ElseIf (yStart > yEnd) Then

                g.FillRectangle(BrRed, Xs - 1, yEnd, 3, yStart - yEnd)
                g.DrawLine(myRed, Xs, yHigh, Xs, yLow)

            Else

                Try

                    g.DrawLine(Pens.DarkCyan, Xs - 1, yStart, Xs + 1, yStart)
                    g.DrawLine(Pens.DarkCyan, Xs, yHigh, Xs, yLow)

                Catch ex As Exception

                    Exit For 'May be PDI, MDI

                End Try

            End If

        Next

        ' dlt is the width of one bar slot; it is the circle radius here and is also what the
        ' mouse handler divides by.
        dlt = (dx1 - dx0) / (Ndsp + 1)
        ind = ind0

        '#################### <% <<WAVE>> %>  ############################

        For Tnt = 1 To Ntnt

            If Kst <= Imnx(Tnt) And Imnx(Tnt) <= Ken Then

                t = Dt(Imnx(Tnt)) : Xw = Imnx(Tnt) : Yw = En(Xw)
                Call WLDSCR()
                If ind = 0 Then
                    g.DrawEllipse(Pens.Blue, Xs - dlt, Ys - dlt, _
                    2 * dlt, 2 * dlt)
                Else
                    g.DrawEllipse(Pens.Red, Xs - dlt, Ys - dlt, _
                    2 * dlt, 2 * dlt)
                End If
            End If

            ' ind toggles for every Tnt, even those outside the window, so the circle colour
            ' depends on the point's index and not on how many circles are visible.
            ind = (ind + 1) Mod 2

        Next


        Xw = Xw0 : Yw = Ymax : Call WLDSCR()
        t0 = Xs : t1 = Ys
        Xw = Xw1 : Yw = Ymin : Call WLDSCR()
        g.DrawRectangle(Pens.Black, t0, t1, Xs - t0, Ys - t1)


    End Sub

    ''' <summary>
    ''' Draws the middle panel directly under the candle panel: the top of the new panel is the old
    ''' Ys0, and the bottom is 90 pixels (Yunt * Zrat) lower.
    ''' </summary>
    Private Sub GRAPMDI()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        Xw0 = Kst - 1
        Xw1 = Ken + 1

        Yw0 = Zmin
        Yw1 = Zmax

        Ys1 = Ys0 'Carried Over

        Ys0 = Ys1 + Yunt * Zrat

        Call WSCOEF()

        For Yw = (Zmin + Zntv) To Zmax Step Zntv

            Xw = Kst - 1
            Call WLDSCR()
            t0 = Xs : t1 = Ys

            Xw = Ken + 1
            Call WLDSCR()

            g.DrawLine(Pens.White, Xs, Ys, t0, t1)
            t = Int(Str(Yw).Length)

            g.DrawString(Yw, FntR09, Brushes.Black, _
                             t0 - t * 7, t1 - 10)


        Next

        ind = 0

        ' Before the first valid (not -9999) value, nothing is drawn; that value gets a dot, and
        ' from then on each later value is joined to the one before it.
        For Xw = Kst To Ken

            If ind = 0 Then
                If Pdi(Xw) <> -9999.0! Then
                    Yw = Pdi(Xw) : Call WLDSCR()
                    g.DrawEllipse(myBlk, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = Pdi(Xw) : Call WLDSCR()
                g.DrawLine(myBlu, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys


            End If

        Next


        ind = 0

        For Xw = Kst To Ken

            If ind = 0 Then
                If Mdi(Xw) <> -9999.0! Then
                    Yw = Mdi(Xw) : Call WLDSCR()
                    g.DrawEllipse(myRed, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = Mdi(Xw) : Call WLDSCR()
                g.DrawLine(Pens.Red, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys


            End If

        Next

        Xw = Xw0 : Yw = Zmax : Call WLDSCR()
        t0 = Xs : t1 = Ys
        Xw = Xw1 : Yw = Zmin : Call WLDSCR()
        g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)

    End Sub

    ''' <summary>
    ''' Draws the bottom panel the same way, starting where GRAPMDI left Ys0, with Adx in blue and
    ''' Adxr in red.
    ''' </summary>
    Private Sub GRAADXR()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        Xw0 = Kst - 1
        Xw1 = Ken + 1

        Yw0 = Wmin
        Yw1 = Wmax

        Ys1 = Ys0 'Carried Over

        Ys0 = Ys1 + Yunt * Wrat

        Call WSCOEF()

        For Yw = (Wmin + Wntv) To Wmax Step Wntv

            Xw = Kst - 1
            Call WLDSCR()
            t0 = Xs : t1 = Ys

            Xw = Ken + 1
            Call WLDSCR()

            g.DrawLine(Pens.White, Xs, Ys, t0, t1)
            t = Int(Str(Yw).Length)

            g.DrawString(Yw, FntR09, Brushes.Black, _
                             t0 - t * 7, t1 - 10)


        Next

        ind = 0

        For Xw = Kst To Ken

            If ind = 0 Then
                If Adx(Xw) <> -9999.0! Then
                    Yw = Adx(Xw) : Call WLDSCR()
                    g.DrawEllipse(myBlk, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = Adx(Xw) : Call WLDSCR()
                g.DrawLine(Pens.Blue, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys


            End If

        Next


        ind = 0

        For Xw = Kst To Ken

            If ind = 0 Then
                If Adxr(Xw) <> -9999.0! Then
                    Yw = Adxr(Xw) : Call WLDSCR()
                    g.DrawEllipse(Pens.Red, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                    ind = 1
                End If
            Else
                Yw = Adxr(Xw) : Call WLDSCR()
                g.DrawLine(Pens.Red, t0, t1, Xs, Ys)
                t0 = Xs : t1 = Ys


            End If

        Next

        Xw = Xw0 : Yw = Wmax : Call WLDSCR()
        t0 = Xs : t1 = Ys
        Xw = Xw1 : Yw = Wmin : Call WLDSCR()
        g.DrawRectangle(Pens.Black, t0, t1, Xs - t0, Ys - t1)

    End Sub


    ''' <summary>
    ''' Draws a short blue arrow below the point (x1, y1), with its head at the top pointing up
    ''' toward the point.
    ''' </summary>
    Public Sub AroKai(ByVal x1 As Integer, ByVal y1 As Integer)

        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        Dim pB_A As New System.Drawing.Pen(Color.Blue, 2)

        g.DrawLine(pB_A, x1, y1 + 5, x1, y1 + 15)
        g.DrawLine(pB_A, x1 - 1, y1 + 6, x1 - 5, y1 + 10)
        g.DrawLine(pB_A, x1, y1 + 6, x1 + 4, y1 + 10)


    End Sub

    ''' <summary>
    ''' The red version sits above the point and points down toward it.
    ''' </summary>
    Private Sub AroUri(ByVal x1 As Integer, ByVal y1 As Integer)

        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        Dim pB_A As New System.Drawing.Pen(Color.Red, 2)

        g.DrawLine(pB_A, x1, y1 - 5, x1, y1 - 15)
        g.DrawLine(pB_A, x1 - 1, y1 - 7, x1 - 5, y1 - 10)
        g.DrawLine(pB_A, x1, y1 - 7, x1 + 4, y1 - 10)


    End Sub
    'n = Xw
    Private Sub DISP_KAB()

        Dim dd As Single, mm As Single, yy As Single

        ' The bar shown in the boxes is the global n, and it must fall inside the visible window;
        ' the mouse handler can produce Kst - 1, and this check leaves the boxes unchanged in that
        ' case.
        If (0 < n) And (Kst <= n) And (n <= Ken) Then

            ' For Dt = 240315 this builds "2024/03/15": yy = 24, mm = 3 and dd = 15, with month
            ' and day padded to two digits.
            yy = Dt(n) \ 10000
            ss = FNNUM(2000 + yy)
            mm = (Dt(n) - 10000 * yy) \ 100
            ss = ss + "/" + Microsoft.VisualBasic.Right("0" & FNNUM(mm), 2)
            dd = Dt(n) - 10000 * yy - 100 * mm
            ss = ss + "/" + Microsoft.VisualBasic.Right("0" & FNNUM(dd), 2)

            TextBox1.Text = ss
            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)

            ' The first record has no previous close, so no change can be shown for it.
            If n = 1 Then
                TextBox7.Text = " ------"
            Else
                TextBox7.Text = En(n) - En(n - 1)
            End If


            If Pdi(n) = -9999.0! Then
                TextBox8.Text = " ------"
            Else
                TextBox8.Text = Format(Pdi(n), "####.#0")
            End If


            If Mdi(n) = -9999.0! Then
                TextBox9.Text = " ------"
            Else
                TextBox9.Text = Format(Mdi(n), "####.#0")
            End If


            If Adx(n) = -9999.0! Then
                TextBox10.Text = " ------"
            Else
                TextBox10.Text = Format(Adx(n), "####.#0")
            End If


            If Adxr(n) = -9999.0! Then
                TextBox11.Text = " ------"
            Else
                TextBox11.Text = Format(Adxr(n), "####.#0")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clears the form, then redraws the 150 bars that end at the new scroll position.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        '外部形式的には、枠だけ消す。なお、重さによってバグが発生する＝赤く印が残る
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        g.Clear(SystemColors.ActiveBorder)
        Ken = e.NewValue
        Kst = Ken - Ndsp + 1

        Call EachCalculation()
        Call DrawEachGraph()

        n = Ken
        Call DISP_KAB()
    End Sub

  
    ''' <summary>
    ''' Inside the vertical span of the plot, x maps to a slot: x = dx0 + dlt (the first bar's
    ''' position) gives Int(1) - 1 = 0, so n = Kst. Outside that span, or past either side, n snaps
    ''' to the first or last visible bar. This depends on dx0, dx1 and dlt set by the last redraw.
    ''' </summary>
    Private Sub DrwDirMov_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        x = e.X : y = e.Y

        If dy1 <= y And y <= dy0 Then

            If x > dx1 Then

                n = Ken

            ElseIf x < dx0 Then
                n = Kst

            Else
                n = Kst + Int((x - dx0) / dlt) - 1     'n : Kabdim.Ken0 < n < Kabdim.Ken

            End If
        Else
            If x < dx0 Then
                n = Kst
            Else

                n = Ken
            End If

        End If

        Call DISP_KAB()


    End Sub

    ''' <summary>
    ''' Str puts a leading space before non-negative numbers and a minus sign before negative ones;
    ''' dropping the first character and adding the sign back gives the bare digits, so Str(2024)
    ''' becomes "2024". The declared return type is Single, so with Option Strict Off the text is
    ''' turned back into a number on return.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single

        t0 = Mid(Str(T), 2)        't0 is Single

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

    End Function 'FNNUM

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '銘柄選択　(ｲﾝﾀﾗｸﾃｨﾌﾞ）
        Dim frmNew As New Meigara

        ' Moves the selection to the next entry and wraps past Nmei back to 1 before opening the
        ' selection form.
        Napp = Napp + 1 'こちらー１
        If Napp > Nmei Then Napp = 1
        Beep()
        frmNew.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End closes the whole application, not just this form.
        Beep()
        End
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Opens a new instance of the menu form each time; this form stays open.
        Dim frmNew As New mnuTechAnal
        frmNew.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '描画条件変更
        Dim frmNew As New SelDirMov
        frmNew.Show()
    End Sub
End Class
