''' <summary>
''' Shows a scrollable chart of Nkgi vertical bars, each running from Low(i) to Upp(i), 100 indexes
''' (Ndsp) at a time, with a readout of the record under the mouse. Rst and Ren hold the first and
''' last index shown; Load and the scroll handler set them, then MyGraph runs MnxKgi, SCALE4,
''' GraWhole, XaxSec, YaxSec and DrwKgi in that order, since each stage reads the shared values the
''' one before leaves (Min, Max, Ntv, Ax0 to Ay1, Kst, Ken). Every point is mapped by calling
''' WSCOEF, which fixes scales from the Xs/Xw/Ys/Yw ranges, then WLDSCR, which turns Xw, Yw into Xs,
''' Ys. DISP_KAB fills the text boxes for index n, which its callers set first.
''' </summary>
Public Class DrwKagiasi

    Private Sub DrwKagiasi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Left
        Me.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Top
        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        Me.Text = TIT + "：足の本数" + Str(Nkgi) + "本"
        Beep()

        ' PB1 is a Z5wid by Z5hgt box centred on the screen; PB2 is the 732 by 450 plot area,
        ' centred in PB1 and then moved 45 px right and 50 px up. Every control below is placed by
        ' offsets from these.
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt

        PB2wid = 732
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 45
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        Button1.Width = 180
        Button1.Height = 30
        Button2.Width = 180
        Button2.Height = 30
        Button3.Width = 180
        Button3.Height = 30
        Button4.Width = 180
        Button4.Height = 30

        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = PB1lft + 650
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = PB1lft + 50
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = PB1lft + 250
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = PB1lft + 450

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
        TextBox8.Top = PB1top + 25
        TextBox8.Left = PB1lft + 290
        TextBox9.Top = PB1top + 25
        TextBox9.Left = PB1lft + 390
        TextBox10.Top = PB1top + 25
        TextBox10.Left = PB1lft + 490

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
        Label10.Text = Str(Cod) + " " + Mei

        Label11.Top = PB1top + 160
        Label11.Left = PB1lft + 15
        Label11.Text = "株"

        Label12.Top = PB1top + 360
        Label12.Left = PB1lft + 15
        Label12.Text = "価"

        Label13.Top = PB2top + PB2hgt + 25
        Label13.Left = PB2lft + 315
        Label13.Text = "行　　番　　号"

        InitializeMyScrollBar()

        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = 755
        HScrollBar1.Top = PB1top + 540
        Ndsp = 100
        ' Ren is Nkgi rounded up to a multiple of 10, and Rst starts the 100-index window that
        ' ends there: Nkgi 237 gives Ren 240 and Rst 141. With fewer bars, e.g. Nkgi 57 giving Ren
        ' 60, the first page 1 to 100 is used.
        Ren = ((Nkgi - 1) \ 10 + 1) * 10
        Rst = Ren - Ndsp + 1
        If Ren < Ndsp Then
            Ren = Ndsp
            Rst = 1
        End If
        ' A WinForms scroll bar reaches at most Maximum - LargeChange + 1, here Ren + 31, so this
        ' value puts the thumb at the right end; the scroll handler subtracts 31 to get Ren back.
        HScrollBar1.Maximum = Ren + 80
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 50
        HScrollBar1.SmallChange = 10
        HScrollBar1.Value = Ren + 31
        MyGraph()
    End Sub

    Private Sub InitializeMyScrollBar()
        ' スクロールバーを作成する
        Dim hScroll As New HScrollBar
        hScroll.Dock = DockStyle.Bottom

        ' フォームにスクロール バーを追加する
        Me.Controls.Add(hScroll)
    End Sub

    ''' <summary>
    ''' Also handles Paint, so every repaint recomputes the scale and draws again through
    ''' CreateGraphics.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint
        Ylen = 400
        If Ken > Ndsp Then Kst = Ken - Ndsp + 1
        ' MnxKgi must run before SCALE4, which reads and rounds Min and Max; the rounded values
        ' become the Y world range for all later drawing.
        MnxKgi()
        SCALE4()

        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp
        GraWhole()
        XaxSec()
        YaxSec()
        DrwKgi()
        ' The readout starts at the last shown bar, capped at Nkgi because Ren can lie past the
        ' final bar.
        If Ren > Nkgi Then
            n = Nkgi
        Else
            n = Ren
        End If
        i = Tno(n)
        t = Dt(i)
        DISP_KAB()
    End Sub

    Public Sub GraWhole()
        '   時系列データチャート作成用のパラメータを設定するサブルーチン
        Ax0 = PB2lft                   ' チャートの左上隅
        Ax1 = PB2wid                   ' 幅
        Ay0 = PB2hgt - 20                   ' チャートの左下隅
        Ay1 = PB2top + 20                   ' 高さ

        Alft = Ax0
        Awid = Ax1
        Atop = Ay1
        Ahgt = Ay0
    End Sub

    Public Sub XaxSec()
        Dim DC As Graphics = Me.CreateGraphics

        If Ren > Ndsp Then
            ' Rst becomes 10k + 1: Ren 240 gives 141, and Ren 245 gives (146 \ 10) * 10 + 1 = 141
            ' as well.
            Rst = ((Ren - Ndsp + 1) \ 10) * 10 + 1  ' 開始番号を１０単位の数字に設定
        Else
            Rst = 1
        End If
        ' The X world range is Kst to Ken + 1, i.e. Ndsp + 1 units over Awid, so one index is 732
        ' / 101, about 7.25 px; dlt keeps this step for the mouse handler.
        Kst = Rst - 1
        Ken = Rst + Ndsp - 1

        Xs0 = Alft
        Xs1 = Alft + Awid
        Xw0 = Kst
        Xw1 = Ken + 1
        ' Ys0 is the plot bottom and Ys1 its top, so Ytrn comes out negative and larger values
        ' plot higher.
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()
        dx0 = Xs0
        dx1 = Xs1
        dy1 = Ay1
        dy0 = Ay0 + Ay1
        dlt = Awid / (Ndsp + 1)

        ' A solid line and index label at each tenth index from Kst, then nine dashed lines for
        ' the indexes between; the step at Ken gets none, as they would fall past the range.
        For i = Kst To Ken Step 10
            Xw = i
            Yw = Ymin
            WLDSCR()
            t0 = Xs
            t1 = Ys
            Yw = Ymax
            WLDSCR()
            DC.DrawLine(myWht, Xs, Ys, t0, t1)
            ' The label is moved left 3 px per character of Str, which includes its leading space.
            t = Int(Len(Str(i + 1)))
            DC.DrawString(i, FntR09, BrBlk, t0 - 3 * t, t1 + 5)
            If i < Ken Then
                myYel.DashStyle = Drawing2D.DashStyle.Dash
                For j = 1 To 9
                    Xw = i + j
                    Yw = Ymin
                    WLDSCR()
                    t0 = Xs
                    t1 = Ys
                    Yw = Ymax
                    WLDSCR()
                    DC.DrawLine(myYel, Xs, Ys, t0, t1)
                Next
            End If
        Next
    End Sub

    Public Sub YaxSec()
        Dim DC As Graphics = Me.CreateGraphics
        Xs0 = Alft
        Xs1 = Alft + Awid
        ' X world equals screen here (Xtrn is 1), since the horizontal lines simply span the plot
        ' edges.
        Xw0 = Alft
        Xw1 = Alft + Awid
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()

        ' One line and label per tick from the rounded Ymin to Ymax in steps of Yntv: 1000 to 2250
        ' by 250 gives six lines.
        For u = Ymin To Ymax Step Yntv
            Xw = Alft
            Yw = u
            WLDSCR()
            t0 = Xs
            t1 = Ys
            Xw = Alft + Awid
            WLDSCR()
            DC.DrawLine(myWht, Xs, Ys, t0, t1)
            t = Int(Len(Str(Yw)))
            DC.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 8)
        Next
        DC.DrawRectangle(myBlk, Ax0, Ay1, Ax1, Ay0)
    End Sub

    Private Sub DrwKgi()
        ' チャート作成
        Dim DC As Graphics = Me.CreateGraphics
        ' Kst + Ndsp equals Ken here (Rst - 1 + 100), so Ren never passes the last grid line.
        If Ren > Kst + Ndsp Then
            Ren = Kst + Ndsp
        End If
        ' Ren may be rounded past the last bar, so only bars that exist are drawn.
        Dim JRen As Integer = Ren
        If JRen > Nkgi Then
            JRen = Nkgi
        End If

        Xs0 = Alft
        Xs1 = Alft + Awid
        Xw0 = Kst
        Xw1 = Ken + 1
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()

        ' Each bar is a vertical from Low(i) to Upp(i) at x = i. With jnd(i) 0 it is blue, and a
        ' blue horizontal runs at Upp(i) from i to i + 1; otherwise it is red, with the horizontal
        ' at Low(i). Bar Nkgi gets no horizontal because there is no i + 1.
        For i = Rst To JRen
            Xw = i  ' 始点の座標を計算
            Yw = Low(i)
            WLDSCR()
            t0 = Xs
            t1 = Ys
            Yw = Upp(i)
            WLDSCR()
            If jnd(i) = 0 Then
                DC.DrawLine(myBlu, Xs, Ys, t0, t1)
                If i < Nkgi Then
                    Xw = i  ' 始点の座標を計算
                    Yw = Upp(i)
                    WLDSCR()
                    t0 = Xs
                    t1 = Ys
                    Xw = i + 1  ' 終点の座標を計算
                    WLDSCR()
                    DC.DrawLine(myBlu, Xs, Ys, t0, t1)
                End If
                ' When the window does not start at index 1, the first bar also gets a red stub at
                ' Low(i) running in from i - 1.
                If (i = Rst) And (Rst > 1) Then
                    Xw = i - 1  ' 始点の座標を計算
                    Yw = Low(i)
                    WLDSCR()
                    t0 = Xs
                    t1 = Ys
                    Xw = i  ' 終点の座標を計算
                    WLDSCR()
                    DC.DrawLine(myRed, Xs, Ys, t0, t1)
                End If
            Else
                DC.DrawLine(myRed, Xs, Ys, t0, t1)
                If i < Nkgi Then
                    Xw = i  ' 始点の座標を計算
                    Yw = Low(i)
                    WLDSCR()
                    t0 = Xs
                    t1 = Ys
                    Xw = i + 1  ' 終点の座標を計算
                    WLDSCR()
                    DC.DrawLine(myRed, Xs, Ys, t0, t1)
                    ' The matching stub for a red first bar is blue at Upp(i), and is drawn only
                    ' when that bar is not bar Nkgi.
                    If (i = Rst) And (Rst > 1) Then
                        Xw = i - 1  ' 始点の座標を計算
                        Yw = Upp(i)
                        WLDSCR()
                        t0 = Xs
                        t1 = Ys
                        Xw = i  ' 終点の座標を計算
                        WLDSCR()
                        DC.DrawLine(myBlu, Xs, Ys, t0, t1)
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub MnxKgi()
        ' XaxSec replaces these Kst and Ken before any drawing uses them.
        Ken = Nkgi
        Kst = Nkgi - Ndsp
        If Kst <= 0 Then
            Kst = 1
        End If
        ' Min and Max start at opposite extremes so the first bar sets both; only the shown bars,
        ' Rst to the lesser of Ren and Nkgi, are scanned.
        Min = 1.0E+9
        Max = -Min
        Dim JRen As Integer = Ren
        If JRen > Nkgi Then
            JRen = Nkgi
        End If
        For i = Rst To JRen
            If Min > Low(i) Then
                Min = Low(i)
            End If
            If Max < Upp(i) Then
                Max = Upp(i)
            End If
        Next
        ' A flat range, or no bar at all, leaves no height to scale, so a fixed 0 to 100 is used.
        If Min >= Max Then
            Min = 0
            Max = 100
        End If
    End Sub

    Public Sub SCALE4()
        Dim Nw As Single
        '目盛線の値を設定する
        Nw = (Max - Min) / 20
        ' Picks a tick step of 1, 2 or 5 times a power of ten. The second division rounds: a span
        ' of 930 gives Nw 46.5, TIC 10, then Nw 5, so TIC becomes 50 and Ntv 250.
        TIC = 10 ^ (Int(Math.Log(Nw) / Math.Log(10)))
        Nw = CInt(Nw / TIC)
        ' Nw is now the rounded step count in TIC units: 1 keeps TIC, 2 to 4 doubles it, 5 or more
        ' multiplies it by 5.
        If (Nw >= 5) Then
            TIC = 5 * TIC
        ElseIf Nw >= 2 Then
            TIC = 2 * TIC
        End If
        '座標軸の目盛数値を設定する
        '目盛により座標最大最小の端数を丸める
        Ntv = 5 * TIC
        Fxp = 0
        ' Fxp counts the decimals Ntv needs: 250 gives 0, and 0.5 gives 1 because 0.5 * 10 is
        ' whole.
        Do Until Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) < 0.0001
            Fxp += 1
        Loop
        ' Min is floored and Max raised to multiples of Ntv: 1234 to 2164 with Ntv 250 becomes
        ' 1000 to 2250.
        Min = Ntv * (Int(Min / Ntv))
        Max = Ntv * (Int((Max / Ntv) + 0.9999))
        Nw = (Max - Min) / Hab1
    End Sub

    Public Sub WSCOEF()
        'ワールド座標をスクリーン座標に変換するための係数を計算するサブルーチン()
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If Yw1 = Yw0 Then
            ' Stop suspends execution as a breakpoint would, before the division by zero below.
            Stop
        End If
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub

    Public Sub WLDSCR()
        'ワールド座標からスクリーン座標に変換するサブルーチン()
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        ' The chart is drawn straight onto the form, so it is cleared first or the old lines would
        ' stay.
        g.Clear(System.Drawing.SystemColors.ActiveBorder)

        ' The last shown bar is the scroll value less 31, taken down to a multiple of 10 so that
        ' Rst is the 10k + 1 that XaxSec draws from; below Ndsp the first page is used.
        Ren = 10 * ((e.NewValue - 31) \ 10)
        Rst = Ren - Ndsp + 1
        If Ren < Ndsp Then
            Ren = Ndsp
            Rst = 1
        End If
        MyGraph()
        ' The readout shows the last index Ren, which DISP_KAB shows as dashes when it lies past
        ' Nkgi.
        n = Ren
        DISP_KAB()
    End Sub

    Private Sub DrwKagiasi_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        x = e.X
        y = e.Y

        ' Inside the plot the index is Kst plus whole dlt steps: x = dx0 + 20 with dlt 7.25 gives
        ' Int(2.76) = 2 and n = Rst + 1. The leftmost strip gives Kst, which DISP_KAB ignores.
        If (x >= dx0 And x <= dx1) And (y >= dy1 And y <= dy0) Then
            If x > dx1 Then
                n = Ren
            ElseIf x < dx0 Then
                n = Rst
            Else
                n = Rst + Int((x - dx0) / dlt) - 1
            End If
        Else
            ' Outside the plot a pointer left of it shows Rst, and any other position shows Ren.
            If x < dx0 Then
                n = Rst
            Else
                n = Ren
            End If
        End If
        DISP_KAB()
    End Sub

    Public Function FNNUM(ByVal T) As Single
        Dim F As Single
        ' Str puts a space before a non-negative number and a minus before a negative one; Mid
        ' drops that character and the sign is added back below. As the result is Single, the text
        ' is turned back into a number: 2015 returns 2015.
        t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then  '負数の場合－を付加する
                F = "-0." + t0
            Else  '正数の場合-を付加しない
                F = "0." + t0
            End If
        Else
            If T < 0 Then  '負数の場合－を付加する
                F = "-" + t0
            Else  '正数の場合-を付加しない
                F = t0
            End If
        End If

        Return F
    End Function

    Private Sub DISP_KAB()
        Dim dd As Single
        Dim mm As Single
        Dim yy As Single

        ' Only an index inside the shown window is displayed; n of 0 or outside Rst to Ren leaves
        ' the boxes unchanged.
        If n > 0 And Rst <= n And n <= Ren Then
            i = jnd(n)
            j = Tno(n)
            t = Dt(Tno(n))
            ' Dt holds the date as yymmdd: 150317 gives yy 15, mm 3, dd 17 and the text 2015/03/17.
            yy = Dt(Tno(n)) \ 10000
            ss = FNNUM(2000 + yy)
            mm = (Dt(Tno(n)) - 10000 * yy) \ 100
            ss = ss + "/" + Strings.Right("0" & FNNUM(mm), 2)
            dd = Dt(Tno(n)) - 10000 * yy - 100 * mm
            ss = ss + "/" + Strings.Right("0" & FNNUM(dd), 2)
            ' Ren can pass the last bar, so an index beyond Nkgi shows dashes with only the bar
            ' count filled in.
            If n > Nkgi Then
                TextBox1.Text = " ---------"
                TextBox2.Text = " ------"
                TextBox3.Text = " ------"
                TextBox4.Text = " ------"
                TextBox5.Text = " ------"
                TextBox6.Text = " ------"
                TextBox7.Text = Nkgi
                TextBox8.Text = " ------"
                TextBox9.Text = " ------"
                TextBox10.Text = " ------"
            Else
                TextBox1.Text = ss
                ' Record fields come from row Tno(n), while n, Low(n) and Upp(n) are per-bar
                ' values.
                TextBox2.Text = St(Tno(n))
                TextBox3.Text = Hi(Tno(n))
                TextBox4.Text = Lo(Tno(n))
                TextBox5.Text = En(Tno(n))
                TextBox6.Text = Dk(Tno(n))
                TextBox7.Text = Nkgi
                TextBox8.Text = n
                TextBox9.Text = Low(n)
                TextBox10.Text = Upp(n)
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Napp cycles through 1 to Nmei, going back to 1 after Nmei, before another Meigara form
        ' opens.
        Napp += 1
        If Napp > Nmei Then
            Napp = 1
        End If
        Dim frm As New Meigara
        frm.Show()
    End Sub

    ''' <summary>
    ''' End stops the whole program at once, so Closing events of the open forms do not run.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Each click opens a new form and leaves this one open.
        Dim frm As New mnuTechAnal
        frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelKagiasi
        frm.Show()
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class
