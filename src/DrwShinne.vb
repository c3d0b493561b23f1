' Shows a full-screen chart of pillars: for each index from Kst to Ken a narrow box spans Low(i)
' to Upp(i), drawn red when jnd(i) is 0 and blue otherwise, over a labelled grid. MyGraph runs on
' every Paint and every scroll. It scans the range for value extremes, rounds them to a tick step,
' then draws directly on the form through CreateGraphics. Each drawing step sets world and screen
' bounds, calls WSCOEF, then calls WLDSCR per point, since all three share Xs0…Ytrn. Scrolling
' pages Ndsp indices at a time, and mouse moves map x back to an index whose details DISP_KAB
' shows.
Imports System.Diagnostics
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D

Public Class DrwShinne

    Private Ylen, Yunt As Integer
    ''' <summary>
    ''' Page end for the last pillar: Nsin rounded up to a multiple of 10, so 237 gives 240 and 5
    ''' gives 10.
    ''' </summary>
    Private Tdsp As Integer

    Private Sub DrwShinne_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Left = Screen.PrimaryScreen.Bounds.Left
        Width = Screen.PrimaryScreen.Bounds.Width
        Top = Screen.PrimaryScreen.Bounds.Top
        Height = Screen.PrimaryScreen.Bounds.Height

        Text = TIT + "：柱本数" + Str(Nsin) + "本"
        Beep()

        ' PB1 is a Z5wid by Z5hgt box centred on the screen; PB2, the 700 by 450 plot area, is
        ' centred inside it and then shifted 30 right and 50 up.
        PB1lft = (Me.Width - Z5wid) / 2
        PB1wid = Z5wid
        PB1top = (Me.Height - Z5hgt) / 2
        PB1hgt = Z5hgt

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
        TextBox2.Width = 45
        TextBox2.Height = 10
        TextBox3.Width = 45
        TextBox3.Height = 10
        TextBox4.Width = 45
        TextBox4.Height = 10
        TextBox5.Width = 45
        TextBox5.Height = 10
        TextBox6.Width = 45
        TextBox6.Height = 10
        TextBox7.Width = 25
        TextBox7.Height = 10
        TextBox8.Width = 45
        TextBox8.Height = 10
        TextBox9.Width = 45
        TextBox9.Height = 10

        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 165
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 255
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 328
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 400
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 470
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 555
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 639
        TextBox8.Top = PB1top
        TextBox8.Left = PB1lft + 704
        TextBox9.Top = PB1top
        TextBox9.Left = PB1lft + 789

        ' Each LabelN sits just left of TextBoxN along the top row; DISP_KAB fills those boxes.
        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 140
        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 230
        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 300
        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 373
        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 445
        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 515
        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 600
        Label8.Top = PB1top + 5
        Label8.Left = PB1lft + 665
        Label9.Top = PB1top + 5
        Label9.Left = PB1lft + 750

        Label11.Top = PB1top
        Label11.Left = PB1lft
        Label11.Text = Str(Cod) + " " + Mei
        Label12.Top = PB1top + 160
        Label12.Left = PB1lft + 20
        Label12.Text = "株"
        Label13.Top = PB1top + 360
        Label13.Left = PB1lft + 15
        Label13.Text = "価"
        Label14.Top = PB2top + PB2hgt + 25
        Label14.Left = PB2lft + 285
        Label14.Text = "柱　　　番　　　号"

        InitializeMyScrollBar()

        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = 755
        HScrollBar1.Top = PB1top + 540

        Ndsp = 100
        If Ren < Ndsp Then Rst = 0
        Tdsp = 10 * Int((Nsin - 1) \ 10 + 1)
        If Nsin <= Ndsp Then
            HScrollBar1.Maximum = Tdsp
        Else
            ' The thumb only reaches Maximum − LargeChange + 1, so Ndsp is added when there is
            ' more than one page: with Nsin 237, Maximum is 340 and the top value 241, which the
            ' scroll handler turns into Ren 250, Rst 151, Ken 237.
            HScrollBar1.Maximum = Tdsp + Ndsp
        End If
        HScrollBar1.Minimum = 10
        ' Value must lie between Minimum (10) and Maximum. Tdsp, the page end that the scroll
        ' handler makes of Nsin, is at least 10 even for fewer lines, and never above Maximum.
        HScrollBar1.Value = Tdsp
        HScrollBar1.LargeChange = Ndsp
        HScrollBar1.SmallChange = 10

        MyGraph()
    End Sub
    Private Sub InitializeMyScrollBar()
        ' Create an instance of a HScrollBar control.
        Dim ScrollBar2 As New System.Windows.Forms.HScrollBar
        ' Dock the HScrollBar to the bottom of the form.
        ScrollBar2.Dock = System.Windows.Forms.DockStyle.Bottom
        ' Add the HScrollBar to the Form.
        Controls.Add(ScrollBar2)
    End Sub
    ''' <summary>
    ''' Kst and Ken must already be set, because MNXSIN scans that range. i and j keep the raw
    ''' extremes before SCALE4 rounds Min and Max outward.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint
        Ylen = 400
        MNXSIN()
        i = Min
        j = Max
        SCALE4()
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp
        GraWhole()
        XaxSec()
        YaxSec()
        DrwSin()
    End Sub
    Public Sub MNXSIN()    ' find Min / Max in each Section
        Min = 1000000000.0!
        Max = -Min
        For i = Kst To Ken Step 1
            If Min > Low(i) Then Min = Low(i)
            If Max < Upp(i) Then Max = Upp(i)
        Next i
    End Sub
    Public Sub SCALE4()
        Dim Njam As Single
        ' Max - Min must be above 0 so that Log stays finite.
        Njam = (Max - Min) / 20
        ' Picks a tick step near a twentieth of the range, snapped to 1, 2 or 5 times a power of
        ' ten; the grid interval Ntv is five ticks, and Fxp counts the decimals needed to print
        ' it. Example: Min 1234, Max 1587 gives Njam 17.65, TIC 10, ratio 2, so TIC 20, Ntv 100,
        ' Fxp 0.
        TIC = 10 ^ Int(Math.Log(Njam) / Math.Log(10))
        Njam = CInt(Njam / TIC)
        If Njam >= 5 Then
            TIC = 5 * TIC
        Else
            If Njam >= 2 Then
                TIC = 2 * TIC
            End If
        End If
        Ntv = 5 * TIC
        Fxp = 0
        Do While (Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) >= 0.0001)
            Fxp = Fxp + 1
        Loop
        ' Min is floored and Max raised to multiples of Ntv, so 1234..1587 becomes 1200..1600.
        Min = Ntv * Int(Min / Ntv)
        Max = Ntv * Int(Max / Ntv + 0.9999)
        Njam = (Max - Min) / Nuki
    End Sub
    Public Sub GraWhole()
        ' Ax1 and Ay0 hold the plot width and height, not corners; the box runs from (Ax0, Ay1) to
        ' (Ax0 + Ax1, Ay1 + Ay0).
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay1 = PB2top
        Ay0 = PB2hgt
    End Sub
    Public Sub XaxSec()   ' x axis section
        Dim G As Graphics = Me.CreateGraphics
        Xs0 = Ax0
        Xs1 = Ax0 + Ax1
        ' World x extends one index past each end of the page, so the end pillars sit inside the
        ' frame. Screen y is flipped: Ymin maps to the bottom edge.
        Xw0 = Rst - 1
        Xw1 = Ren + 1

        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()

        ' Kept for MouseMove; dlt is the spacing between neighbouring indices when the page spans
        ' Ndsp indices, 700 / 101 ≈ 6.93.
        dx0 = Xs0
        dx1 = Xs1
        dy1 = Ay1
        dy0 = Ay0 + Ay1
        dlt = Ax1 / (Ndsp + 1)

        ' Multiples of 10 get a solid white line labelled below the axis, moved left 3 pixels per
        ' character; other indices get a dashed yellow line.
        For i = Rst - 1 To Ren + 1
            Xw = i
            Yw = Ymin
            WLDSCR()
            t0 = Xs
            t1 = Ys
            Yw = Ymax
            WLDSCR()
            If 10 * (i \ 10) = i Then
                G.DrawLine(myWht, Xs, Ys, t0, t1)
                t = Int(Str(i + 1).Length)
                G.DrawString(i, FntR09, BrBlk, t0 - 3 * t, t1 + 5)
            Else
                myYel.DashStyle = Drawing2D.DashStyle.Dash
                G.DrawLine(myYel, Xs, Ys, t0, t1)
            End If
        Next i

    End Sub
    Public Sub YaxSec()   ' y axis secion
        Dim G As Graphics = Me.CreateGraphics
        Xs0 = Ax0
        Xs1 = Ax0 + Ax1
        ' Horizontal lines run from Xw0 to Xw1, which always map to the frame edges, so this x
        ' range differs from XaxSec without changing the result.
        Xw0 = Rst
        Xw1 = Ren + 1
        Ys0 = Ay0 + Ay1
        Ys1 = Ay1
        Yw0 = Ymin
        Yw1 = Ymax
        WSCOEF()

        For u = Ymin To Ymax Step Yntv    ' y axis as Ymin ~ Ymax step Yntv
            Xw = Xw0
            Yw = u
            WLDSCR()
            t0 = Xs
            t1 = Ys
            Xw = Xw1
            WLDSCR()
            G.DrawLine(myWht, t0, t1, Xs, Ys)
            t = Int(Str(Yw).Length)
            G.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 8)
        Next u
        G.DrawRectangle(myBlk, Ax0, Ay1, Ax1, Ay0)   ' 2番目の描画　外枠

    End Sub
    Private Sub DrwSin()    ' draw VALline and Xch 
        Dim G As Graphics = Me.CreateGraphics

        ' Ken is clamped so the last page stops at the final pillar even when Ren lies beyond it.
        Kst = Rst
        Ken = Ren
        If Ken > Nsin Then Ken = Nsin

        Xs0 = Ax0
        Xs1 = Ax0 + Ax1
        ' Same x mapping as XaxSec, so each box is centred on its grid line.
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

            ' The box is 7 pixels wide, starting 3 left of the index; y1 is the top at Upp and y2
            ' the height down to Low. With Ymin 1200, Ymax 1600 and height 450, Ytrn is -1.125, so
            ' Upp 1500 and Low 1400 give 112.5 pixels.
            x1 = Xs - 3
            y1 = Ys
            Yw = Low(i)
            WLDSCR()
            x2 = 7
            y2 = Ys - y1
            If jnd(i) = 0 Then
                G.DrawRectangle(myRed, x1, y1, x2, y2)
            Else
                G.DrawRectangle(myBlu, x1, y1, x2, y2)
            End If
        Next i
    End Sub
    Public Sub WSCOEF()    '   calcurate world ＝＞ screen  conversion coefficient
        ' -- X 軸 --
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        ' -- Y 軸 --
        If Yw1 = Yw0 Then Debugger.Break()
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub
    ''' <summary>
    ''' Index 50 with Xw0 0 lands about 346.5 pixels right of Xs0.
    ''' </summary>
    Public Sub WLDSCR()  ' use WSCOEF:     convert world --> screen co-ordinate
        ' -- X 軸 --
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        ' -- Y 軸 --
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim G As Graphics = Me.CreateGraphics

        ' Drawing goes straight to the form through CreateGraphics, so the old page has to be
        ' wiped before redrawing.
        G.Clear(System.Drawing.SystemColors.ActiveBorder)    ' 全消去
        ' NewValue is rounded up to a multiple of 10 as the page end, and the page is the Ndsp
        ' indices ending there: 137 gives Ren 140, Rst 41. When that start would fall below 1, as
        ' for 45, the page becomes 1..100.
        Ren = e.NewValue
        Ren = 10 * ((Ren - 1) \ 10 + 1)
        Rst = Ren - Ndsp + 1
        If Rst < 1 Then
            Rst = 1
            Ren = Ndsp
        End If
        ' Set before MyGraph, whose scan and DrwSin read them; the last visible pillar is then
        ' shown.
        Ken = Ren
        Kst = Rst
        If Ken > Nsin Then Ken = Nsin
        MyGraph()
        n = Ken
        DISP_KAB()

    End Sub

    Private Sub DrwShinne_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        x = e.X
        y = e.Y
        ' Inverts the XaxSec mapping and truncates, so n is the index at or left of the pointer:
        ' with Rst 41 and x 350 pixels in, Int(50.5) is 50 and n is 90. Left of the plot picks
        ' Rst; any other outside point picks Ren.
        If x >= dx0 And x <= dx1 And y >= dy1 And y <= dy0 Then
            If x > (dx1) Then
                n = Ren
            Else
                If x < dx0 Then
                    n = Rst
                Else
                    n = Rst + Int((x - dx0) / dlt) - 1
                End If
            End If
        Else
            If x < dx0 Then
                n = Rst
            Else
                n = Ren
            End If
        End If
        DISP_KAB()
    End Sub
    Public Function FNNUM(ByVal T) As Single
        ' Str puts a space or minus before the digits; Mid drops it, and a minus is added back for
        ' negatives. The string converts to the Single result.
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
    Private Sub DISP_KAB()
        ' Only for an index on the current page; Tno(n) selects the row of St, Hi, Lo, En, Dk and
        ' Dt that belongs to pillar n.
        If n > 0 And Rst <= n And n <= Ren Then
            Dim yy, mm, dd As Single
            i = jnd(n)
            j = Tno(n)
            t = Dt(Tno(n))
            ' Dt is split into its leading, middle and trailing two-digit pairs, shown as 2000 + yy
            ' / mm / dd with zero padding.
            yy = Dt(Tno(n)) \ 10000
            ss = FNNUM(2000 + yy)
            mm = (Dt(Tno(n)) - 10000 * yy) \ 100
            ' Right("0" & …, 2) pads a single digit, so 4 becomes 04.
            ss = ss + "/" + VB.Right("0" & FNNUM(mm), 2)
            dd = Dt(Tno(n)) - 10000 * yy - 100 * mm
            ss = ss + "/" + VB.Right("0" & FNNUM(dd), 2)
            TextBox1.Text = ss
            TextBox2.Text = St(Tno(n))
            TextBox3.Text = Hi(Tno(n))
            TextBox4.Text = Lo(Tno(n))
            TextBox5.Text = En(Tno(n))
            TextBox6.Text = Dk(Tno(n))
            TextBox7.Text = n
            TextBox8.Text = Low(n)
            TextBox9.Text = Upp(n)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' 銘柄変更
        Beep()
        ' Napp cycles through 1..Nmei before a new Meigara form opens; this form stays open.
        Napp = Napp + 1
        If Napp > Nmei Then Napp = 1
        Dim NewForm As New Meigara
        NewForm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End stops the whole application at once.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim NewForm As New mnuTechAnal
        NewForm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Beep()
        Dim NewForm As New SelShinne
        NewForm.Show()
    End Sub
End Class
