''' <summary>
''' Shows a full-screen chart window for the index range Kst..Ken. It draws one bar per index from
''' the St, En, Hi and Lo arrays and overlays the Sar series, adding arrows where Sec is 1. It also
''' fills text boxes with the values of one chosen index. Most state lives in shared variables
''' outside the class, so MyGraph calls MnxPbr, SCALE4, GraWhole, XaxSec, GraRosoku, DrwSar and
''' DISP_KAB in that order, each reading values the earlier steps stored. WsCoef and WldScr form a
''' linear world-to-screen mapping used by all drawing, which goes straight to the form via
''' CreateGraphics and is rebuilt on each Paint, scroll and load.
''' </summary>
Public Class DrwParabo

    ''' <summary>
    ''' Pixel height of the price axis; 440 matches the gap between Atop (PB2top + 10) and the frame
    ''' bottom (PB2top + 450).
    ''' </summary>
    Private Ylen As Integer

    Private Sub DrwParabo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()

        ' The form covers the primary screen and PB1 (Z5wid x Z5hgt) is centred in it; every
        ' control below is placed by fixed pixel offsets from PB1lft, PB1top or the centre Xcnt.
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height

        Me.Text = TIT

        Beep()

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

        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10

        ' The plot area PB2 is a fixed 755 x 450 block centred in PB1, then shifted 55 px right
        ' and 50 px up.
        PB2wid = 755
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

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

        TextBox1.Top = PB1top
        TextBox1.Left = PB1lft + 175
        TextBox2.Top = PB1top
        TextBox2.Left = PB1lft + 280
        TextBox3.Top = PB1top
        TextBox3.Left = PB1lft + 375
        TextBox4.Top = PB1top
        TextBox4.Left = PB1lft + 470
        TextBox5.Top = PB1top
        TextBox5.Left = PB1lft + 565
        TextBox6.Top = PB1top
        TextBox6.Left = PB1lft + 675
        TextBox7.Top = PB1top
        TextBox7.Left = PB1lft + 805

        TextBox8.Top = PB1top + 20
        TextBox8.Left = PB1lft + 280


        Label1.Top = PB1top + 5
        Label1.Left = PB1lft + 140
        Label2.Top = PB1top + 5
        Label2.Left = PB1lft + 250
        Label3.Top = PB1top + 5
        Label3.Left = PB1lft + 345
        Label4.Top = PB1top + 5
        Label4.Left = PB1lft + 440
        Label5.Top = PB1top + 5
        Label5.Left = PB1lft + 535
        Label6.Top = PB1top + 5
        Label6.Left = PB1lft + 630
        Label7.Top = PB1top + 5
        Label7.Left = PB1lft + 740

        Label8.Top = PB1top + 25
        Label8.Left = PB1lft + 250
        Label9.Top = PB1top + 25
        Label9.Left = PB1lft + 630
        Label10.Top = PB1top + 25
        Label10.Left = PB1lft + 740

        Label12.Top = PB1top + 3
        Label12.Left = PB1lft
        Label12.Text = Str(Cod) + " " + Mei

        HScrollBar1.Left = PB1lft + 85
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540

        ' Ndsp = 150 bars are shown, ending at Ken. With LargeChange 10, the highest value the
        ' user can scroll to is Maximum - 10 + 1 = Nkab and the lowest is Ndsp, so Kst = Ken - 149
        ' stays at least 1. Example: Nkab 400 gives Maximum 409 and a start of Kst 251.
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

    Public Sub MyGraph() Handles MyBase.Paint

        ' Yunt and later Dy = Yunt * Yrat both come out as 440, the pixel distance between Ys1 and
        ' Ys0.
        Ylen = 440
        Yrat = 1
        Trat = Yrat
        Yunt = Ylen / Trat

        MnxPbr()

        SCALE4()
        ' These are the limits already rounded by SCALE4, plus the grid step Ntv and decimal count
        ' Fxp.
        Ymin = Min
        Ymax = Max
        Yntv = Ntv
        Yfxp = Fxp

        GraWhole()

        XaxSec()

        GraRosoku()

        DrwSar()

        n = Ken
        DISP_KAB()

    End Sub

    Public Sub GraWhole()

        t0 = Ymin
        t1 = Ymax

        ' Ahgt holds the y of the frame's bottom edge, not a height; Alft and Awid are its left
        ' edge and width.
        Ax0 = PB2lft
        Ax1 = PB2wid
        Ay0 = PB2top + PB2hgt
        Ay1 = PB2top + 10
        Alft = Ax0
        Awid = Ax1
        Atop = Ay1
        Ahgt = Ay0

    End Sub

    Public Sub GraRosoku()

        Dim Ye, Yst, Yh, Yl As Single
        Dim myGrf As Graphics = Me.CreateGraphics

        ' Ymin..Ymax maps onto Atop + Dy..Atop, so Ytrn is negative and larger values sit higher.
        ' X runs from Kst - 1 to Ken + 1, leaving one empty slot at each side; Xs0 and Xs1 come
        ' from XaxSec.
        Dy = Yunt * Yrat

        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Yw0 = Ymin
        Yw1 = Ymax
        Ys0 = Atop + Dy
        Ys1 = Atop

        WsCoef()

        ' Each grid line gets its value at the left, shifted 7 px per character of Str(Yw).
        ' Example: 1050 gives " 1050", 5 characters, 35 px.
        For Yw = Ymin + Yntv To Ymax Step Yntv
            Xw = Xw0
            WldScr()
            t0 = Xs
            t1 = Ys
            Xw = Xw1
            WldScr()
            myGrf.DrawLine(myWht, Xs, Ys, t0, t1)
            u = Str(Yw).Length
            t = Microsoft.VisualBasic.Int(Str(Yw).Length)
            myGrf.DrawString(Yw, FntR09, BrBlk, t0 - t * 7, t1 - 10)
        Next

        For Xw = Kst To Ken
            t = Dt(Xw)
            Yw = St(Xw)
            WldScr()
            Yst = Ys
            Yw = En(Xw)
            WldScr()
            Ye = Ys
            Yw = Hi(Xw)
            WldScr()
            Yh = Ys
            Yw = Lo(Xw)
            WldScr()
            Yl = Ys
            ' Screen y falls as value rises, so Yst < Ye means St is above En and draws a blue 3
            ' px block; En above St draws red, and equal values draw a short dark-cyan tick. A 1
            ' px line always joins Hi to Lo.
            If Yst < Ye Then
                myGrf.FillRectangle(Brushes.Blue, Xs - 1, Yst, 3, Ye - Yst)
                myGrf.DrawLine(Pens.Blue, Xs, Yh, Xs, Yl)
            ElseIf Yst > Ye Then
                myGrf.FillRectangle(Brushes.Red, Xs - 1, Ye, 3, Yst - Ye)
                myGrf.DrawLine(Pens.Red, Xs, Yh, Xs, Yl)
            Else
                Try
                    myGrf.DrawLine(Pens.DarkCyan, Xs - 1, Yst, Xs + 1, Yst)
                    myGrf.DrawLine(Pens.DarkCyan, Xs, Yh, Xs, Yl)
                Catch ex As Exception
                    ' An exception on a flat bar stops drawing the remaining bars.
                    Exit For
                End Try
            End If
        Next

        ' dlt is the pixel width of one x unit, since the axis spans Ndsp + 1 units. Example: 755
        ' px / 151 = 5 px; the mouse handler divides by it.
        dlt = (dx1 - dx0) / (Ndsp + 1)

        Xw = Kst - 1
        Yw = Ymax
        WldScr()
        t0 = Xs
        t1 = Ys
        Xw = Ken + 1
        Yw = Ymin
        WldScr()
        myGrf.DrawRectangle(myBlk, t0, t1, Xs - t0, Ys - t1)

        Xw = Xw0
        Yw = Yw1
        WldScr()
        myGrf.DrawString("株", FntB09, BrBlk, Xs - 90, Ys + NumGra.Yunt * 3 / 10)
        myGrf.DrawString("価", FntB09, BrBlk, Xs - 90, Ys + NumGra.Yunt * 7 / 10)


        t0 = PB1lft + 700
        t1 = PB1top + 20
        AroKai(t0, t1)

        t0 = PB1lft + 800
        t1 = PB1top + 40
        AroUri(t0, t1)

    End Sub

    Private Sub DrwSar()

        Dim myGrf As Graphics = Me.CreateGraphics

        Dy = Yunt * Yrat

        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Yw0 = Ymin
        Yw1 = Ymax
        Ys0 = Atop + Dy
        Ys1 = Atop

        WsCoef()

        ' ind = 0 makes the next valid Sar start a new segment with a dot, after which each point
        ' is joined to the previous one via t0/t1. Sec = 1 resets ind, breaking the line there.
        ' Entries of -9999 are skipped without a reset, so the line bridges them.
        ind = 0

        For Xw = Kst To Ken
            If Sar(Xw) <> -9999 Then
                If Sec(Xw) = 1 Then
                    ind = 0
                End If
                If ind = 0 Then
                    Yw = Sar(Xw)
                    WldScr()
                    t0 = Xs
                    t1 = Ys
                    myGrf.DrawEllipse(myBrn, t0, t1, 1, 1)
                    ind = 1
                Else
                    Yw = Sar(Xw)
                    WldScr()
                    myGrf.DrawLine(Pens.Brown, t0, t1, Xs, Ys)
                    t0 = Xs
                    t1 = Ys
                End If
            End If
        Next

        For Xw = Kst To Ken
            If Sec(Xw) = 1 Then
                Yw = Sar(Xw)
                WldScr()
                ' A SAR at or above the day's high gives a sell arrow, otherwise a buy arrow.
                If Sar(Xw) >= Hi(Xw) Then
                    AroUri(Xs, Ys)
                Else
                    AroKai(Xs, Ys)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' 2 px blue arrow pointing up, with its tip 5 px below (x1, y1) and wings reaching y1 + 10.
    ''' </summary>
    Public Sub AroKai(ByVal x1 As Integer, ByVal y1 As Integer)

        Dim myGrf As Graphics = Me.CreateGraphics
        Dim Ao As Pen = New Pen(Color.Blue, 2)

        myGrf.DrawLine(Ao, x1, y1 + 5, x1, y1 + 15)
        myGrf.DrawLine(Ao, x1 - 1, y1 + 6, x1 - 5, y1 + 10)
        myGrf.DrawLine(Ao, x1, y1 + 6, x1 + 4, y1 + 10)

    End Sub

    ''' <summary>
    ''' Red mirror of AroKai: the tip is 5 px above (x1, y1) and the arrow points down.
    ''' </summary>
    Private Sub AroUri(ByVal x1 As Integer, ByVal y1 As Integer)

        Dim myGrf As Graphics = Me.CreateGraphics
        Dim Ak As Pen = New Pen(Color.Red, 2)

        myGrf.DrawLine(Ak, x1, y1 - 5, x1, y1 - 15)
        myGrf.DrawLine(Ak, x1 - 1, y1 - 7, x1 - 5, y1 - 10)
        myGrf.DrawLine(Ak, x1, y1 - 7, x1 + 4, y1 - 10)

    End Sub

    ''' <summary>
    ''' Gives Xs = Xs0 + Xtrn * (Xw - Xw0), and likewise for y. Stop breaks into the debugger when
    ''' the y world range is empty, where the division would be by zero.
    ''' </summary>
    Public Sub WsCoef()

        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        If (Yw1 = Yw0) Then Stop
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)

    End Sub

    ''' <summary>
    ''' Callers set the shared Xw and Yw, then read Xs and Ys at once, because the next call
    ''' overwrites them.
    ''' </summary>
    Public Sub WldScr()

        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)

    End Sub

    ''' <summary>
    ''' Starts from ±1e9 so any real Hi, Lo or Sar value replaces them; the -9999 Sar marker is
    ''' excluded.
    ''' </summary>
    Private Sub MnxPbr()

        Min = 1000000000
        Max = -Min

        For i = Kst To Ken
            If Max < Hi(i) Then Max = Hi(i)
            If Min > Lo(i) Then Min = Lo(i)
            If Sar(i) <> -9999 Then
                If Max < Sar(i) Then Max = Sar(i)
                If Min > Sar(i) Then Min = Sar(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets a tick near 1/20 of the range, rounded to 1, 2 or 5 times a power of ten, and makes Ntv
    ''' five ticks. Min and Max are then widened to multiples of Ntv. Example: 1010..1250 gives Dv
    ''' 12, TIC 10, Ntv 50, Min 1000 and Max 1250.
    ''' </summary>
    Public Sub SCALE4()

        Dim Dv As Single
        Dv = (Max - Min) / 20
        TIC = 10 ^ Microsoft.VisualBasic.Int(Math.Log(Dv) / Math.Log(10))
        Dv = CInt(Dv / TIC)
        If Dv >= 5 Then
            TIC = 5 * TIC
        ElseIf Dv >= 2 Then
            TIC = 2 * TIC
        End If
        Ntv = 5 * TIC
        Fxp = 0
        ' Fxp grows until Ntv * 10^Fxp is within 0.0001 of a whole number; Ntv 0.5 stops at Fxp 1.
        Do While Math.Abs(Microsoft.VisualBasic.Int(Ntv * 10 ^ Fxp _
                            + 0.5) - Ntv * 10 ^ Fxp) >= 0.0001
            Fxp = Fxp + 1
        Loop
        Min = Ntv * Microsoft.VisualBasic.Int(Min / Ntv)
        Max = Ntv * Microsoft.VisualBasic.Int(Max / Ntv + 0.9999)

    End Sub

    ''' <summary>
    ''' Setting Yw0/Yw1 equal to Ys0/Ys1 makes Ytrn 1, so WldScr maps y to itself and the pixel
    ''' values Ay0 and Ay1 can be passed as Yw.
    ''' </summary>
    Public Sub XaxSec()

        Dim myGrf As Graphics = Me.CreateGraphics

        Xs0 = Alft
        Xs1 = Alft + Awid

        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Ys1 = Atop
        Yw0 = Ys0
        Yw1 = Ys1
        WsCoef()

        Dx = 5
        Dy = Ys0 - Ys1

        ' These pixel bounds of the plot feed dlt and the mouse handler.
        dx0 = Xs0
        dx1 = Xs1
        dy1 = Atop
        dy0 = Ahgt

        ' Mo0 = 0 and Yr0 = -1 ensure the first index gets a line and a label Dt \ 10000 + 2000.
        ' After that, a white line with Mo marks each change in the middle two digits of Dt.
        Yr0 = -1
        Mo0 = 0

        For Xw = Kst To Ken

            Yr = Microsoft.VisualBasic.Int(Dt(Xw) / 10000)
            Mo = Microsoft.VisualBasic.Int((Dt(Xw) - 10000 * Yr) / 100)
            If Mo0 <> Mo Then
                Mo0 = Mo
                Yw = Ay0
                WldScr()
                t0 = Xs
                t1 = Ys
                Yw = Ay1
                WldScr()
                myGrf.DrawLine(myWht, Xs, Ys, t0, t1)
                myGrf.DrawString(Mo0, FntR09, BrBlk, Xs - 8, t1 + 5)
                If Yr0 <> Yr Then
                    Yr0 = Yr
                    myGrf.DrawString(2000 + Yr0, FntR09, BrBlk, Xs - 8, t1 + 20)
                End If
            End If

        Next

    End Sub

    Private Sub DISP_KAB()

        Dim yy, mm, dd As Single
        ' Out-of-range n, such as Kst - 1 from the mouse handler, leaves the boxes unchanged. Each
        ' field of Dt is padded to two digits with Right("0" & ..., 2).
        If n > 0 And Kst <= n And n <= Ken Then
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
            TextBox7.Text = En(n) - En(n - 1)
            TextBox8.Text = Format$(Sar(n), "######.0")
        End If

    End Sub

    ''' <summary>
    ''' Clears the form, makes the scroll value the new Ken with Kst Ndsp - 1 bars before it, then
    ''' redraws.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll

        Dim myGrf As Graphics = Me.CreateGraphics
        myGrf.Clear(SystemColors.ActiveBorder)

        Ken = e.NewValue
        Kst = Ken - Ndsp + 1

        MyGraph()

        n = Ken
        DISP_KAB()

    End Sub

    Private Sub DrwParabo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        x = e.X
        y = e.Y
        ' Inside the plot's vertical band, n = Kst + Int((x - dx0) / dlt) - 1, clamped at the
        ' frame edges. Example: dlt 5 and x = dx0 + 52 give Int(10.4) = 10, so n = Kst + 9.
        ' Outside the band, only the side of dx0 matters.
        If dy1 <= y And y <= dy0 Then
            If x > dx1 Then
                n = Ken
            ElseIf x < dx0 Then
                n = Kst
            Else
                n = Kst + Microsoft.VisualBasic.Int((x - dx0) / dlt) - 1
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
    ''' Drops the sign column that Str adds, restores "0." for magnitudes under 1 and a minus sign
    ''' for negatives, and returns the text through the Single return type.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single
        t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then
                FNNUM = "-0." + t0
            Else
                FNNUM = "0." + t0
            End If
            Exit Function
        End If
        If T < 0 Then
            FNNUM = "-" + t0
        Else
            FNNUM = t0
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim frm As New Meigara()
        ' Napp wraps from past Nmei back to 1 before a Meigara form opens.
        Napp = Napp + 1
        If Napp > Nmei Then
            Napp = 1
        End If
        frm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As New mnuTechAnal()
        frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelParabo()
        frm.Show()
    End Sub
End Class
