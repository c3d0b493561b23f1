' Draws a full-screen chart of one issue's daily candlesticks above an on-balance-volume line for
' a sliding window of 150 days, and shows one day's figures in the top text boxes. MyGraph runs
' the steps in a fixed order. Each range routine fills the shared Min and Max, and SCALE4 rounds
' them into a grid. Every drawing step sets world and screen bounds, calls WSCOEF once, then maps
' each point through WLDSCR. The scroll bar changes Ken and Kst and redraws, and the mouse changes
' n and redisplays one day.
Option Explicit On 

Public Class DrwOnBalVol
    ''' <summary>
    ''' Pixel height shared by both panes. The price pane takes two thirds and the OBV pane one
    ''' third.
    ''' </summary>
    Private Ylen As Integer

    Private Sub DrwOnBalVol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Text = TIT

        Beep()

        ' Centres the Z5wid by Z5hgt drawing area on the screen. Every button, box and label below
        ' sits at a fixed offset from its corner or from the screen centre Xcnt.
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt
        Xcnt = Me.Width \ 2

        Me.Button1.Width = 180 : Me.Button1.Height = 30
        Me.Button2.Width = 180 : Me.Button2.Height = 30
        Me.Button3.Width = 180 : Me.Button3.Height = 30
        Me.Button4.Width = 180 : Me.Button4.Height = 30
        Me.Button1.Top = PB1top + PB1hgt - 50
        Me.Button1.Left = Xcnt + 210
        Me.Button2.Top = PB1top + PB1hgt - 50
        Me.Button2.Left = Xcnt - 390
        Me.Button3.Top = PB1top + PB1hgt - 50
        Me.Button3.Left = Xcnt - 190
        Me.Button4.Top = PB1top + PB1hgt - 50
        Me.Button4.Left = Xcnt + 10

        ' The inner plot is 755 by 450. It is centred in the drawing area, then shifted 55 right
        ' and 50 up to leave room for value labels on the left and dates below.
        PB2wid = 755
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        Me.TextBox1.Width = 70 : Me.TextBox1.Height = 10
        Me.TextBox2.Width = 50 : Me.TextBox2.Height = 10
        Me.TextBox3.Width = 50 : Me.TextBox3.Height = 10
        Me.TextBox4.Width = 50 : Me.TextBox4.Height = 10
        Me.TextBox5.Width = 50 : Me.TextBox5.Height = 10
        Me.TextBox6.Width = 50 : Me.TextBox6.Height = 10
        Me.TextBox7.Width = 50 : Me.TextBox7.Height = 10
        Me.TextBox8.Width = 65 : Me.TextBox8.Height = 10
        Me.TextBox1.Top = PB1top : Me.TextBox1.Left = PB1lft + 175
        Me.TextBox2.Top = PB1top : Me.TextBox2.Left = PB1lft + 276
        Me.TextBox3.Top = PB1top : Me.TextBox3.Left = PB1lft + 355
        Me.TextBox4.Top = PB1top : Me.TextBox4.Left = PB1lft + 434
        Me.TextBox5.Top = PB1top : Me.TextBox5.Left = PB1lft + 514
        Me.TextBox6.Top = PB1top : Me.TextBox6.Left = PB1lft + 605
        Me.TextBox7.Top = PB1top : Me.TextBox7.Left = PB1lft + 723
        Me.TextBox8.Top = PB1top : Me.TextBox8.Left = PB1lft + 802

        Me.Label1.Top = PB1top + 5 : Me.Label1.Left = PB1lft + 145
        Me.Label2.Top = PB1top + 5 : Me.Label2.Left = PB1lft + 248
        Me.Label3.Top = PB1top + 5 : Me.Label3.Left = PB1lft + 327
        Me.Label4.Top = PB1top + 5 : Me.Label4.Left = PB1lft + 406
        Me.Label5.Top = PB1top + 5 : Me.Label5.Left = PB1lft + 485
        Me.Label6.Top = PB1top + 5 : Me.Label6.Left = PB1lft + 565
        Me.Label7.Top = PB1top + 5 : Me.Label7.Left = PB1lft + 656
        Me.Label8.Top = PB1top + 5 : Me.Label8.Left = PB1lft + 773

        Me.Label10.Top = PB1top : Me.Label10.Left = PB1lft
        Me.Label10.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei

        Me.Label11.Top = PB1top + 520 : Me.Label11.Left = PB1lft + 420
        Me.Label11.Text = "立　会　年　月　日"

        Me.Label12.Top = PB1top + 140 : Me.Label12.Left = PB1lft + 30
        Me.Label12.Text = "株"
        Me.Label13.Top = PB1top + 280 : Me.Label13.Left = PB1lft + 30
        Me.Label13.Text = "価"
        Me.Label14.Top = PB1top + 365 : Me.Label14.Left = PB1lft + 30
        Me.Label14.Text = "Ｏ"
        Me.Label15.Top = PB1top + 405 : Me.Label15.Left = PB1lft + 30
        Me.Label15.Text = "Ｂ"
        Me.Label16.Top = PB1top + 445 : Me.Label16.Left = PB1lft + 30
        Me.Label16.Text = "Ｖ"

        HScrollBar1.Left = PB1lft + 85 : HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540

        ' Shows the last 150 days first. The highest value the scroll bar can reach is Maximum -
        ' LargeChange + 1, here Nkab + 9 - 10 + 1 = Nkab. Minimum Ndsp keeps Kst at 1 or more.
        Ylen = 450
        Ndsp = 150
        Ken = Nkab : Kst = Ken - Ndsp + 1
        Me.HScrollBar1.Maximum = Nkab + 9
        Me.HScrollBar1.Minimum = Ndsp
        Me.HScrollBar1.LargeChange = 10
        Me.HScrollBar1.SmallChange = 1
        Me.HScrollBar1.Value = Nkab
        MyGraph()
    End Sub

    ''' <summary>
    ''' Also runs on every Paint, because the chart is drawn straight onto the form with
    ''' CreateGraphics. Yunt is 450 / 3 = 150, so prices get 300 pixels and OBV gets 150. Ends by
    ''' showing the newest day of the window.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint
        Ylen = 450
        Yrat = 2 : Zrat = 1
        Trat = Yrat + Zrat
        Yunt = Ylen / Trat

        ' SCALE4 reads and rewrites the shared Min, Max, Ntv and Fxp, so each result must be
        ' copied out before the next range call overwrites it.
        MNXKAB() : SCALE4()
        Ymin = Min : Ymax = Max : Yntv = Ntv : Yfxp = Fxp

        MnxOBV() : SCALE4()
        Zmin = Min : Zmax = Max : Zntv = Ntv : Zfxp = Fxp

        ' GraWhole and XaxSec must run first. They set Atop, Ahgt and the screen X span Xs0..Xs1,
        ' which the later drawing steps reuse without resetting.
        GraWhole()
        XaxSec()

        GraRosoku()
        GraOBV()
        n = Ken
        DISP_KAB()
    End Sub
    ''' <summary>
    ''' Lowest low and highest high over Kst..Ken. The ±1e9 starting values mean the first day
    ''' always replaces them.
    ''' </summary>
    Private Sub MNXKAB()
        Min = 1000000000.0! : Max = -Min
        For i = Kst To Ken
            If Min > Lo(i) Then Min = Lo(i)
            If Max < Hi(i) Then Max = Hi(i)
        Next

    End Sub
    Private Sub MnxOBV()
        Min = 1000000000.0! : Max = -Min
        For i = Kst To Ken
            ' -9999 marks a day with no OBV value. It is left out of the range here and out of the
            ' line in GraOBV.
            If OBV(i) = -9999 Then GoTo L1
            If Min > OBV(i) Then Min = OBV(i)
            If Max < OBV(i) Then Max = OBV(i)
