''' <summary>
''' Draws a scrollable chart of up to 100 bricks, one per index from Rst to Ren, each a bar from
''' Low(i) up to Upp(i) coloured by jnd(i), and shows the fields of one index in the text boxes.
''' Load lays the controls out around a centred panel, sets Ren to Nren rounded up to a multiple of
''' 10 and calls MyGraph, which Paint also runs. MyGraph finds the value range of the window, picks
''' a grid step, draws the grid and the bricks, then shows the rightmost drawn index. The drawing
''' methods share the mapping fields Xs0, Xw0, Xtrn and the rest, so each one sets them and calls
''' WSCOEF before any WLDSCR. The scroll bar moves Ren, and the mouse picks the index under the
''' pointer for DISP_KAB.
''' </summary>
Public Class DrwRenkou

    Private Ylen As Integer
    Private Yunt As Integer

    Private Sub DrwRenkou_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form covers the whole primary screen, and every position below is measured from the
        ' centred panel PB1, not from the form edges.
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Text = "練行足描画画面" + TIT + "，足幅" + Str(Haba) + "円：足の本数" + Str(Nren) + "本"

        Beep()

        '----------  Picture Box Parameters

        PB1lft = (Me.Width - Z5wid) / 2
        ' PB1 is the Z5wid by Z5hgt panel centred on the form; the plot area PB2 is a fixed 732 by
        ' 450 inside it, shifted 45 right of and 50 above PB1's centre.
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt

        PB2wid = 732
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 45
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        '----------  Button Parameters

        Button1.Width = 180
        Button1.Height = 30

        Button2.Width = 180
        Button2.Height = 30

        Button3.Width = 180
        Button3.Height = 30

        Button4.Width = 180
        Button4.Height = 30

        ' The four buttons sit in one row 50 pixels above the bottom of the panel, 200 pixels
        ' apart.
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = PB1lft + 650

        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = PB1lft + 50

        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = PB1lft + 250

        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = PB1lft + 450

        '  TextBox.Items Size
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

        '  TextBox.Items Position
        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 180

        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 290

        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 380

        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 470

        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 562

        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 670

        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 790

        ' Second row of read-outs, 25 pixels below the first.
        TextBox8.Top = PB1top + 25
        TextBox8.Left = PB1lft + 290

        TextBox9.Top = PB1top + 25
        TextBox9.Left = PB1lft + 390

        TextBox10.Top = PB1top + 25
        TextBox10.Left = PB1lft + 490

        ' Label.Items Position

        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 150

        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 260

        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 350

        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 440

        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 530

        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 623

        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 735

        Label8.Top = PB1top + 30
        Label8.Left = PB1lft + 250

        Label9.Top = PB1top + 30
        Label9.Left = PB1lft + 350

        Label14.Top = PB1top + 30
        Label14.Left = PB1lft + 450

        Label10.Top = PB1top
        Label10.Left = PB1lft
        Label10.Text = Str(MeiLst.Cod) + " " + MeiLst.Mei

        Label11.Top = PB1top + 160
        Label11.Left = PB1lft + 15
        Label11.Text = "株"

        Label12.Top = PB1top + 360
        Label12.Left = PB1lft + 15
        Label12.Text = "価"

        Label13.Top = PB2top + PB2hgt + 25
        Label13.Left = PB2lft + 315
        Label13.Text = "足　　番　　号"

        ' --------------

        InitializeMyScrollBar()

        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = 755
        HScrollBar1.Top = PB1top + 540

        ' --------------
        ndsp = 100
        ' Nren is rounded up to a multiple of 10, so the window ends on a grid line: Nren = 237
        ' gives Ren = 240 and Rst = 141, a window of 100 indices.
        Ren = ((Nren - 1) \ 10 + 1) * 10
        Rst = Ren - ndsp + 1

        ' With fewer than 100 indices the window stays at 1 to 100, and the indices past Nren are
        ' left empty.
        If Ren < ndsp Then Ren = ndsp : Rst = 1

        ' With Ren = 240 the maximum is 320, so the highest value a user can scroll to is 320 - 50
        ' + 1 = 271, which is Ren + 31; the scroll handler subtracts the 31 again.
        HScrollBar1.Maximum = Ren + 80
        HScrollBar1.Minimum = ndsp

        HScrollBar1.LargeChange = 50
        HScrollBar1.SmallChange = 10
        ' Starting at Ren + 31 puts the thumb at the right end, showing the last window.
        HScrollBar1.Value = Ren + 31

        ' ---------------

        MyGraph()

    End Sub

    Private Sub InitializeMyScrollBar()

        Dim pb As New HScrollBar
        pb.Dock = DockStyle.Bottom
        Me.Controls.Add(pb)

    End Sub

    ' --------------

    Sub MyGraph() Handles MyBase.Paint

        Ylen = 400

        If Ken > ndsp Then Kst = Ken - ndsp + 1

        ' The order matters: MnxRen sets Min and Max, SCALE4 rounds them to whole grid steps, and
        ' the copies in Ymin and Ymax are what the axis and brick methods map with.
        MnxRen()

        SCALE4()
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp

        GraWhole()

        XaxSec()

        YaxSec()

        DrwRen()

        ' Shows the rightmost index actually drawn, which is Nren when Ren has been rounded past
        ' it.
        If Ren > Nren Then n = Nren Else n = Ren
        i = Tno(n)
        t = Dt(i)
        DISP_KAB()


    End Sub

    Sub GraWhole()

        ' Ax1 and Ay0 are a width and a height, not far corners, and the box is inset 20 pixels at
        ' the top; Ys0 is later formed as Ay0 + Ay1 to get the bottom edge.
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay0 = PB2hgt - 20
        Ay1 = PB2top + 20

        Alft = Ax0
        Awid = Ax1
        Atop = Ay1
        Ahgt = Ay0

    End Sub

    Sub XaxSec()

        Dim g As Graphics = Me.CreateGraphics

        ' Ren is a multiple of 10, so this gives the same Rst as Ren - 99, which is 141 for Ren =
        ' 240.
        If Ren > ndsp Then
            Rst = ((Ren - ndsp + 1) \ 10) * 10 + 1
        Else
            Rst = 1
        End If

        ' The world X span runs from Kst = Rst - 1 to Ken + 1, leaving one empty slot at each end;
        ' DrwRen uses the same span, so bricks land on these grid lines.
        Kst = Rst - 1
        Ken = Rst + ndsp - 1

        Xs0 = Alft
        Xs1 = Alft + Awid
        Xw0 = Kst
        Xw1 = Ken + 1
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax

        WSCOEF()

        dx0 = Xs0
        dx1 = Xs1
        dy1 = Ay1
        dy0 = Ay0 + Ay1

        ' The slot width, 732 / 101 or about 7.25 pixels, is kept for the mouse handler to turn a
        ' pointer position back into an index.
        dlt = Awid / (ndsp + 1)

        For i = Kst To Ken Step 10

            Xw = i
            Yw = Ymin
            WLDSCR()
            t0 = Xs
            t1 = Ys

            Yw = Ymax
            WLDSCR()

            g.DrawLine(myWht, Xs, Ys, t0, t1)

            ' The label is moved left by 3 pixels per character so that it sits roughly centred
            ' under its line.
            t = Int(Len(Str(i + 1)))
            g.DrawString(i, FntR09, BrBlk, t0 - 3 * t, t1 + 5)

            ' Nine dashed lines mark the indices between two solid lines, skipped after the last
            ' solid line.
            If i < Ken Then
                myYel.DashStyle = Drawing.Drawing2D.DashStyle.Dash

                For j = 1 To 9
                    Xw = i + j
                    Yw = Ymin
                    WLDSCR()
                    t0 = Xs
                    t1 = Ys

                    Yw = Ymax
                    WLDSCR()

                    g.DrawLine(myYel, Xs, Ys, t0, t1)
                Next j

            End If

        Next i

    End Sub

    Sub YaxSec()

        Dim g As Graphics = Me.CreateGraphics

        Xs0 = Alft
        Xs1 = Alft + Awid
        Xw0 = Alft
        Xw1 = Alft + Awid
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax

        WSCOEF()

        ' SCALE4 made Ymin and Ymax multiples of Yntv, so the lines run from the bottom edge to
        ' the top edge, each labelled with its value to its left.
        For u = Ymin To Ymax Step Yntv

            Xw = Alft
            Yw = u
            WLDSCR()
            t0 = Xs
            t1 = Ys

            Xw = Alft + Awid
            WLDSCR()

            g.DrawLine(myWht, Xs, Ys, t0, t1)

            t = Int(Len(Str(Yw)))
            g.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 8)

        Next u

        ' The frame is drawn last so that it lies over the ends of the grid lines.
        g.DrawRectangle(myBlk, Ax0, Ay1, Ax1, Ay0)

    End Sub

    Private Sub DrwRen()

        Dim g As Graphics = Me.CreateGraphics

        ' Indices past Nren have no data, so the loop stops at Nren even when Ren is larger.
        Kst = Rst
        Ken = Ren
        If Ken > Nren Then Ken = Nren

        Xs0 = Ax0
        Xs1 = Ax0 + Ax1
        Xw0 = Rst - 1
        Xw1 = Ren + 1
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax

        WSCOEF()

        For i = Kst To Ken

            Xw = i
            Yw = Upp(i)
            WLDSCR()

            ' Each brick is 7 pixels wide, centred on its index line by starting 3 pixels to the
            ' left.
            x1 = CInt(Xs - 3)
            y1 = CInt(Ys)

            Yw = Low(i)
            WLDSCR()

            x2 = 7
            ' Low maps lower on the screen than Upp, so the height from the Upp point down to the
            ' Low point is positive.
            y2 = CInt(Ys - y1)

            ' Indices where jnd is 0 are filled red, and all others are filled blue.
            If jnd(i) = 0 Then
                g.FillRectangle(BrRed, x1, y1, x2, y2)
            Else
                g.FillRectangle(BrBlu, x1, y1, x2, y2)
            End If

        Next i

    End Sub

    Private Sub MnxRen()

        Ken = Nren
        Kst = Nren - ndsp
        If Kst <= 0 Then Kst = 1

        Min = 1000000000.0
        Max = -Min

        ' Only the visible indices are scanned, so the scale fits the current window and changes
        ' as the user scrolls.
        Dim m As Integer = Ren
        If m > Nren Then m = Nren

        For i = Rst To m
            If Min > Low(i) Then Min = Low(i)
            If Max < Upp(i) Then Max = Upp(i)
        Next i

        ' Equal extremes would give a zero Y span, which WSCOEF cannot divide by, and with no
        ' brick at all Min stays above Max; 0 to 100 keeps the scale usable.
        If Min >= Max Then Min = 0 : Max = 100

    End Sub

    Sub SCALE4()

        ' Picks a step of 1, 2 or 5 times a power of ten near a twentieth of the range, and labels
        ' every fifth step. A range of 900 gives m = 45 and TIC = 10, then m = 4 after rounding,
        ' so TIC = 20 and Ntv = 100. The range must be above 0 so m is positive for the
        ' logarithm.
        Dim m As Single = (Max - Min) / 20
        TIC = 10 ^ Int(Math.Log(m) / Math.Log(10))

        m = CInt(m / TIC)

        If m >= 5 Then
            TIC = 5 * TIC
        ElseIf m >= 2 Then
            TIC = 2 * TIC
        End If

        Ntv = 5 * TIC
        Fxp = 0

        ' Fxp counts the decimal places Ntv needs; Ntv = 0.25 stops at Fxp = 2, and a whole Ntv
        ' leaves it at 0.
        Do Until Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) < 0.0001
            Fxp = Fxp + 1
        Loop

        '------------changed scale


        Min = Ntv * Int(Min / Ntv)
        ' The line above floors Min to a multiple of Ntv and this one raises Max to one: with Ntv
        ' = 100, Min 1234 becomes 1200 and Max 2087 becomes 2100.
        Max = Ntv * Int(Max / Ntv + 0.9999)
        m = CInt((Max - Min) / Haba)

    End Sub

    Sub WSCOEF()

        ' Scale factors for a linear map from world to screen: with Yw from 1000 to 2000 and Ys
        ' from 500 down to 70, Ytrn is -0.43, so a value of 1500 lands at 285.
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If Yw1 = Yw0 Then Stop

        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)


    End Sub

    Sub WLDSCR()

        ' The world point is offset from the world origin, scaled, and added to the screen origin;
        ' the results go into Xs and Ys for the caller to read.
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)


    End Sub

    ' ---------------

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As Graphics = Me.CreateGraphics
        ' Drawing goes straight to the form, so the old picture is wiped first or the new bricks
        ' would be painted over it.
        g.Clear(System.Drawing.SystemColors.ActiveBorder)
        ' The highest value the scroll bar can reach is Maximum - LargeChange + 1, which is the
        ' Ren set in Load plus 31, so subtracting 31 maps the right end back to that last window.
        ' Ren is taken down to a multiple of 10, so Rst is the 10k + 1 that XaxSec draws from.
        Ren = 10 * ((e.NewValue - 31) \ 10)
        Rst = Ren - ndsp + 1
        If Ren < ndsp Then Ren = ndsp : Rst = 1
        MyGraph()
        ' After a scroll, the read-outs show the brick at the right edge of the new window.
        n = Ren
        DISP_KAB()
    End Sub

    Private Sub DrwRenkou_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        x = e.X
        y = e.Y

        ' Inside the plot the index is worked out from the slot width; the inner tests against the
        ' edges only matter for points on the border itself.
        If x >= dx0 And x <= dx1 And y >= dy1 And y <= dy0 Then
            If x > dx1 Then
                n = Ren
            ElseIf x < dx0 Then
                n = Rst
            Else
                ' With dlt near 7.25, a pointer 30 pixels in gives Int(4.1) = 4 and n = Rst + 3;
                ' the first slot gives Rst - 1, which DISP_KAB ignores.
                n = Rst + Int((x - dx0) / dlt) - 1
            End If

        Else
            ' Left of the plot shows the first index of the window; right, above or below shows
            ' the last.
            If x < dx0 Then n = Rst Else n = Ren

        End If

        DISP_KAB()

    End Sub

    ' ---------------

    Function FNNUM(ByVal T) As Single

        ' Str puts a space before a non-negative number and a minus sign before a negative one, so
        ' Mid drops that first character and the sign is put back by hand.
        t0 = Mid(Str(T), 2)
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

    ' -----------

    Private Sub DISP_KAB()

        Dim dd As Single, mm As Single, yy As Single

        ' Indices outside the current window, or below 1, leave the read-outs as they were.
        If n > 0 And Rst <= n And n <= Ren Then


            i = jnd(n)
            j = Tno(n)
            t = Dt(Tno(n))
            ' Dt holds a six-digit yymmdd number: integer division by 10000 gives the year, the
            ' remainder over 100 gives the month, and what is left gives the day, each padded to
            ' two digits.
            yy = Dt(Tno(n)) \ 10000

            ss = FNNUM(2000 + yy)
            mm = (Dt(Tno(n)) - 10000 * yy) \ 100
            ss = ss + "/" + Strings.Right("0" & FNNUM(mm), 2)
            dd = Dt(Tno(n)) - (10000 * yy) - (100 * mm)
            ss = ss + "/" + Strings.Right("0" & FNNUM(dd), 2)

            ' Indices past Nren in a rounded-up window have no row, so dashes are shown and only
            ' the count is filled in.
            If n > Nren Then
                TextBox1.Text = " ---------"
                TextBox2.Text = " ------"
                TextBox3.Text = " ------"
                TextBox4.Text = " ------"
                TextBox5.Text = " ------"
                TextBox6.Text = " ------"
                TextBox7.Text = Nren
                TextBox8.Text = " ------"
                TextBox9.Text = " ------"
                TextBox10.Text = " ------"
            Else
                TextBox1.Text = ss
                TextBox2.Text = st(Tno(n))
                TextBox3.Text = Hi(Tno(n))
                TextBox4.Text = Lo(Tno(n))
                TextBox5.Text = En(Tno(n))
                TextBox6.Text = Dk(Tno(n))
                TextBox7.Text = Nren
                TextBox8.Text = n
                TextBox9.Text = Low(n)
                TextBox10.Text = Upp(n)
            End If

        End If

    End Sub

    ' -----------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Steps to the next entry in MeiLst, wrapping to 1 after Nmei, before opening the Meigara
        ' form.
        MeiLst.Napp = MeiLst.Napp + 1

        If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1

        Dim frm As New Meigara
        frm.Show()


    End Sub

    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim frm As New mnuTechAnal
        frm.Show()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim frm As New SelRenkou
        frm.Show()

    End Sub

End Class
