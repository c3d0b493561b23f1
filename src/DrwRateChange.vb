' Draws a full-screen chart of a window of Ndsp bars ending at index Ken. The upper panel has
' filled bars between St and En with a line from Hi to Lo, the lower panel shows the ROC series,
' and month and year lines run across both. A row of text boxes shows the values of one chosen
' bar. Each drawing routine sets world and screen bounds in shared module variables, calls WSCOEF
' once, then calls WLDSCR per point, so WSCOEF must run after the bounds change and before any
' mapping. The scroll bar moves Ken and redraws, and mouse movement picks the bar shown in the
' text boxes.
Imports System.Drawing.Drawing2D
Public Class DrwRateChange
    Dim Ylen As Integer
    Private Sub DrwRateChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()

        ' Covers the whole primary screen, so every later position can be centred on the form
        ' size.
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Text = TIT
        Beep()

        ' Centres a Z5wid × Z5hgt panel on the form, and all controls below are placed relative to
        ' PB1lft and PB1top; e.g. a 1920-wide form and Z5wid 1000 give PB1lft 460.
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid

        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt
        ' The four 180-px buttons sit at Xcnt-390, -190, +10 and +210, which leaves 20-px gaps and
        ' centres the row on Xcnt.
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

        ' PB2 is the plot area, 755×450, centred in PB1 and then shifted 55 px right and 50 px up;
        ' GraWhole copies it into the A… variables used for drawing.
        PB2wid = 755
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        TextBox1.Width = 70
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

        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 180
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 279
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 357
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 437
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 518
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 612
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 731
        TextBox8.Top = PB1top
        TextBox8.Left = PB1lft + 820

        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 150
        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 252
        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 330
        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 410
        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 491
        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 572
        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 664
        Label8.Top = PB1top + 5
        Label8.Left = PB1lft + 781

        Label10.Top = PB1top
        Label10.Left = PB1lft
        Label10.Text = Str(Cod) & " " & Mei

        Label11.Top = PB1top + 520
        Label11.Left = PB1lft + 420
        Label11.Text = "立　会　年　月　日"
        Label12.Top = PB1top + 140
        Label12.Left = PB1lft + 30
        Label12.Text = "株"
        Label13.Top = PB1top + 280
        Label13.Left = PB1lft + 30
        Label13.Text = "価"
        Label14.Top = PB1top + 385
        Label14.Left = PB1lft + 30
        Label14.Text = "Ｒ"
        Label15.Top = PB1top + 415
        Label15.Left = PB1lft + 30
        Label15.Text = "Ｏ"
        Label16.Top = PB1top + 445
        Label16.Left = PB1lft + 30
        Label16.Text = "Ｃ"
        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540
        ' Ylen is the combined height of both panels and equals PB2hgt.
        Ylen = 450

        ' With Ndsp 150 the window is Kst = Nkab-149 to Ken = Nkab. The largest value a user can
        ' scroll to is Maximum - LargeChange + 1 = Nkab, so Value stays between Ndsp and Nkab and
        ' Kst never falls below 1.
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
    ''' This draws straight onto the form with CreateGraphics, which a repaint of the form wipes,
    ''' so it handles Paint and draws the chart again.
    ''' </summary>
    Sub MyGraph() Handles MyBase.Paint
        ' Trat 3 gives Yunt 150, so the price panel gets Yrat·Yunt = 300 px and the ROC panel 150
        ' px.
        Ylen = 450
        Yrat = 2
        '              Ｙ軸の表示比率
        Zrat = 1
        '              Ｚ軸の表示比率
        Trat = Yrat + Zrat
        Yunt = Ylen / Trat
        ' MNXKAB and MnxROC leave their raw range in Min and Max, and SCALE4 overwrites those in
        ' place and sets Ntv and Fxp, so each result is copied out before the next range is
        ' computed.
        Call MNXKAB()
        Call SCALE4()
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp
        Call MnxROC()
        Call SCALE4()
        Zmin = Min
        Zmax = Max
        Zntv = Ntv
        Zfxp = Fxp
        ' GraWhole must run first because the routines after it read Alft, Awid, Atop and Ahgt.
        Call GraWhole()
        Call XaxSec()
  
        Call GraRosoku()
        Call GraROC()
        ' By default the text boxes show the last visible bar.
        n = Ken
        Call DISP_KAB()
    End Sub

    Private Sub MNXKAB()
        Min = 1.0E+09
        Max = -Min
        For i = Kst To Ken
            If Min > Lo(i) Then Min = Lo(i)
            If Max < Hi(i) Then Max = Hi(i)
        Next i
    End Sub
    Private Sub MnxROC()
        Min = 1.0E+09
        Max = -Min
        For i = Kst To Ken
            ' The value -9999 marks a bar with no ROC value, and such bars are left out of both
            ' the range and the plotted line.
            If ROC(i) <> -9999 Then
                If Min > ROC(i) Then Min = ROC(i)
                If Max < ROC(i) Then Max = ROC(i)
            End If
        Next i
    End Sub

    Public Sub GraWhole()
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay0 = PB2top + PB2hgt
        Ay1 = PB2top
        ' Ahgt receives the bottom screen coordinate, not a height; XaxSec later uses it as the
        ' lower limit dy0 of the mouse band.
        Alft = Ax0 : Awid = Ax1
        Atop = Ay1 : Ahgt = Ay0
    End Sub
    Public Sub XaxSec()
        Dim g As Graphics = Me.CreateGraphics
        ' X maps Kst-1..Ken+1 onto the plot width, which leaves one bar of margin at each end. Ys0
        ' keeps whatever value the last drawing set, and Yw equal to Ys makes the Y mapping the
        ' identity, so Ay0 and Ay1 land on their own screen rows.
        Xs0 = Alft : Xs1 = Alft + Awid         'SAB座標の設定
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Ys1 = Atop                             'ドロー範囲による再設定
        Yw0 = Ys0 : Yw1 = Ys1
        'x軸係数の設定
        Call WSCOEF()
        Dx = 5           '縦線のXメモリ（バー数単位)
        Dy = Ys0 - Ys1   '縦線の高さ
        ' These limits are kept for the hit test in DrwRateChange_MouseMove.
        dx0 = Xs0 : dx1 = Xs1
        dy1 = Atop : dy0 = Ahgt
        ' Mo0 starts at 0, so the first visible bar always gets a month line, and Yr0 at -1 forces
        ' a year label on that first line.
        Yr0 = -1 : Mo0 = 0
        For Xw = Kst To Ken
            ' Dt holds yymmdd, so 240315 gives Yr 24 and Mo 3; a line is drawn only at the first
            ' bar whose month differs from the previous bar.
            Yr = Int(Dt(Xw) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)
            If Mo0 <> Mo Then
                Mo0 = Mo
                Yw = Ay0 : Call WLDSCR()
                t0 = Xs : t1 = Ys
                Yw = Ay1 : Call WLDSCR()
                g.DrawLine(myWht, Xs, Ys, t0, t1)
                g.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)    '月表示
                If Yr0 <> Yr Then
                    Yr0 = Yr
                    g.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)    '年の表示
                End If
            End If
        Next Xw
    End Sub
    Public Sub GraRosoku()
        Dim s0, s1, s2, s3 As Single
        'Ｙ軸の基本座標
        Dim g As Graphics = Me.CreateGraphics
        ' Ymax maps to Atop and Ymin to Atop+300, so larger values sit higher on screen.
        Dy = Yunt * Yrat
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Ymin : Yw1 = Ymax
        Ys0 = Atop + Dy : Ys1 = Atop
        Call WSCOEF()                 'ｙ軸係数
        ' Labels are moved left by about 7 px per character of Str(Yw), so they end near the left
        ' frame.
        For Yw = Ymin + Yntv To Ymax Step Yntv  'Ｙ座標メモリ
            Xw = Xw0 : Call WLDSCR()  'Ｙ軸に目盛り線
            t0 = Xs : t1 = Ys  
            Xw = Xw1 : Call WLDSCR()  
            g.DrawLine(myWht, Xs, Ys, t0, t1)
            u = Str(Yw).Length
            t = Int(Str(Yw).Length)
            g.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next Yw
        For Xw = Kst To Ken
            t = Dt(Xw)
            ' All four calls share the same Xw, so Xs is the bar's x throughout. Screen y grows
            ' downward, so s0 < s1 means St lies above En. Each body is a 3-px-wide rectangle
            ' centred on Xs.
            Yw = St(Xw) : Call WLDSCR() : s0 = Ys       ' Ｙ値の座標　始値 
            Yw = En(Xw) : Call WLDSCR() : s1 = Ys       ' Ｙ値の座標　終値 
            Yw = Hi(Xw) : Call WLDSCR() : s2 = Ys       ' Ｙ値の座標　高値
            Yw = Lo(Xw) : Call WLDSCR() : s3 = Ys       ' Ｙ値の座標　安値
            If s0 < s1 Then      ' 終値　＜　始値
                g.FillRectangle(BrBlu, Xs - 1, s0, 3, s1 - s0)
                g.DrawLine(myBlu, Xs, s2, Xs, s3)
            ElseIf s0 > s1 Then  ' 終値　＞　始値
                g.FillRectangle(BrRed, Xs - 1, s1, 3, s0 - s1)
                g.DrawLine(myRed, Xs, s2, Xs, s3)
            Else                 ' 終値　＝　始値
                Try
                    g.DrawLine(Pens.DarkCyan, Xs - 1, s0, Xs + 1, s0)
                    g.DrawLine(Pens.DarkCyan, Xs, s2, Xs, s3)
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next Xw
        ' The window spans Ndsp+1 world units, so dlt equals the pixel width of one bar; with 755
        ' px and 150 bars it is 5.
        dlt = (dx1 - dx0) / (Ndsp + 1)
        ' The frame runs from (Kst-1, Ymax) to (Ken+1, Ymin), the same corners the scale maps to
        ' the price panel's edges.
        Xw = Kst - 1 : Yw = Ymax : Call WLDSCR() : t0 = Xs : t1 = Ys
        Xw = Ken + 1 : Yw = Ymin : Call WLDSCR() : g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub
    Public Sub GraROC()
        Dim g As Graphics = Me.CreateGraphics
        Dim myPen As New Pen(Color.Green)
        myPen.DashStyle = DashStyle.Dash
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Zmin : Yw1 = Zmax
        ' The ROC panel spans Atop+300 to Atop+450, directly under the price panel.
        Ys0 = Atop + Ylen : Ys1 = Ys0 - Yunt
        Call WSCOEF()

        For Yw = Zmin To Zmax Step Zntv
            Xw = Kst - 1 : Call WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Ken + 1 : Call WLDSCR()
            ' The zero level is drawn as a dashed green line, and other levels are drawn in white.
            If Yw = 0 Then
                g.DrawLine(myPen, Xs, Ys, t0, t1)
            Else
                g.DrawLine(myWht, Xs, Ys, t0, t1)
            End If
            Call FxdPnt(Yw, s, Int(Zfxp))
            ss = Microsoft.VisualBasic.Left(s, 1)
            If ss = "-" Then
                ' The label offset is 9 px per character, or 8 if the label is negative, plus 4
                ' more per character for a single character; "12.5" moves 36 px left and "5" moves
                ' 13 px.
                n = 8
            Else
                n = 9
            End If
            If s.Length = 1 Then
                n = n + 4
            End If
            n = n * s.Length
            g.DrawString(s, FntR09, BrGrn, t0 - n, t1 - 10)
        Next Yw
        ' ind marks whether a first valid point exists. Each later valid point is joined to the
        ' previous valid one, so bars marked -9999 are bridged rather than breaking the line.
        ind = 0
        For Xw = Kst To Ken
            If ROC(Xw) <> -9999 Then
                If ind = 0 Then
                    ind = 1
                    Yw = ROC(Xw)
                    Call WLDSCR()
                    g.DrawEllipse(myGrn, Xs, Ys, 1, 1)
                    t0 = Xs
                    t1 = Ys
                Else
                    Yw = ROC(Xw)
                    Call WLDSCR()
                    g.DrawLine(myGrn, t0, t1, Xs, Ys)
                    t0 = Xs
                    t1 = Ys
                End If
            End If
        Next Xw
        Xw = Kst - 1 : Yw = Zmax : Call WLDSCR() : t0 = Xs : t1 = Ys
        Xw = Ken + 1 : Yw = Zmin : Call WLDSCR()
        g.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub


    Public Sub WSCOEF()
        ' Linear map coefficients: with Yw0 800, Yw1 1400, Ys0 Atop+300 and Ys1 Atop, Ytrn is
        ' -0.5, and WLDSCR maps Yw 1100 to Atop+150. Stop halts before the division when the Y
        ' range is zero.
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If Yw1 = Yw0 Then Stop
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub
    Public Sub WLDSCR()
        ' Reads the shared Xw and Yw and writes Xs and Ys, using the coefficients from the latest
        ' WSCOEF call.
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub

    Public Sub SCALE4()
        ' This aims at about 20 ticks over the range. For Min 812 and Max 1340: 528 / 20 gives
        ' 26.4, TIC 10, 26.4 / 10 gives 2.64, TIC 20, Ntv 100, Fxp 0, and the axis runs from 800
        ' to 1400. A range of a few points gets a step below 1, e.g. 0.25 with Fxp 2.
        Dim Ne As Single = (Max - Min) / 20    'TICの仮定(TIC幅の仮定)
        TIC = 10 ^ Int(Math.Log(Ne) / Math.Log(10)) 'TICの算出(TIC幅の仮定と同じ桁の数値)
        Ne = Ne / TIC
        If Ne >= 5 Then
            TIC = 5 * TIC
        ElseIf Ne >= 2 Then
            TIC = 2 * TIC
        End If
        'TICの算出(TIC幅の仮定より算出された数値）
        Ntv = 5 * TIC
        Fxp = 0
        ' Fxp rises until Ntv × 10^Fxp lies within 0.0001 of a whole number, which gives the
        ' number of decimals needed to print a tick value.
        While Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) >= 0.0001
            Fxp = Fxp + 1
        End While
        ' Int rounds down, so a negative Min such as -3.2 with Ntv 1 becomes -4. Adding 0.9999
        ' rounds Max up but leaves an exact multiple unchanged.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
    End Sub

    Private Sub DISP_KAB()  'キーイン窓の表示
        'キーボードで書き換えができるので最初に制約条件を設ける
        If 0 < n And Kst <= n And n <= Ken Then
            Dim dd As Single
            Dim mm As Single
            Dim yy As Single
            ' Dt 240315 splits into yy 24, mm 3 and dd 15 and shows as 2024/03/15. Right("0" &
            ' ..., 2) pads each part to two digits.
            yy = Dt(n) \ 10000
            ss = FNNUM(2000 + yy)
            mm = (Dt(n) - 10000 * yy) \ 100
            ss = ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(mm), 2)
            dd = Dt(n) - 10000 * yy - 100 * mm
            ss = ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(dd), 2)
            TextBox1.Text = ss
            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)
            TextBox7.Text = En(n) - En(n - 1)
            ' TextBox7 shows the change in En from the previous bar, and ROC is shown with one
            ' decimal.
            TextBox8.Text = Format(ROC(n), "######.0")
        End If
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As Graphics = Me.CreateGraphics
        ' Drawing goes straight onto the form, so the old chart is cleared before MyGraph draws
        ' the new window.
        g.Clear(System.Drawing.SystemColors.ActiveBorder)

        Ken = e.NewValue
        Kst = Ken - Ndsp + 1
        Call MyGraph()
        n = Ken
        Call DISP_KAB()
    End Sub
 
    Private Sub DrwRateChange_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        x = e.X
        y = e.Y
        ' dy1..dy0 is the plot's vertical band. Inside it, x picks a bar; with dlt 5, x = dx0+12
        ' gives Kst+1. A point left of the first bar yields Kst-1, which DISP_KAB ignores. Outside
        ' the band, the left margin picks Kst and anything else picks Ken.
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
        Call DISP_KAB()
    End Sub

    Sub FxdPnt(ByVal n, ByRef s, ByVal Fxp)
        ' Rounds |n| half-up to Fxp decimals. Str puts a leading space before a non-negative
        ' value, and Mid from position 2 drops it.
        s = Mid(Str(Int(Math.Abs(n) * (10 ^ Fxp) + 0.5) / (10 ^ Fxp)), 2)
        If (Fxp > 0) And (n <> 0) And Math.Abs(n) < 1 Then
            s = "0" + s
        End If
        If Fxp > 0 Then
            If InStr(s, ".") = 0 Then s = s + "."
            t = InStr(s, ".")      '小数点の位置
            For i = (Len(s) - t) + 1 To Fxp   '小数点以下を0で埋める
                s = s + "0"
            Next i
        End If
        ' With Fxp 0 the sign is added only for n ≤ -1, so -0.3, which prints as "0", shows no
        ' minus; with Fxp 1, -0.25 becomes "-0.3".
        If Fxp = 0 And n <= -1 Or Fxp > 0 And n < 0 Then
            s = "-" + s
        End If
    End Sub
    Function FNNUM(ByVal T) As Single
        ' Str reserves the first character for a space or minus, and Mid from position 2 removes
        ' it so the sign can be added back below.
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
        Dim form As New Meigara
        ' Napp advances through 1..Nmei and wraps back to 1 before Meigara opens.
        Napp = Napp + 1
        If Napp > Nmei Then Napp = 1
        form.Show()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End terminates the whole application, not just this form.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim form As New mnuTechAnal
        form.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim form As New SelRateChange
        form.Show()
    End Sub
End Class
