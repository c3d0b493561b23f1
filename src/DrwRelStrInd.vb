' Plots a sliding window of Ndsp (150) entries as two stacked panels on a full-screen form: an
' upper price panel with one bar per entry and a lower panel of RSI values, with month and year
' ticks under the window. Load lays out controls around a centred frame, sets the scroll bar so
' the window ends at Nkab, then draws. MyGraph derives both panels' scales through SCALE4 and
' draws through one world-to-screen mapping. WSCOEF sets that mapping and WLDSCR applies it, both
' through module-level variables shared by every drawing routine. Scrolling moves the window end
' Ken and redraws, while mouse movement maps the cursor to an entry whose values fill the text
' boxes.
Imports System.Drawing.Drawing2D
Public Class DrwRelStrInd

    Private Ylen As Integer

    Private Sub DrwRelStrInd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Text = TIT
        Beep()
        '' 画面設定（枠を描く）
        PB1lft = (Me.Width - Z5wid) / 2 : PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2 : PB1hgt = Z5hgt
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

        ' The 755 by 450 plot area is centred in the frame, then shifted 55 right and 50 up,
        ' leaving room for the left-hand labels and the date row below.
        PB2wid = 755 : PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450 : PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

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
        TextBox7.Width = 45
        TextBox7.Height = 10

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

        Label14.Top = PB1top + 385
        Label14.Left = PB1lft + 30
        Label14.Text = "Ｒ"

        Label15.Top = PB1top + 415
        Label15.Left = PB1lft + 30
        Label15.Text = "Ｓ"

        Label16.Top = PB1top + 445
        Label16.Left = PB1lft + 30
        Label16.Text = "Ｉ"

        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540

        Ylen = 450

        '' 画面設定

        Ndsp = 150 : Ken = Nkab : Kst = Ken - Ndsp + 1

        ' WinForms only lets the user scroll to Maximum - LargeChange + 1, so Nkab + 9 with
        ' LargeChange 10 caps Value, and hence Ken, at Nkab. Minimum Ndsp keeps Kst = Ken - 149 at
        ' 1 or more.
        HScrollBar1.Maximum = Nkab + 9
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = Nkab

        Call MyGraph()
    End Sub

    ''' <summary>
    ''' Also runs on every Paint. The call order matters because data passes between the routines
    ''' only through shared globals.
    ''' </summary>
    Sub MyGraph() Handles MyBase.Paint
        Ylen = 450

        '' 描画モードの設定

        Yrat = 2 : Zrat = 1 : Trat = Yrat + Zrat
        ' The height is split 2:1. With Ylen 450, Yunt is 150, so the price panel gets 300 pixels
        ' and the RSI panel 150.
        Yunt = Ylen / Trat

        MNXKAB()

        ' SCALE4 reads and overwrites Min, Max, Ntv and Fxp, so the price results are copied to
        ' the Y variables before MnxRSI reuses the same globals.
        Call SCALE4()
        Ymin = Min : Ymax = Max
        Yntv = Ntv : Yfxp = Fxp

        MnxRSI()
        Call SCALE4()
        Zmin = Min : Zmax = Max
        Zntv = Ntv : Zfxp = Fxp

        ' GraWhole must run before XaxSec, and XaxSec sets Xs0 and Xs1, which GraRosoku and GraRSI
        ' reuse without setting them again.
        Call GraWhole()

        Call XaxSec()
        Call GraRosoku()
        Call GraRSI()

        n = Ken : Call DISP_KAB()
    End Sub

    Private Sub MNXKAB()
        ' Starting Min at 1E9 and Max at -1E9 lets the first entry replace both.
        Min = 1.0E+9 : Max = -Min
        For i = Kst To Ken
            If Min > Lo(i) Then Min = Lo(i)
            If Max < Hi(i) Then Max = Hi(i)
        Next i
    End Sub

    Private Sub MnxRSI()
        Min = 1.0E+9 : Max = -Min
        For i = Kst To Ken
            ' -9999 marks an entry with no RSI value; such entries are skipped here and in GraRSI.
            If RSI(i) <> -9999 Then
                If Min > RSI(i) Then Min = RSI(i)
                If Max < RSI(i) Then Max = RSI(i)
            End If
        Next i
    End Sub
    '' 描画エリアの設定
    Sub GraWhole()
        Ax0 = PB2lft : Ax1 = PB2wid : Ay0 = PB2top + PB2hgt : Ay1 = PB2top
        ' Ahgt receives Ay0, the bottom edge position, so it is a y coordinate rather than a
        ' height; XaxSec and MouseMove use it as the lower bound.
        Alft = Ax0 : Awid = Ax1 : Atop = Ay1 : Ahgt = Ay0
    End Sub
    '' Ｘ軸スケール・月日の出力
    Sub XaxSec()
        Dim g0 As Graphics

        g0 = CreateGraphics()  '' 描画先とするイメージを関連付ける

        Xs0 = Alft : Xs1 = Alft + Awid      '' (1) 座標変換式の決定
        ' The X range is padded by one entry on each side, giving Ndsp + 1 units across Awid. With
        ' 755 pixels and 150 entries, Xtrn is 755/151 = 5, so Kst sits at Alft+5 and Ken at
        ' Alft+750.
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Ys1 = Atop
        ' The world Y bounds equal the screen bounds, so Ytrn is 1 and Ay0 and Ay1 pass through
        ' unchanged as screen positions.
        Yw0 = Ys0 : Yw1 = Ys1
        Call WSCOEF()

        Dx = 5 : Dy = Ys0 - Ys1   '' (2) グリッドの描画

        dx0 = Xs0 : dx1 = Xs1 : dy1 = Atop : dy0 = Ahgt
        ' dlt, the pixel width per entry, and dx0, dx1, dy0 and dy1 stay in globals for
        ' MouseMove's hit test.
        dlt = (dx1 - dx0) / (Ndsp + 1) : Yr0 = -1 : Mo0 = 0

        For Xw = Kst To Ken
            ' The year part is Dt \ 10000 and the month is the next two digits. A line and month
            ' label are drawn only where the month changes, and the year (plus 2000) is drawn only
            ' when it changes too. Yr0 = -1 and Mo0 = 0 give the first entry a tick whenever its
            ' month is non-zero.
            Yr = Int(Dt(Xw) / 10000)
            Mo = Int((Dt(Xw) - 10000 * Yr) / 100)
            If Mo0 <> Mo Then
                Mo0 = Mo : Yw = Ay0 : Call WLDSCR() : t0 = Xs : t1 = Ys
                Yw = Ay1 : Call WLDSCR()
                g0.DrawLine(myWht, Xs, Ys, t0, t1)
                g0.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)
                If Yr0 <> Yr Then
                    Yr0 = Yr
                    g0.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
                End If
            End If
        Next Xw
    End Sub
    '' 足スケールの作成
    Sub GraRosoku()
        Dim g0 As Graphics
        Dim thi As Single, tlo As Single, tst As Single, ten As Single
        Dim myerr As Exception
        ' The price panel spans Dy = Yunt*Yrat pixels below Atop. Ymin maps to its bottom and Ymax
        ' to Atop, so Ytrn is negative and larger values sit higher.
        g0 = CreateGraphics() : Dy = Yunt * Yrat
        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Ymin : Yw1 = Ymax
        Ys0 = Atop + Dy : Ys1 = Atop
        Call WSCOEF()

        ' The grid starts one step above Ymin because the closing frame supplies the bottom line.
        ' Each label shifts left 7 pixels per character of Str(Yw), roughly right-aligning it.
        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0 : Call WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Xw1 : Call WLDSCR()
            g0.DrawLine(myWht, Xs, Ys, t0, t1)
            u = Len(Str(Yw)) : t = Int(Len(Str(Yw)))
            g0.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next Yw

        For Xw = Kst To Ken
            t = Dt(Xw)
            Yw = St(Xw) : Call WLDSCR() : tst = Ys
            Yw = En(Xw) : Call WLDSCR() : ten = Ys
            Yw = Hi(Xw) : Call WLDSCR() : thi = Ys
            Yw = Lo(Xw) : Call WLDSCR() : tlo = Ys
            ' Screen y grows downward, so tst < ten means the En value lies above the St value and
            ' gives a blue bar, and the reverse gives red. Equal values get a 3 pixel DarkCyan
            ' tick. The thin line always spans the Hi to Lo positions.
            If tst < ten Then
                g0.FillRectangle(Brushes.Blue, Xs - 1, tst, 3, ten - tst)
                g0.DrawLine(Pens.Blue, Xs, thi, Xs, tlo)
            ElseIf tst > ten Then
                g0.FillRectangle(Brushes.Red, Xs - 1, ten, 3, tst - ten)
                g0.DrawLine(Pens.Red, Xs, thi, Xs, tlo)
            Else
                Try
                    g0.DrawLine(Pens.DarkCyan, Xs - 1, tst, Xs + 1, tst)
                    g0.DrawLine(Pens.DarkCyan, Xs, thi, Xs, tlo)
                Catch myerr
                    GoTo lblD999
                End Try
            End If
        Next Xw
