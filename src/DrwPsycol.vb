' Draws a full-screen chart of one window of 150 consecutive entries ending at Ken: candlesticks
' on a price grid above, and the Psy line on a 0–100 grid below. MyGraph runs on load, on every
' Paint and after each scroll. It finds the window's low and high, rounds them to a grid with
' SCALE4, then calls GraWhole, XaxSec, GraRosoku and GraPsyc in that order. Each drawing routine
' sets shared world and screen bounds and calls WSCOEF before converting points with WLDSCR,
' because every panel reuses the same Xtrn/Ytrn fields. The scroll bar moves Ken, and mouse moves
' pick an index n whose values DISP_KAB shows in the text boxes.
Imports System.Drawing.Drawing2D
Public Class DrwPsycol
    Dim Ylen As Integer

    Private Sub DrwPsycol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()

        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Text = TIT
        Beep()

        ' Centers a Z5wid by Z5hgt area on the screen; all other controls are placed relative to
        ' PB1lft/PB1top.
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


        ' The four 180-wide buttons sit at Xcnt-390, -190, +10 and +210, which leaves 20 px gaps
        ' in a 780 px row centered on Xcnt.
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10



        PB2wid = 755
        ' The 755 by 450 plot area is centered in the outer area, then moved 55 px right and 50 px
        ' up to make room for the axis labels and the button row.
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        'デスプレイ部座標
        TextBox1.Width = 65 : TextBox1.Height = 10
        TextBox2.Width = 45 : TextBox2.Height = 10
        TextBox3.Width = 45 : TextBox3.Height = 10
        TextBox4.Width = 45 : TextBox4.Height = 10
        TextBox5.Width = 45 : TextBox5.Height = 10
        TextBox6.Width = 50 : TextBox6.Height = 10
        TextBox7.Width = 45 : TextBox7.Height = 10

        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 180
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 290
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 380
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 470
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 565
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 670
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 770

        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 150
        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 260
        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 350
        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 440
        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 525
        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 620
        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 730

        Label10.Top = PB1top
        Label10.Left = PB1lft
        Label10.Text = Str(Cod) + " " + Mei

        Label11.Top = PB1top + 520
        Label11.Left = PB1lft + 420
        Label11.Text = "立　会　年　月　日"

        Label12.Top = PB1top + 140
        Label12.Left = PB1lft + 30
        Label12.Text = "株"

        Label13.Top = PB1top + 280
        Label13.Left = PB1lft + 30
        Label13.Text = "価"

        Label14.Top = PB1top + 405
        Label14.Left = PB1lft + 30
        Label14.Text = "サ"

        Label15.Top = PB1top + 430
        Label15.Left = PB1lft + 30
        Label15.Text = "イ"
        Label16.Top = PB1top + 455
        Label16.Left = PB1lft + 30
        Label16.Text = "コ"

        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540


        Ylen = 450

        Ndsp = 150
        ' The window starts at the newest entry, so with Nkab 400 it covers Kst 251 to Ken 400.
        Ken = Nkab : Kst = Ken - Ndsp + 1

        ' Minimum Ndsp keeps Kst at 1 or above. With LargeChange 10, the highest value a user can
        ' scroll to is Maximum-LargeChange+1, which is Nkab.
        HScrollBar1.Maximum = Nkab + 9
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = Nkab

        MyGraph()
    End Sub
    Public Sub MyGraph() Handles MyBase.Paint
        Ylen = 450

        ' Ylen is split into 5 units of 90 px: the price panel gets 4 units (360 px) and the Psy
        ' panel gets 1 unit (90 px).
        Yrat = 4
        Zrat = 1
        Trat = Yrat + Zrat
        Yunt = Ylen / Trat

        '面の描画
        MNXKAB()
        SCALE4()

        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp

        Zmin = 0
        Zmax = 100
        Zntv = 25
        Zfxp = 0

        GraWhole()
        XaxSec()
        GraRosoku()
        GraPsyc()

        n = Ken
        DISP_KAB()
    End Sub
    Private Sub MNXKAB()
        ' The sentinels make the first Lo and Hi in the window replace them, whatever their size.
        Min = 1000000000 : Max = -Min
        For i = Kst To Ken
            If Min > Lo(i) Then Min = Lo(i)
            If Max < Hi(i) Then Max = Hi(i)
        Next i

    End Sub
    'グラフ全体領域設定
    Public Sub GraWhole()
        Ax0 = PB2lft : Ax1 = PB2wid
        Ay0 = PB2top + PB2hgt : Ay1 = PB2top
        Alft = Ax0 : Awid = Ax1 : Atop = Ay1 : Ahgt = Ay0
    End Sub
    Public Sub XaxSec()
        Dim myGrD As System.Drawing.Graphics = Me.CreateGraphics()

        Xs0 = Alft : Xs1 = Alft + Awid
        ' The X world range is padded by one slot on each side so the first and last candles do
        ' not touch the frame.
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Ys1 = Atop
        Yw0 = Ys0 : Yw1 = Ys1
        Call WSCOEF()

        Dx = 5 : Dy = Ys0 - Ys1

        dx0 = Xs0 : dx1 = Xs1
        dy1 = Atop : dy0 = Ahgt

        Yr0 = -1 : Mo0 = 0
        ' Dt is read as YYMMDD; for example 230517 gives Yr 23 and Mo 5. A vertical line and month
        ' label mark each entry whose month differs from the previous one. Mo0 starts at 0, so the
        ' first entry is always marked, and the year is printed as 2000+Yr when it changes.
        For Xw = Kst To Ken
            Yr = Int(Dt(Xw) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)

            If Mo0 <> Mo Then
                Mo0 = Mo

                Yw = Ay0 : Call WLDSCR()
                t0 = Xs : t1 = Ys
                Yw = Ay1 : Call WLDSCR()

                myGrD.DrawLine(myWht, Xs, Ys, t0, t1)

                myGrD.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)


                If Yr0 <> Yr Then
                    Yr0 = Yr
                    myGrD.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
                End If

            End If
        Next Xw
    End Sub

    Public Sub GraRosoku()
        Dim Yo, Yc, Yh, Yl As Single
        Dim ex As Exception
        Dim myGrD As System.Drawing.Graphics = Me.CreateGraphics()

        ' Dy is 360 px, so the price panel runs from Atop down to Atop+360.
        Dy = Yunt * Yrat

        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Ymin : Yw1 = Ymax
        Ys0 = Atop + Dy : Ys1 = Atop

        Call WSCOEF()

        ' Labels move 7 px left for each character of Str(Yw). Str includes a leading space for
        ' positive values, so a 4-digit price moves 35 px.
        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0 : Call WLDSCR()
            t0 = Xs : t1 = Ys

            Xw = Xw1 : Call WLDSCR()
            myGrD.DrawLine(myWht, Xs, Ys, t0, t1)

            u = Str(Yw).Length

            t = Int(Str(Yw).Length)
            myGrD.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)

        Next Yw

        For Xw = Kst To Ken
            t = Dt(Xw)

            Yw = St(Xw) : Call WLDSCR()
            Yo = Ys

            Yw = En(Xw) : Call WLDSCR()
            Yc = Ys

            Yw = Hi(Xw) : Call WLDSCR()
            Yh = Ys

            Yw = Lo(Xw) : Call WLDSCR()
            Yl = Ys

            ' Because of the inverted Y axis, Yo < Yc means the close is below the open. Falling
            ' days are blue, rising days red, and unchanged days get a dark cyan cross.
            If Yo < Yc Then
                myGrD.FillRectangle(Brushes.Blue, Xs - 1, Yo, 3, (Yc - Yo))
                myGrD.DrawLine(Pens.Blue, Xs, Yl, Xs, Yh)
            ElseIf Yo > Yc Then
                myGrD.FillRectangle(Brushes.Red, Xs - 1, Yc, 3, (Yo - Yc))
                myGrD.DrawLine(Pens.Red, Xs, Yl, Xs, Yh)
            Else
                ' If a flat-day mark fails to draw, the remaining candles in the window are
                ' skipped.
                Try
                    myGrD.DrawLine(Pens.DarkCyan, Xs - 1, Yo, Xs + 1, Yo)
                    myGrD.DrawLine(Pens.DarkCyan, Xs, Yl, Xs, Yh)
                Catch ex
                    Exit For
                End Try

            End If

        Next Xw
        ' dlt is the on-screen width of one slot, which MouseMove uses. With 755 px and Ndsp 150,
        ' dlt is 755/151, or 5.
        dlt = (dx1 - dx0) / (Ndsp + 1)

        Xw = Kst - 1
        Yw = Ymax : Call WLDSCR()
        t0 = Xs : t1 = Ys
        Xw = Ken + 1
        Yw = Ymin : Call WLDSCR()
        myGrD.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)

    End Sub

    Public Sub GraPsyc()
        Dim mypen As Pen
        Dim myGrD As System.Drawing.Graphics = Me.CreateGraphics()
        mypen = New Pen(Color.Green)
        mypen.DashStyle = DashStyle.Dash


        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Zmin : Yw1 = Zmax
        ' The Psy panel takes the last Yunt (90 px) of Ylen, below the price panel, so 0 maps to
        ' Atop+450 and 100 maps to Atop+360.
        Ys0 = Atop + Ylen : Ys1 = Ys0 - Yunt

        Call WSCOEF()

        For Yw = Zmin To Zmax Step Zntv
            Xw = Kst - 1 : Call WLDSCR()
            t0 = Xs : t1 = Ys

            Xw = Ken + 1 : Call WLDSCR()

            ' The 25 and 75 levels are drawn as dashed green lines; 0, 50 and 100 are drawn with
            ' the white grid pen.
            If Yw = 25 Or Yw = 75 Then
                myGrD.DrawLine(mypen, Xs, Ys, t0, t1)
            Else
                myGrD.DrawLine(myWht, Xs, Ys, t0, t1)
            End If

            t = Int(Str(Yw).Length)
            myGrD.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next Yw

        ind = 0
        ' -9999 marks an entry with no Psy value. The first valid entry is drawn as a dot, and
        ' each later valid entry is joined to the previous valid one, so gaps are bridged by a
        ' straight line.
        For Xw = Kst To Ken
            If Psy(Xw) <> -9999 Then
                If ind = 0 Then
                    ind = 1
                    Yw = Psy(Xw) : Call WLDSCR()
                    myGrD.DrawEllipse(myGrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                Else
                    Yw = Psy(Xw) : Call WLDSCR()
                    myGrD.DrawLine(Pens.Green, t0, t1, Xs, Ys)
                    t0 = Xs : t1 = Ys
                End If
            End If

        Next Xw
        Xw = Kst - 1
        Yw = Zmax : Call WLDSCR()
        t0 = Xs : t1 = Ys
        Xw = Ken + 1
        Yw = Zmin : Call WLDSCR()
        myGrD.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub

    Public Sub WSCOEF()
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        ' A flat world range would divide by zero, so execution stops here before Ytrn is
        ' computed.
        If Yw1 = Yw0 Then Stop
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub

    ''' <summary>
    ''' A linear map from world to screen. For example, with Xw0 250, Xw1 401, Xs0 100 and Xs1 855,
    ''' Xtrn is 5 and Xw 260 lands at 150.
    ''' </summary>
    Public Sub WLDSCR()
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub
    ''' <summary>
    ''' Picks a round grid step. The tick is 1, 2 or 5 times a power of ten near one twentieth of
    ''' the price range, and Ntv is five ticks. Example: Min 980, Max 1430 gives Z 22.5, TIC 10,
    ''' then 20, so Ntv is 100 and the axis runs 900 to 1500. The range must be above 0 for Z to be
    ''' positive before the logarithm.
    ''' </summary>
    Public Sub SCALE4()
        Dim Z As Single

        Z = (Max - Min) / 20
        TIC = 10 ^ Int(Math.Log(Z) / Math.Log(10))

        Z = CInt(Z / TIC)

        If Z >= 5 Then
            TIC = 5 * TIC
        ElseIf Z >= 2 Then
            TIC = 2 * TIC
        End If

        Ntv = 5 * TIC : Fxp = 0
        ' Fxp counts the decimals needed to show Ntv exactly. For Ntv 0.5 the loop fails at Fxp 0
        ' and stops at Fxp 1; whole-number steps give 0.
        Do Until Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) < 0.0001
            Fxp = Fxp + 1
        Loop

        ' Min is rounded down and Max up to multiples of Ntv. The 0.9999 leaves a Max that is
        ' already a multiple unchanged, so 1500 stays 1500.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
    End Sub
    Private Sub DISP_KAB()
        Dim mo, da, yr As Single

        ' Nothing is shown unless n lies inside the current window. The date is rebuilt from
        ' YYMMDD as 20YY/MM/DD, with month and day padded to two digits.
        If n > 0 And Kst <= n And n <= Ken Then
            yr = Dt(n) \ 10000
            ss = FNNUM(2000 + yr)
            mo = (Dt(n) - 10000 * yr) \ 100
            ss = ss + "/" + Microsoft.VisualBasic.Right("0" & FNNUM(mo), 2)
            da = Dt(n) - 10000 * yr - 100 * mo
            ss = ss + "/" + Microsoft.VisualBasic.Right("0" & FNNUM(da), 2)

            TextBox1.Text = ss
            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)

            TextBox7.Text = Format(Psy(n), "######.0")
        End If

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim myGrD As System.Drawing.Graphics = Me.CreateGraphics()

        ' The form is cleared first, because the drawing routines draw over what is already on
        ' screen.
        myGrD.Clear(SystemColors.ActiveBorder)

        ' The new scroll value becomes the window's last index, and the window keeps its width of
        ' Ndsp entries.
        Ken = e.NewValue : Kst = Ken - Ndsp + 1

        MyGraph()

        n = Ken
        DISP_KAB()

    End Sub

    Private Sub DrwPsycol_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        x = e.X : y = e.Y

        ' Inside the plot's vertical band, x is mapped to a slot. For example, with dlt 5 and x at
        ' dx0+12, Int(2.4) is 2, so n is Kst+1. Above or below the band, only the side of dx0
        ' matters.
        If dy1 <= y And y <= dy0 Then
            If x > dx1 Then
                n = Ken
            ElseIf x < dx0 Then
                n = Kst
            Else
                n = Kst + Int((x - dx0) / dlt) - 1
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
    Public Function FNNUM(ByVal T) As Single
        ' Mid drops the first character Str produces, the space or minus sign, and the branches
        ' add the sign back.
        t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then
                Return "-0." + t0
            Else
                Return "0." + t0
            End If
        Else
            If T < 0 Then
                Return "-" + t0
            Else
                Return t0
            End If


        End If

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Frm As New Meigara

        ' Napp steps through 1 to Nmei and wraps back to 1 before the Meigara form opens.
        Napp = Napp + 1
        If Napp > Nmei Then Napp = 1
        Frm.Show()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End ends the whole application at once, not just this form.
        Beep() : End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim Frm As New mnuTechAnal

        Frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim Frm As New SelPsycol

        Frm.Show()
    End Sub
End Class