L1:
        Next

    End Sub
    Public Sub GraWhole()
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay0 = PB2top + PB2hgt
        Ay1 = PB2top

        ' Ahgt holds the bottom edge Ay0, not a height. The mouse test and the frame code use it
        ' as the lower bound.
        Alft = Ax0 : Awid = Ax1 : Atop = Ay1 : Ahgt = Ay0
    End Sub
    Public Sub XaxSec()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        Xs0 = Alft : Xs1 = Alft + Awid

        ' X runs from one day before Kst to one day after Ken, so 151 slots fill 755 pixels at 5
        ' per day. Setting Yw0 and Yw1 to the screen values makes the Y mapping the identity, so
        ' Ay0 and Ay1 come back as pixel rows.
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Ys1 = Atop : Yw0 = Ys0 : Yw1 = Ys1
        Call WSCOEF()

        Dx = 5 : Dy = Ys0 - Ys1

        dx0 = Xs0 : dx1 = Xs1
        dy1 = Atop : dy0 = Ahgt

        Yr0 = -1 : Mo0 = 0

        ' Dt holds the year above 10000 and the month in the next two digits. Mo0 starts at 0, so
        ' the first day of the window always gets a line. After that, a line and month label
        ' appear only where the month changes, and a year label appears only where the year
        ' changes.
        For Xw = Kst To Ken
            Yr = Int((Dt(Xw)) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)
            If Mo0 = Mo Then GoTo L1

            Mo0 = Mo

            Yw = Ay0 : Call WLDSCR() : t0 = Xs : t1 = Ys
            Yw = Ay1 : Call WLDSCR()

            g.DrawLine(myWht, Xs, Ys, t0, t1)
            g.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)

            If Yr0 = Yr Then GoTo L1

            Yr0 = Yr
            g.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