lblD999:
        dlt = (dx1 - dx0) / (Ndsp + 1)
        ' The frame runs from (Kst-1, Ymax) to (Ken+1, Ymin), outlining the whole price panel.
        Xw = Kst - 1 : Yw = Ymax : Call WLDSCR() : t0 = Xs : t1 = Ys
        Xw = Ken + 1 : Yw = Ymin : Call WLDSCR()
        g0.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub

    Sub GraRSI()
        Dim g0 As Graphics
        Dim myPen As Pen
        g0 = CreateGraphics()
        myPen = New Pen(Color.Green)
        myPen.DashStyle = Drawing2D.DashStyle.Dash

        Xw0 = Kst - 1 : Xw1 = Ken + 1
        Yw0 = Zmin : Yw1 = Zmax
        ' The RSI panel takes Yunt pixels directly below the price panel. With the defaults its
        ' top, Atop+300, is the price panel's bottom.
        Ys0 = Atop + Ylen : Ys1 = Ys0 - Yunt
        Call WSCOEF()

        For Yw = Zmin To Zmax Step Zntv
            Xw = Kst - 1 : Call WLDSCR() : t0 = Xs : t1 = Ys
            Xw = Ken + 1 : Call WLDSCR()
            ' 0, 20, 30, 70 and 80 get the dashed green line only if they fall on the Zmin +
            ' k*Zntv grid.
            If Yw = 0 Or Yw = 20 Or Yw = 30 Or Yw = 70 Or Yw = 80 Then
                g0.DrawLine(myPen, Xs, Ys, t0, t1)
            Else
                g0.DrawLine(myWht, Xs, Ys, t0, t1)
            End If
            t = Int(Len(Str(Yw)))
            g0.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next Yw

        ' ind stays 0 until the first valued entry, which gets a dot. Each later valued entry is
        ' joined to the previous valued point, so a run of -9999 entries is bridged by one
        ' segment.
        ind = 0
        For Xw = Kst To Ken
            If RSI(Xw) <> -9999 Then
                If ind = 0 Then
                    ind = 1
                    Yw = RSI(Xw) : Call WLDSCR() : g0.DrawEllipse(myGrn, Xs, Ys, 1, 1)
                    t0 = Xs : t1 = Ys
                Else
                    Yw = RSI(Xw) : Call WLDSCR() : g0.DrawLine(Pens.Green, t0, t1, Xs, Ys)
                    t0 = Xs : t1 = Ys
                End If
            End If
        Next Xw

        Xw = Kst - 1 : Yw = Zmax : Call WLDSCR() : t0 = Xs : t1 = Ys
        Xw = Ken + 1 : Yw = Zmin : Call WLDSCR()
        g0.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)
    End Sub

    Sub WSCOEF()
        ' Xtrn and Ytrn are pixels per world unit, so WLDSCR maps Xw0 to Xs0 and Xw1 to Xs1
        ' linearly. A bound the caller does not reset keeps its value from the previous use.
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)

        If Yw1 = Yw0 Then
            Stop
        End If
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub
    '' （ワールド座標 ==> スクリーン座標）
    Sub WLDSCR()
        ' Reads Xw and Yw and writes the Xs and Ys globals. Callers copy Xs and Ys into t0 and t1
        ' before converting a second point.
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub
    '' MIN-MAXから軸（TIC)を求める
    Sub SCALE4()
        Dim m As Single
        ' m is a twentieth of the range. With Min 800 and Max 1200, m is 20, TIC becomes 10, then
        ' 20, and Ntv becomes 100.
        m = (Max - Min) / 20
        TIC = 10 ^ Int(Math.Log(m) / Math.Log(10)) : m = CInt(m / TIC)
        If m >= 5 Then
            TIC = 5 * TIC
        ElseIf m >= 2 Then
            TIC = 2 * TIC
        End If
        Ntv = 5 * TIC : Fxp = 0
        ' Fxp counts the decimal places Ntv needs; for example, Ntv 0.5 gives Fxp 1.
        While Math.Abs(Int(Ntv * (10 ^ Fxp) + 0.5) - Ntv * (10 ^ Fxp)) >= 0.0001 '' 1E-04
            Fxp = Fxp + 1
        End While
        ' Min rounds down and Max up to multiples of Ntv. With Ntv 100, Min 830 becomes 800, and
        ' Max 1170 gives Int(11.7 + 0.9999) = 12, so 1200.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
    End Sub
    '' ******************* '' 
    '' * 画面右上にデータを表示    *
    '' * （データセパレータは「／」）   *
    '' ******************* '' 
    Private Sub DISP_KAB()
        ' Only a positive index inside the visible window is shown; anything else leaves the boxes
        ' unchanged.
        If n > 0 And Kst <= n And n <= Ken Then
            Dim d0 As Single, m0 As Single
            Dim y0 As Single
            ' Dt is split as in XaxSec, with the day as the last two digits. Month and day are
            ' zero-padded to two characters and joined with "/".
            y0 = Dt(n) \ 10000
            ss = FNNUM(2000 + y0)
            m0 = (Dt(n) - 10000 * y0) \ 100
            ss = ss + "/" + Strings.Right("0" & FNNUM(m0), 2)
            d0 = Dt(n) - 10000 * y0 - 100 * m0
            ss = ss + "/" + Strings.Right("0" & FNNUM(d0), 2)
            TextBox1.Text = ss
            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)
            TextBox7.Text = En(n) - En(n - 1)
            TextBox8.Text = Format(RSI(n), "######.0")
        End If
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g0 As Graphics

        g0 = CreateGraphics()
        g0.Clear(SystemColors.ActiveBorder)

        ' Ken follows the new scroll value, and clearing first removes the old drawing, since
        ' MyGraph paints over whatever is already there.
        Ken = e.NewValue
        Kst = Ken - Ndsp + 1
        Call MyGraph()
        n = Ken
        Call DISP_KAB()
    End Sub
    Private Sub DrwRelStrInd_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        x = e.X : y = e.Y
        ' Inside the plot's vertical band the entry follows x. Outside it, only whether the cursor
        ' lies left of dx0 matters.
        If dy1 <= y And y <= dy0 Then
            If x > dx1 Then
                n = Ken
            ElseIf x < dx0 Then
                n = Kst
            Else
                ' The entry Kst+k is plotted at dx0 + (k+1)*dlt. With dx0 100, dlt 5 and x 300,
                ' Int(200/5) - 1 = 39, so n = Kst+39.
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

    Function FNNUM(ByVal T) As Single
        ' Str gives a leading space for non-negative values or a minus sign for negative ones. Mid
        ' from position 2 drops that character, and the sign is added back below.
        t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then
                Return ("-0." + t0)
            Else
                Return ("0." + t0)
            End If
        Else
            If T < 0 Then
                Return ("-" + t0)
            Else
                Return (t0)
            End If
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As New Meigara
        ' Napp cycles through 1 to Nmei, wrapping back to 1 after Nmei, before the Meigara form
        ' opens.
        Napp = Napp + 1
        If Napp > Nmei Then
            Napp = 1
        End If
        frm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End terminates the whole application immediately, not just this form.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As mnuTechAnal
        frm = New mnuTechAnal()
        frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As SelRelStrInd
        frm = New SelRelStrInd()
        frm.Show()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
