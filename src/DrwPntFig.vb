''' <summary>
''' Draws a full-screen chart of columns of rising crosses and falling circles and lets the user
''' page through it in steps of ten columns. On load the form lays out its controls around a centred
''' area of Z5wid by Z5hgt and sets up HScrollBar1 from Ngyo and Ndsp. Each Paint runs MyGraph,
''' which finds the price range of columns Kst..Ken, rounds it to gridline steps, draws grid and
''' axes, draws every mark from jnd, Tno, Low and Upp, and overlays the breakout markers of the
''' pattern chosen by Ntyp. All drawing shares one world-to-screen transform in Xs0/Xs1, Xw0/Xw1,
''' Ys0/Ys1 and Yw0/Yw1, so WSCOEF must follow any change to those bounds and precede WLDSCR.
''' Scrolling moves the window Rst..Ren and redraws, and moving the mouse shows the record of the
''' column under the pointer.
''' </summary>
Public Class DrwPntFig

    ''' <summary>
    ''' Vertical extent in pixels used to space the two caption characters of the price axis;
    ''' MyGraph sets it to 400 before every redraw.
    ''' </summary>
    Private Ylen As Integer
    Private Yunt As Integer
    ''' <summary>
    ''' Ngyo rounded up to a multiple of 10, used to size the scroll range.
    ''' </summary>
    Private Tdsp As Integer
    Private Sub DrwPntFig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is sized to cover the whole primary screen.
        Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Left
        Me.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Top
        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        Me.Text = TIT
        Beep()
        ' CREATE PICTUREBOXES :(1)
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt
        ' CREATE PICTUREBOXES :(2)
        PB2wid = 700
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 30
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
        Button5.Width = 180
        Button5.Height = 30
        ' Every button, text box and label is placed at a fixed offset from PB1's top-left corner,
        ' so the panel follows the centred area.
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = PB1lft + 650
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = PB1lft + 50
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = PB1lft + 250
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = PB1lft + 450
        Button5.Top = PB1top + PB1hgt - 113
        Button5.Left = PB1lft + 650
        ' The text boxes form two rows along PB1's top edge (the second 25 pixels lower) and are
        ' filled by DISP_KAB; the labels sit 5 pixels below each row.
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
        TextBox9.Width = 50
        TextBox9.Height = 10
        TextBox10.Width = 50
        TextBox10.Height = 10
        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 170
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 285
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 375
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 465
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 555
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 662
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 768
        TextBox8.Top = PB1top + 25
        TextBox8.Left = PB1lft + 297
        TextBox9.Top = PB1top + 25
        TextBox9.Left = PB1lft + 402
        TextBox10.Top = PB1top + 25
        TextBox10.Left = PB1lft + 505
        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 140
        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 257
        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 347
        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 437
        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 527
        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 620
        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 725
        Label8.Top = PB1top + 30
        Label8.Left = PB1lft + 257
        Label9.Top = PB1top + 30
        Label9.Left = PB1lft + 360
        Label10.Top = PB1top + 30
        Label10.Left = PB1lft + 463
        Label11.Top = PB1top
        Label11.Left = PB1lft
        Label11.Text = Str(Cod) + " " + Mei
        ' This adds a separate bar docked at the bottom; only HScrollBar1 drives the chart through
        ' its Scroll handler.
        InitializeMyScrollBar()
        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = 755
        HScrollBar1.Top = PB1top + 540
        ' When the window ends before Ndsp columns, its left edge is put at column 0.
        If Ren < Ndsp Then Rst = 0
        ' Rounds the column count up to tens: Ngyo 23 gives (22 \ 10 + 1) * 10 = 30, and Ngyo 20
        ' gives 20.
        Tdsp = 10 * Int((Ngyo - 1) \ 10 + 1)
        ' A WinForms scroll bar can only reach Maximum − LargeChange + 1, so adding Ndsp lets the
        ' thumb pass Tdsp; e.g. Ngyo 95, Tdsp 100 and Ndsp 40 give Maximum 140 and a top value of
        ' 101.
        If Ngyo <= Ndsp Then HScrollBar1.Maximum = Tdsp Else HScrollBar1.Maximum = Tdsp + Ndsp
        HScrollBar1.Minimum = 0
        ' The thumb starts at the last column.
        HScrollBar1.Value = Ngyo
        HScrollBar1.LargeChange = Ndsp
        ' A step of 10 matches the handler's rounding of the window end to tens.
        HScrollBar1.SmallChange = 10
    End Sub
    ''' <summary>
    ''' The bar is a local object added to Controls and is not wired to any handler here, so moving
    ''' it does not change the chart.
    ''' </summary>
    Private Sub InitializeMyScrollBar()
        ' スクロールバーオブジェクトの作成 
        Dim myHScrollBar As New System.Windows.Forms.HScrollBar
        ' スクロールバーオブジェクトのDockプロパティを設定 
        myHScrollBar.Dock = System.Windows.Forms.DockStyle.Bottom
        ' コントロールの追加 
        Me.Controls.Add(myHScrollBar)

    End Sub
    ''' <summary>
    ''' Paint handler that rebuilds the chart; the order matters because SCALE4 rounds Min and Max
    ''' before they are copied into the Y fields, and XaxSec clears the form so it must come before
    ''' the other drawing steps.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint
        Ylen = 400
        MnxPnt()
        ' Keeps the price span at least 60 boxes, which also keeps SCALE4's logarithm and WSCOEF's
        ' division away from a zero range when Haba is positive; e.g. Haba 10, Min 1000 and Max
        ' 1200 widen Max to 1600.
        If Max < Min + 60 * Haba Then
            Max = Min + 60 * Haba
        End If
        SCALE4()
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp
        GraWhole()
        XaxSec()
        YaxSec()
        DrwPnt()
        ii = Kst
        jj = Ken
    End Sub

    ''' <summary>
    ''' Scans Low and Upp over Kst..Ken from sentinel values; if Kst exceeds Ken, Min stays 1e9 and
    ''' Max −1e9.
    ''' </summary>
    Public Sub MnxPnt()
        Min = 1000000000.0#
        Max = -Min
        For i = Kst To Ken
            If Min > Low(i) Then Min = Low(i)
            If Max < Upp(i) Then Max = Upp(i)
        Next
    End Sub


    ''' <summary>
    ''' Picks a gridline interval Ntv of 5, 10 or 25 ticks per step in a 1-2-5 series and snaps Min
    ''' and Max outward to multiples of it. Example: span 600 gives A = 30, TIC = 10, then A = 3 so
    ''' TIC = 20 and Ntv = 100.
    ''' </summary>
    Public Sub SCALE4()
        Dim A As Integer
        A = (Max - Min) / 20
        ' The log ratio is log10; A must be at least 1, which the widening in MyGraph gives
        ' whenever Haba is at least 1, since A is then at least 3 * Haba.
        TIC = 10 ^ Int(Math.Log(A) / Math.Log(10))
        A = Int(A / TIC)
        If A >= 5 Then
            TIC = 5 * TIC
        ElseIf A >= 2 Then
            TIC = 2 * TIC
        End If
        Ntv = 5 * TIC
        Fxp = 0
        ' Counts the decimal places needed to write Ntv to within 0.0001; Ntv 100 gives 0.
        Do While Math.Abs(Int(Ntv * (10 ^ Fxp) + 0.5) - Ntv * (10 ^ Fxp)) >= 0.0001
            Fxp = Fxp + 1
        Loop
        ' Min rounds down and Max up to multiples of Ntv: with Ntv 100, Min 1234 becomes 1200 and
        ' Max 1834 becomes 1900.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
        A = (Max - Min) / Haba
    End Sub

    ''' <summary>
    ''' Ax1 and Ay0 hold width and height rather than right and bottom coordinates, so the frame's
    ''' bottom edge is Ay0 + Ay1.
    ''' </summary>
    Public Sub GraWhole()
        ' グラフ描画領域全体の仮の座標系 : 描画領域枠がそのまま見える
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay1 = PB2top + 20
        Ay0 = PB2hgt - 20     ' 軸下位置(より大きな値)
    End Sub

    Public Sub XaxSec()
        Dim g As Graphics
        ' Drawing through CreateGraphics is not kept. Any repaint of the form erases the chart,
        ' and MyGraph, which handles Paint, draws it again.
        g = Me.CreateGraphics()
        g.Clear(System.Drawing.SystemColors.ActiveBorder)
        Xs0 = Ax0
        Xs1 = Ax0 + Ax1
        ' One extra column of world X on each side keeps the first and last columns off the frame
        ' edges.
        Xw0 = Rst - 1
        Xw1 = Ren + 1
        ' Screen bottom pairs with Ymin and screen top with Ymax, so Ytrn is negative and prices
        ' rise upward.
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()
        ' dx0 and dx1 stay as the frame edges for MouseMove; the dy values set here are replaced
        ' by prices in DrwPnt.
        dx0 = Xs0           ' X始点
        dx1 = Xs1           ' X終点
        dy1 = Ay1           ' y1
        dy0 = Ay0 + Ay1     ' y0
        ' Column pitch used by MouseMove; it equals Xtrn when Ren − Rst + 1 = Ndsp, as the scroll
        ' handler arranges.
        dlt = Ax1 / (Ndsp + 1)
        For i = Rst - 1 To Ren + 1
            ' t0,t1 receive the column's bottom point and Xs,Ys its top point.
            Xw = i : Yw = Ymin : WLDSCR() : t0 = Xs : t1 = Ys : Yw = Ymax : WLDSCR()
            ' Every tenth column gets a solid white line and its number under the axis, shifted
            ' left 3 pixels per character of Str(i + 1), which includes a leading space; the rest
            ' get dashed yellow lines, and the dash style stays set on the shared pen.
            If 10 * (i \ 10) = i Then
                g.DrawLine(myWht, Xs, Ys, t0, t1)
                t = Int(Len(Str(i + 1)))
                g.DrawString(i, FntR09, BrBlk, t0 - 3 * t, t1 + 5)
            Else
                myYel.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                g.DrawLine(myYel, Xs, Ys, t0, t1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws one horizontal line per Yntv from Ymin to Ymax, which SCALE4 made multiples of Yntv,
    ''' so lines fall on both frame edges. The transform is rebuilt here with Xw0 = Rst; only the
    ''' two end values are mapped, so lines still span the full width, but DrwPnt must rebuild the
    ''' transform again.
    ''' </summary>
    Public Sub YaxSec()
        Dim g As Graphics
        g = Me.CreateGraphics()
        Xs0 = Ax0
        Xs1 = Ax0 + Ax1
        Xw0 = Rst
        Xw1 = Ren + 1
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()
        For u = Ymin To Ymax Step Yntv
            Xw = Xw0 : Yw = u : WLDSCR() : t0 = Xs : t1 = Ys : Xw = Xw1 : WLDSCR()
            g.DrawLine(myWht, t0, t1, Xs, Ys)
            t = Int(Len(Str(Yw)))
            ' Price labels end left of the frame at about 7 pixels per character.
            g.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 8)
        Next
        ' The frame is drawn after the grid so its border covers the line ends.
        g.DrawRectangle(myBlk, Ax0, Ay1, Ax1, Ay0)
        ' The two caption characters sit at one and two thirds of Ylen below the frame top: about
        ' Ay1 + 133 and Ay1 + 287.
        g.DrawString("株", FntB09, BrBlk, PB1lft + 30, Ay1 + 1 * (Ylen / 3))
        g.DrawString("価", FntB09, BrBlk, PB1lft + 30, Ay1 + 2 * (Ylen / 3) + 20)
        ' Ax1 / 2.5 places the caption 280 pixels into a 700-wide frame.
        g.DrawString("柱　　番　　号", FntB09, BrBlk, Ax0 + Ax1 / 2.5, Ys0 + 25)
    End Sub

    ''' <summary>
    ''' Draws every mark of columns Kst..Ken; Tno(m) is the index in jnd of column m's first mark,
    ''' and jnd 0 means a rising mark.
    ''' </summary>
    Private Sub DrwPnt()
        Dim g As Graphics
        g = Me.CreateGraphics()
        Xs0 = Ax0
        Xs1 = Ax0 + Ax1
        Xw0 = Rst - 1
        Xw1 = Ren + 1
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()
        For m0 = Kst To Ken
            ' A column's marks end just before the next column's first mark, except the last data
            ' column, which ends at Nmrk; e.g. Tno(5) = 31 and Tno(6) = 37 give marks 31..36.
            If m0 < Ngyo Then
                nn = Tno(m0 + 1) - 1
            Else
                nn = Nmrk
            End If
            ' The first mark sets the starting box: rising columns start at Low and go up, falling
            ' ones start at Upp and go down; e.g. Low 1000 and Haba 10 give the box 1000..1010.
            If jnd(Tno(m0)) = 0 Then
                dy0 = Low(m0)
                dy1 = dy0 + Haba
            Else
                dy0 = Upp(m0)
                dy1 = dy0 - Haba
            End If
            ii = nn
            For i = Tno(m0) To nn
                ' Each mark is drawn by its own jnd value, and each drawing routine moves dy0 and
                ' dy1 to the next box.
                If jnd(i) = 0 Then
                    Ageru()
                Else
                    Sageru()
                End If
            Next
        Next
        ' Pattern markers are drawn last so they lie over the column marks.
        ii = Ntyp
        FNDPAT()
    End Sub
    ''' <summary>
    ''' Draws a red cross 0.2 columns wide over the box dy0..dy1, then moves the box up one Haba
    ''' (1000..1010 becomes 1010..1020).
    ''' </summary>
    Public Sub Ageru()
        Dim g As Graphics
        g = Me.CreateGraphics()
        Xw = m0 - 0.1
        Yw = dy0 : WLDSCR() : x1 = Xs - 1 : y1 = Ys
        Xw = m0 + 0.1 : Yw = dy1 : WLDSCR() : x2 = Xs : y2 = Ys
        g.DrawLine(myRed, x1, y1, x2, y2)
        Xw = m0 - 0.1 : Yw = dy1 : WLDSCR() : x1 = Xs - 1 : y1 = Ys
        Xw = m0 + 0.1 : Yw = dy0 : WLDSCR() : x2 = Xs + 1 : y2 = Ys
        g.DrawLine(myRed, x1, y1, x2, y2)
        dy0 = dy0 + Haba : dy1 = dy0 + Haba
    End Sub

    ''' <summary>
    ''' Draws a 6-pixel blue circle centred on the box midpoint at the column's centre, then moves
    ''' the box down one Haba.
    ''' </summary>
    Public Sub Sageru()
        Dim g As Graphics
        g = Me.CreateGraphics()
        Xw = m0 : Yw = (dy0 + dy1) / 2 : WLDSCR() : x = Xs - 3 : y = Ys - 3
        g.DrawEllipse(myBlu, x, y, 6, 6)
        dy0 = dy1 : dy1 = dy0 - Haba
    End Sub

    ''' <summary>
    ''' Filled blue circle whose top-left corner is at (m0 − 0.1, dy0), so on screen it lies just
    ''' below the dy0 level; the pattern routines set dy0 before each call.
    ''' </summary>
    Public Sub MrkUri()
        Dim g As Graphics
        g = Me.CreateGraphics()
        Xw = m0 - 0.1 : Yw = dy0 : WLDSCR() : x1 = Xs - 1 : y1 = Ys
        g.FillEllipse(BrBlu, x1, y1, 6, 6)
        dy0 = dy1 : dy1 = dy0 - Haba
    End Sub
    ''' <summary>
    ''' Filled red 7 by 6 rectangle anchored the same way as MrkUri.
    ''' </summary>
    Private Sub MrkKai()
        Dim g As Graphics
        g = Me.CreateGraphics()
        Xw = m0 - 0.1 : Yw = dy0 : WLDSCR() : x = Xs - 1 : y = Ys
        g.FillRectangle(BrRed, x, y, 7, 6)
    End Sub

    ''' <summary>
    ''' Scale factors for WLDSCR; Stop suspends execution when the Y range is empty.
    ''' </summary>
    Public Sub WSCOEF()
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If Yw1 = Yw0 Then Stop
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub

    ''' <summary>
    ''' Linear map: Ys0 600, Ys1 170, Ymin 1200 and Ymax 1900 give Ytrn ≈ −0.614, so price 1550 maps
    ''' to about 600 − 0.614 * 350 ≈ 385.
    ''' </summary>
    Public Sub WLDSCR()
        ' 世界座標→小画面座標(絶対位置)の変換
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim g As Graphics
        g = Me.CreateGraphics()
        g.Clear(System.Drawing.SystemColors.ActiveBorder)
        Ren = e.NewValue
        ' Rounds the end column up to tens: 23 becomes 30, 20 stays 20, and 0 becomes 10 because
        ' −1 \ 10 is 0.
        Ren = 10 * ((Ren - 1) \ 10 + 1)
        Rst = Ren - Ndsp + 1
        ' Too short a window is pinned to columns 1..Ndsp; e.g. Ndsp 40 and Ren 30 give Rst −9,
        ' corrected to 1..40.
        If Rst < 1 Then
            Rst = 1
            Ren = Ndsp
        End If
        Ken = Ren : Kst = Rst
        ' Only Ken is clipped to Ngyo, so the window can extend past the data; those columns stay
        ' empty and DISP_KAB shows dashes for them.
        If Ken > Ngyo Then Ken = Ngyo
        ' Redraws at once rather than waiting for a Paint.
        MyGraph()
    End Sub

    ''' <summary>
    ''' Maps the pointer's X to a column number n and shows that column's record.
    ''' </summary>
    Private Sub DrwPntFig_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' ポイント当てピクチャボックス 
        x = e.X : y = e.Y
        If x >= dx0 And x <= dx1 Then
            If x1 > dx1 Then
                n = Ken
            ElseIf x < dx0 Then
                n = Kst    ' 移入データの始点前ならば当該移入データの始点の値をnとする
            Else
                ' World X runs from Rst − 1 at dx0 in steps of dlt, so n is the column at or left
                ' of the pointer; e.g. dx0 200, dlt 700/41 ≈ 17.07 and x 300 give Int(5.86) = 5
                ' and n = Kst + 4.
                n = Kst + Int((x - dx0) / dlt) - 1
            End If
        Else
            ' Outside the frame, n clamps to the first or last drawn column.
            If x < dx0 Then
                n = Kst
            Else
                n = Ken
            End If
        End If
        DISP_KAB()
    End Sub

    Private Sub DISP_KAB()
        Dim yy, mm, dd As Single
        ' n個目の移入データのタイトルテキスト・ボックスへの表示 
        If n > 0 And Rst <= n And n <= Ren Then
            i = jnd(n)
            j = Dno(n)
            ' dt holds dates as YYMMDD with a two-digit year of 2000 or later. For example, 50315
            ' gives 2005/03/15 and 240102 gives 2024/01/02.
            yy = (dt(Dno(n))) \ 10000 ' yy = 年
            ' Years below 100 get 2000 added and larger ones 1900, so a stored 1050315 also gives
            ' 2005.
            If yy < 100 Then
                ss = FNNUM(2000 + yy)
            Else
                ss = FNNUM(1900 + yy)
            End If
            ' Month and day come from the lower digits: 240102 gives mm = 1 and dd = 2.
            mm = ((dt(Dno(n))) - 10000 * yy) \ 100 ' mm = 月
            ' Prefixing "0" and keeping the last two characters pads to two digits: 1 becomes "01"
            ' and 12 stays "12".
            ss = ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(mm), 2)
            dd = dt(Dno(n)) - 10000 * yy - 100 * mm
            ' Columns past the last data column show dashes instead of values.
            If n > Ngyo Then
                TextBox1.Text = " ----------"
                TextBox2.Text = " ------"
                TextBox3.Text = " ------"
                TextBox4.Text = " ------"
                TextBox5.Text = " ------"
                TextBox6.Text = " ------"
                TextBox7.Text = " ------"
                TextBox8.Text = " ------"
                TextBox9.Text = " ------"
                TextBox10.Text = " ------"
            Else
                ss = ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(dd), 2)
                TextBox1.Text = ss
                TextBox2.Text = st(Dno(n))
                TextBox3.Text = hi(Dno(n))
                TextBox4.Text = lo(Dno(n))
                TextBox5.Text = en(Dno(n))
                TextBox6.Text = dk(Dno(n))
                ' The second row shows the column count, the selected column and its low and high.
                TextBox7.Text = Ngyo
                TextBox8.Text = n
                TextBox9.Text = Low(n)
                TextBox10.Text = Upp(n)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Str puts a sign position (a space or a minus) before the digits; Mid from position 2 removes
    ''' it and the branches restore a minus for negatives, so 2005 gives "2005" and −5 gives "-5".
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single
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

    ''' <summary>
    ''' Ntyp values other than 1 to 10 draw no pattern markers.
    ''' </summary>
    Private Sub FNDPAT()
        Select Case Ntyp
            Case 1 : Call PATT01()
            Case 2 : Call PATT02()
            Case 3 : Call PATT03()
            Case 4 : Call PATT04()
            Case 5 : Call PATT05()
            Case 6 : Call PATT06()
            Case 7 : Call PATT07()
            Case 8 : Call PATT08()
            Case 9 : Call PATT09()
            Case 10 : Call PATT10()
        End Select
    End Sub

    ''' <summary>
    ''' Each pattern routine tests earlier columns against a condition, then walks the following
    ''' marks of column m0 while they keep its direction; the first level that crosses the reference
    ''' gets a red square (rising) or blue circle (falling). The guard m0 &gt; 2 keeps m0 − 2 at 1
    ''' or above.
    ''' </summary>
    Private Sub PATT01()
        ' トレンドラインによるブレイクアウト
        ii = Kst : jj = Ngyo
        For m0 = Kst To Ken
            If m0 > 2 Then
                If jnd(Tno(m0)) = 0 Then
                    ii = Upp(m0 - 2)
                    ind = 0
                    jj = Upp(m0)
                    ' A rising column is tested only when its top exceeds the top two columns
                    ' back.
                    If ii < jj Then
                        i = 1
                        ' After i more rising marks the level is Low + i * Haba; e.g. Low 1000,
                        ' Haba 10 and Upp(m0 − 2) 1035 stop at i = 4, level 1040.
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : jj = Upp(m0 - 2) : Call MrkKai()
                        End If
                    End If
                Else
                    ii = Low(m0 - 2)
                    ind = 0
                    jj = Low(m0)
                    ' Falling side mirrored: tested only when the column's low is below the low
                    ' two columns back, with levels Upp − i * Haba.
                    If ii > jj Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            ' The circle is anchored one box above the first level below the
                            ' reference.
                            dy0 = ii + Haba : jj = Low(m0 - 1) : Call MrkUri()
                        End If
                    End If

                End If
            End If
        Next
    End Sub

    Private Sub PATT02()
        ' 降下(上昇)転換波後のブレイク
        For m0 = Kst To Ken
            If m0 > 3 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' A rising column is tested only when the low two columns back is at or below
                    ' the previous column's low.
                    If Low(m0 - 2) <= Low(m0 - 1) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii
                            jj = Upp(m0 - 2) : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    ' Mirrored: the high two columns back must be at or above the previous
                    ' column's high.
                    If Upp(m0 - 2) >= Upp(m0 - 1) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii + Haba
                            jj = Low(m0 - 1) : Call MrkUri()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT03()
        ' 同値線からのブレイクアウト
        For m0 = Kst To Ken
            ' Rising test: the lows of columns m0−4→m0−3 and m0−2→m0−1 each step up by exactly one
            ' box, e.g. with Haba 10, 1000→1010 and 1020→1030; the falling test uses highs
            ' stepping down by one box.
            If m0 > 4 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' (1) 上値を結ぶ線
                    If Low(m0 - 3) - Low(m0 - 4) = Haba And _
                       Low(m0 - 1) - Low(m0 - 2) = Haba Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : jj = Upp(m0 - 2) : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    ' (2) 下値を結ぶ線
                    If Upp(m0 - 4) - Upp(m0 - 3) = Haba And _
                       Upp(m0 - 2) - Upp(m0 - 1) = Haba Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii + Haba : jj = Upp(m0 - 2) : Call MrkUri()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT04()
        ' 前の山を突破(谷を割る)
        For m0 = Kst To Ken
            ' No precondition: the signal is the first level beyond both the column four back and
            ' the column two back.
            If m0 > 4 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    i = 1
                    Do While jnd(Tno(m0) + i) = 0
                        ii = Low(m0) + i * Haba
                        If ii > Upp(m0 - 4) And ii > Upp(m0 - 2) Then
                            ind = 1 : Exit Do
                        End If
                        i = i + 1
                    Loop
                    If ind = 1 Then
                        dy0 = ii
                        jj = Upp(m0) : Call MrkKai()
                    End If
                Else
                    ind = 0
                    i = 1
                    Do While jnd(Tno(m0) + i) = 1
                        ii = Upp(m0) - i * Haba
                        If ii < Low(m0 - 4) And ii < Low(m0 - 2) Then
                            ind = 1 : Exit Do
                        End If
                        i = i + 1
                    Loop
                    If ind = 1 Then
                        dy0 = ii + Haba
                        jj = Low(m0) : Call MrkUri()
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT05()
        ' 重なり線からのブレイクアウト
        For m0 = Kst To Ken
            If m0 > 4 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' Equal highs four and two columns back, with each following low higher than
                    ' the one before it; the breakout must clear both highs.
                    If Upp(m0 - 4) = Upp(m0 - 2) And Low(m0 - 4) < Low(m0 - 3) And _
                       Low(m0 - 2) < Low(m0 - 1) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 4) And ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    If Low(m0 - 4) = Low(m0 - 2) And Upp(m0 - 4) > Upp(m0 - 3) And _
                       Upp(m0 - 2) > Upp(m0 - 1) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 4) And ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii + Haba : Call MrkUri()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT06()
        ' 重なり線からのブレイクアウト
        For m0 = Kst To Ken
            If m0 > 6 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' Three equal lows (m0−1, m0−3, m0−5) and three equal highs (m0−2, m0−4, m0−6)
                    ' must hold before the breakout above Upp(m0 − 2); m0 > 6 keeps m0 − 6 valid.
                    If Low(m0 - 1) = Low(m0 - 3) And Low(m0 - 3) = Low(m0 - 5) And _
                       Upp(m0 - 2) = Upp(m0 - 4) And Upp(m0 - 4) = Upp(m0 - 6) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    If Upp(m0 - 1) = Upp(m0 - 3) And Upp(m0 - 3) = Upp(m0 - 5) And _
                       Low(m0 - 2) = Low(m0 - 4) And Low(m0 - 4) = Low(m0 - 6) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii + Haba : Call MrkUri()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT07()
        ' 山(谷)からの跳ね返り
        ' (a) 2つ目の山(谷)からの反転
        For m0 = Kst To Ken
            If m0 > 8 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' Equal highs eight and four columns back, above the current column's low; the
                    ' signal is the first rise past that high.
                    If Upp(m0 - 4) = Upp(m0 - 8) And Upp(m0 - 4) > Low(m0) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 4) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    If Low(m0 - 4) = Low(m0 - 8) And Low(m0 - 4) < Upp(m0) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 4) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii + Haba : Call MrkUri()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT08()
        ' 三尊型
        For m0 = Kst To Ken
            If m0 > 4 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' The high two back must be one box above the high four back and the low three
                    ' back one box above the low one back, e.g. highs 1200 and 1210 with Haba 10.
                    If Upp(m0 - 4) = Upp(m0 - 2) - Haba And Low(m0 - 3) = Low(m0 - 1) + Haba Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    If Low(m0 - 4) = Low(m0 - 2) + Haba And Upp(m0 - 3) = Upp(m0 - 1) - Haba Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                    End If
                    If ind = 1 Then
                        dy0 = ii + Haba : Call MrkUri()
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT09()
        ' 山(谷)の整理型
        For m0 = Kst To Ken
            If m0 > 6 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' Equal highs six and four back and equal lows five and three back, with the
                    ' high two back between 2 boxes below and 7 boxes above the high four back:
                    ' with Haba 10 and 1200, from 1180 to 1270.
                    If Upp(m0 - 6) = Upp(m0 - 4) And Low(m0 - 5) = Low(m0 - 3) And _
                       (Upp(m0 - 4) <= Upp(m0 - 2) + 2 * Haba And Upp(m0 - 2) <= Upp(m0 - 4) + 7 * Haba) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    If Low(m0 - 6) = Low(m0 - 4) And Upp(m0 - 5) = Upp(m0 - 3) And _
                       (Low(m0 - 4) >= Low(m0 - 2) - 2 * Haba And Low(m0 - 2) >= Low(m0 - 4) - 7 * Haba) Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii + Haba : Call MrkUri()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub PATT10()
        ' 階段的山(谷)型
        For m0 = Kst To Ken
            If m0 > 6 Then
                If jnd(Tno(m0)) = 0 Then
                    ind = 0
                    ' Highs at m0−6, m0−4 and m0−2 and lows at m0−5, m0−3 and m0−1 must each step
                    ' down by exactly two boxes, e.g. highs 1300, 1280, 1260 with Haba 10; the
                    ' falling test mirrors this with two-box steps up.
                    If Upp(m0 - 6) = Upp(m0 - 4) + 2 * Haba And Upp(m0 - 4) = Upp(m0 - 2) + 2 * Haba And _
                       Low(m0 - 5) = Low(m0 - 3) + 2 * Haba And Low(m0 - 3) = Low(m0 - 1) + 2 * Haba Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 0
                            ii = Low(m0) + i * Haba
                            If ii > Upp(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii : Call MrkKai()
                        End If
                    End If
                Else
                    ind = 0
                    If Low(m0 - 6) = Low(m0 - 4) - 2 * Haba And Low(m0 - 4) = Low(m0 - 2) - 2 * Haba And _
                       Upp(m0 - 5) = Upp(m0 - 3) - 2 * Haba And Upp(m0 - 3) = Upp(m0 - 1) - 2 * Haba Then
                        i = 1
                        Do While jnd(Tno(m0) + i) = 1
                            ii = Upp(m0) - i * Haba
                            If ii < Low(m0 - 2) Then
                                ind = 1 : Exit Do
                            End If
                            i = i + 1
                        Loop
                        If ind = 1 Then
                            dy0 = ii + Haba : Call MrkUri()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the chart, moves Napp to the next entry and opens a Meigara form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim g As Graphics
        g = Me.CreateGraphics()
        g.Clear(System.Drawing.SystemColors.ActiveBorder)
        Napp = Napp + 1
        ' Napp wraps from Nmei back to 1.
        If Napp > Nmei Then Napp = 1
        Dim frm As New Meigara
        frm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End stops the whole application, not just this form.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Each click opens a new instance of the form while this one stays open.
        Dim frm As New mnuTechAnal
        frm.Show()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelPntFig
        frm.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim frm As New TestType
        frm.Show()
    End Sub

End Class