L1:
        Next

    End Sub
    Public Sub GraRosoku()
        Dim St1, En1, Hi1, Lo1 As Single

        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        ' The price pane spans 300 pixels down from Atop, with Ymin at its bottom and Ymax at its
        ' top.
        Dy = Yunt * Yrat
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Ymin : Yw1 = Ymax
        Ys0 = Atop + Dy : Ys1 = Atop
        Call WSCOEF()

        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0 : Call WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Xw1 : Call WLDSCR() : g.DrawLine(myWht, Xs, Ys, t0, t1)
            ' t is the label's character count. The label is right-aligned by moving it about 7
            ' pixels per character left of the axis.
            u = Str(Yw).Length : t = Int(Str(Yw).Length)

            g.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next

        For Xw = Kst To Ken
            t = Dt(Xw)
            Yw = St(Xw) : Call WLDSCR() : St1 = Ys
            Yw = En(Xw) : Call WLDSCR() : En1 = Ys
            Yw = Hi(Xw) : Call WLDSCR() : Hi1 = Ys
            Yw = Lo(Xw) : Call WLDSCR() : Lo1 = Ys

            ' Screen Y grows downward, so St1 < En1 means the close is below the open. Falling
            ' days are blue, rising days red, and unchanged days a short cross.
            If St1 < En1 Then
                g.FillRectangle(BrBlu, Xs - 1, St1, 3, En1 - St1)
                g.DrawLine(Pens.Blue, Xs, Hi1, Xs, Lo1)
            ElseIf St1 > En1 Then
                g.FillRectangle(BrRed, Xs - 1, En1, 3, St1 - En1)
                g.DrawLine(myRed, Xs, Hi1, Xs, Lo1)
            Else
                Try
                    g.DrawLine(Pens.DarkCyan, Xs - 1, St1, Xs + 1, St1)
                    g.DrawLine(Pens.DarkCyan, Xs, Hi1, Xs, Lo1)
                Catch ex As Exception
                    Exit For
                End Try

            End If

        Next


        ' Pixels per day for the mouse lookup: 755 / 151 = 5, the same as Xtrn.
        dlt = (dx1 - dx0) / (Ndsp + 1)

        ' Frames the pane with the same corners as the mapping, from Kst - 1 at Ymax to Ken + 1 at
        ' Ymin.
        Xw = Kst - 1 : Yw = Ymax
        Call WLDSCR() : t0 = Xs : t1 = Ys

        Xw = Ken + 1 : Yw = Ymin
        Call WLDSCR()

        g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)

    End Sub
    Public Sub GraOBV()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        Dim myDOT As New Pen(System.Drawing.Color.Green)

        myDOT.DashStyle = Drawing2D.DashStyle.Dash

        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Zmin : Yw1 = Zmax
        ' The OBV pane is the bottom 150 pixels, from Atop + 450 up to Atop + 300.
        Ys0 = Atop + Ylen : Ys1 = Ys0 - Yunt
        Call WSCOEF()

        For Yw = Zmin To Zmax Step Zntv
            Xw = Kst - 1 : Call WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Ken + 1 : Call WLDSCR()

            ' The zero line is dashed so the change of sign stands out.
            If Yw = 0 Then
                g.DrawLine(myDOT, Xs, Ys, t0, t1)
            Else
                g.DrawLine(myWht, Xs, Ys, t0, t1)
            End If
            FxdPnt(Yw, s, Int(Zfxp))
            ss = Strings.Left(s, 1)
            ' Rough label width: 9 pixels per character, or 8 if the label starts with a minus. A
            ' single character gets 14, so every label ends near the axis.
            If ss = "-" Then n = 8 Else n = 9
            If s.Length = 1 Then n = n + 5
            n = n * s.Length
            g.DrawString(s, FntR09, BrBlk, t0 - n, t1 - 10)

        Next
        ' ind records whether the first valid point has been drawn. Each later valid point is
        ' joined to the last one, so a -9999 gap is bridged by a straight segment.
        ind = 0
        For Xw = Kst To Ken
            If OBV(Xw) <> -9999 Then
                If ind = 0 Then
                    ind = 1
                    Yw = OBV(Xw) : Call WLDSCR()
                    g.DrawEllipse(myGrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                Else

                    Yw = OBV(Xw) : Call WLDSCR()

                    g.DrawLine(myGrn, t0, t1, Xs, Ys)
                    t0 = Xs : t1 = Ys
                End If
            End If
        Next

        Xw = Kst - 1 : Yw = Zmax
        Call WLDSCR() : t0 = Xs : t1 = Ys

        Xw = Ken + 1 : Yw = Zmin
        Call WLDSCR()

        g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub
    Public Sub WSCOEF()
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        ' Stops in the debugger when the vertical range is empty, since Ytrn would divide by zero.
        If Yw1 = Yw0 Then Debugger.Break()
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub
    Public Sub WLDSCR()
        ' Linear map from a world point (day, value) to screen pixels, using the factors from the
        ' most recent WSCOEF call.
        Xs = Xs0 + (Xw - Xw0) * Xtrn
        Ys = Ys0 + (Yw - Yw0) * Ytrn
    End Sub
    Public Sub SCALE4()
        Dim tch As Single

        ' Picks a grid step of 1, 2 or 5 times a power of ten from a twentieth of the range, then
        ' widens Min and Max to multiples of it. Example: 812..1530 gives tch 35.9, TIC 10 then 20,
        ' Ntv 100 and a range of 800..1600.
        tch = (Max - Min) / 20
        TIC = 10 ^ Int(Math.Log(tch) / Math.Log(10))
        tch = CInt(tch / TIC)
        If tch >= 5 Then
            TIC = 5 * TIC
        ElseIf tch >= 2 Then
            TIC = 2 * TIC
        End If

        Ntv = 5 * TIC : Fxp = 0
        ' Fxp counts the decimals needed to show Ntv exactly. For example, 100 gives 0, 0.5 gives
        ' 1 and 0.25 gives 2.
        Do Until Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) < 0.0001
            Fxp = Fxp + 1
        Loop
        ' Min rounds down and Max rounds up to whole steps. The 0.9999 stops a Max that is already
        ' a multiple from moving up a step.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)

    End Sub
    Private Sub DISP_KAB()
        ' n comes from the mouse or from the window end. A value outside Kst..Ken, or not
        ' positive, leaves the boxes as they were.
        If n <= 0 Then Exit Sub
        If n < Kst Then Exit Sub
        If Ken < n Then Exit Sub

        Dim yy, mm, dd As Single

        ' Splits Dt into year, month and day, then writes YYYY/MM/DD with the month and day padded
        ' to two digits.
        yy = Dt(n) \ 10000
        ss = FNNUM(2000 + yy)
        mm = (Dt(n) - 10000 * yy) \ 100
        ss = ss + "/" + Strings.Right("0" & FNNUM(mm), 2)
        dd = Dt(n) - 10000 * yy - 100 * mm
        ss = ss + "/" + Strings.Right("0" & FNNUM(dd), 2)

        Me.TextBox1.Text = ss
        Me.TextBox2.Text = St(n)
        Me.TextBox3.Text = Hi(n)
        Me.TextBox4.Text = Lo(n)
        Me.TextBox5.Text = En(n)
        Me.TextBox6.Text = Dk(n)
        ' Change from the previous day's close.
        Me.TextBox7.Text = En(n) - En(n - 1)
        Me.TextBox8.Text = Format(OBV(n), "########")

    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        ' Clears first, because the drawing code paints over the form without erasing.
        g.Clear(SystemColors.ActiveBorder)
        ' The new value is the last day shown, and the window is the 150 days ending there.
        Ken = e.NewValue : Kst = Ken - Ndsp + 1

        Call MyGraph()
        n = Ken
        Call DISP_KAB()
    End Sub
    Private Sub DrwOnBalVol_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        x = e.X : y = e.Y


        ' Inside the plot's vertical band, x picks a day. Day Kst sits at dx0 + 5, so x = dx0 + 7
        ' gives Int(7 / 5) = 1 and n = Kst. From dx0 to dx0 + 4 the result is Kst - 1, which
        ' DISP_KAB ignores. Outside the band, the side of dx0 selects the first or last day.
        If dy1 <= y And y <= dy0 Then

            If x > dx1 Then n = Ken : GoTo L99

            If x < dx0 Then n = Kst : GoTo L99

            n = Kst + Int((x - dx0) / dlt) - 1


        Else
            If x < dx0 Then n = Kst Else n = Ken

        End If

L99:
        Call DISP_KAB()
    End Sub
    Public Sub FxdPnt(ByVal n As Object, _
                      ByRef s As Object, _
                      ByVal Fxp As Object)

        ' Rounds the magnitude to Fxp decimals, and Mid drops the leading space that Str puts
        ' before a positive number. For example, 2.5 with Fxp 2 gives "2.5", the loop below pads
        ' it to "2.50", and the sign is added back at the end.
        s = Mid(Str(Int(Math.Abs(n) * (10 ^ Fxp) + 0.5) / (10 ^ Fxp)), 2)

        ' Str writes fractions without a leading zero, so one is added here.
        If Fxp > 0 And n <> 0 And Math.Abs(n) < 1 Then s = "0" + s
        If Fxp > 0 Then
            If InStr(s, ".") = 0 Then s = s + "." 'Add decimal point if none
            t = InStr(s, ".")  ' Purposely reuse t and i again.
            For i = Len(s) - t + 1 To Fxp      ' No. decimal places after decimal point
                s = s + "0"
            Next
        End If
        If (Fxp = 0 And n <= -1) Or _
           (Fxp > 0 And n < 0) Then s = "-" + s

    End Sub
    Public Function FNNUM(ByVal T) As Single

        ' Mid drops the first character of Str, which is the space or the minus. The branches put
        ' back a minus for negatives. The text converts back to Single on return, so DISP_KAB does
        ' its own zero padding.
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim newWin As Meigara
        newWin = New Meigara()

        ' Advances to the next issue in MeiLst, wrapping to 1 after Nmei, then opens a Meigara
        ' window.
        MeiLst.Napp = MeiLst.Napp + 1
        If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1
        newWin.Show()

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End stops the whole application at once.
        Beep() : End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Opens the analysis menu form while this form stays open.
        Dim newWin As mnuTechAnal
        newWin = New mnuTechAnal()

        newWin.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Opens the SelOnBalVol form while this form stays open.
        Dim newWin As SelOnBalVol
        newWin = New SelOnBalVol()

        newWin.Show()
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

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
