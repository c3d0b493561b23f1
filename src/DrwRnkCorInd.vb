''' <summary>
''' Full-screen form that draws a window of daily bars as candlesticks, with a second panel below
''' holding the two series Tempor.Cr0 and Tempor.Cor, a scroll bar that moves the window, and text
''' boxes that show one day's values. Load sizes the controls and sets the window to the last
''' KabDim.Ndsp bars. MyGraph is also the Paint handler and redraws everything: it finds each
''' panel's range, rounds it with SCALE4, sets the plot frame, then draws the month grid, the price
''' panel and the lower panel. The routines share module-level state: WSCOEF builds a
''' world-to-screen mapping in DrwGra and WLDSCR applies it, while DrwAxe holds ranges and frame
''' edges. XaxSec must run before GraRosoku and the mouse handler, because it stores dx0, dx1, dy0
''' and dy1, which both of them read.
''' </summary>
Public Class DrwRnkCorInd
    ''' <summary>
    ''' Total height in pixels of the two stacked panels; MyGraph resets it to 440 on every redraw,
    ''' so the 450 set at load never reaches the drawing code.
    ''' </summary>
    Dim Ylen As Int32

    Private Sub DrwRnkCorInd_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        Beep()

        '----- Form Imformation
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        ' The form is stretched over the whole primary screen, and every later position is
        ' measured from it.
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Text = TIT

        Beep()

        '----- Picture Box 1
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

        ' The four 180-pixel buttons sit in one row 50 pixels above the box bottom, at Xcnt-390,
        ' -190, +10 and +210, which leaves 20-pixel gaps and centres the row.
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10

        '----- Picture Box 2
        PB2wid = 755
        ' The 755 by 450 plot area is centred in the outer box, then moved 55 pixels right to make
        ' room for axis labels and 50 up to leave space for the month and year text.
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
        TextBox9.Width = 50
        TextBox9.Height = 10

        ' Values go in the top row of text boxes and the two lower-panel values in a second row 20
        ' pixels lower; each label sits just left of its box.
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
        TextBox8.Left = PB1lft + 285
        TextBox9.Top = PB1top + 20
        TextBox9.Left = PB1lft + 385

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
        Label9.Left = PB1lft + 345

        Label12.Top = PB1top + 3
        Label12.Left = PB1lft
        ' Shows the current MeiLst code and name in the top-left corner.
        Label12.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei

        HScrollBar1.Left = PB1lft + 85
        ' The scroll bar is as wide as the plot area, so it lines up under the bars.
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540


        '----- Pricture Box 1
        Ylen = 450

        '-----
        KabDim.Ndsp = 150
        ' Starts on the newest bars: Ken is the last index and Kst is Ndsp-1 bars earlier, so 150
        ' bars are shown, e.g. Nkab=400 gives bars 251 to 400.
        KabDim.Ken = KabDim.Nkab
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1

        '----- HScroll Bar
        HScrollBar1.Maximum = KabDim.Nkab + 9
        HScrollBar1.Minimum = KabDim.Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = KabDim.Nkab
        Call MyGraph()
    End Sub
    Public Sub MyGraph() Handles MyBase.Paint
        ' Ylen is split into Trat=5 units of 88 pixels: 3 units (264 px) for prices and 2 units
        ' (176 px) for the lower panel.
        Ylen = 440
        '----- First Graph : 1 株 2 出来高 Y-ratio
        NumGra.Yrat = 3
        NumGra.Zrat = 2
        NumGra.Trat = NumGra.Yrat + NumGra.Zrat
        NumGra.Yunt = Ylen / NumGra.Trat
        '----- First Graph 1 株
        Call MnxKab()
        ' SCALE4 reads and overwrites the shared DrwAxe.Min/Max/Ntv/Fxp, so each result is copied
        ' to the Y or Z fields before the next scan replaces it.
        Call SCALE4()
        DrwAxe.Ymin = DrwAxe.Min
        DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv
        DrwAxe.Yfxp = DrwAxe.Fxp


        '------ First RCI
        Call MnxRCI()
        Call SCALE4()
        DrwAxe.Zmin = DrwAxe.Min
        DrwAxe.Zmax = DrwAxe.Max
        DrwAxe.Zntv = DrwAxe.Ntv
        DrwAxe.Zfxp = DrwAxe.Fxp

        '----- Data compressor rate
        Call GraWhole()

        ' Order matters: GraWhole sets the frame that XaxSec reads, and XaxSec sets the dx0/dx1
        ' that GraRosoku uses for its bar spacing.
        Call XaxSec()

        '----- First Graph 1 株
        Call GraRosoku()

        '----- First RCI
        Call GraRCI()

        ' After a redraw the text boxes show the newest bar in the window.
        Tempor.n = KabDim.Ken
        Call DISP_KAB()

    End Sub
    ''' <summary>
    ''' Finds the lowest Lo and highest Hi over the visible window, starting from ±999999999 so the
    ''' first bar always replaces both.
    ''' </summary>
    Private Sub MnxKab()
        DrwAxe.Min = 999999999
        DrwAxe.Max = -DrwAxe.Min
        For i = KabDim.Kst To KabDim.Ken
            If DrwAxe.Min > KabDim.Lo(i) Then DrwAxe.Min = KabDim.Lo(i)
            If DrwAxe.Max < KabDim.Hi(i) Then DrwAxe.Max = KabDim.Hi(i)
        Next i
    End Sub
    ''' <summary>
    ''' Builds one shared range for both lower-panel series so they plot on the same scale; entries
    ''' equal to -9999 mark days with no value and are skipped.
    ''' </summary>
    Private Sub MnxRCI()
        DrwAxe.Min = 999999999
        DrwAxe.Max = -DrwAxe.Min
        For i = KabDim.Kst To KabDim.Ken
            ii = Tempor.Cr0(i)
            If Tempor.Cr0(i) <> -9999 Then
                If DrwAxe.Min > Tempor.Cr0(i) Then DrwAxe.Min = Tempor.Cr0(i)
                If DrwAxe.Max < Tempor.Cr0(i) Then DrwAxe.Max = Tempor.Cr0(i)
            End If
            If Tempor.Cor(i) <> -9999 Then
                If DrwAxe.Min > Tempor.Cor(i) Then DrwAxe.Min = Tempor.Cor(i)
                If DrwAxe.Max < Tempor.Cor(i) Then DrwAxe.Max = Tempor.Cor(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Sets the frame edges of the plot area. Ay0 is its bottom pixel row and Ay1 is 10 pixels
    ''' below its top; Ahgt receives that bottom row, not a height, and later code uses it that way.
    ''' </summary>
    Public Sub GraWhole()


        DrwAxe.Ax0 = PB2lft
        DrwAxe.Ax1 = PB2wid
        DrwAxe.Ay0 = PB2top + PB2hgt
        DrwAxe.Ay1 = PB2top + 10

        DrwAxe.Alft = DrwAxe.Ax0
        DrwAxe.Awid = DrwAxe.Ax1
        DrwAxe.Atop = DrwAxe.Ay1
        DrwAxe.Ahgt = DrwAxe.Ay0

    End Sub
    ''' <summary>
    ''' Draws a vertical grid line at the first visible bar of each month, labelled with the month
    ''' number and, when the year changes, the year.
    ''' </summary>
    Public Sub XaxSec()

        Dim myGrp As System.Drawing.Graphics
        myGrp = Me.CreateGraphics() '結果コントロールのグラフィックス・オブジェクトの作成

        '------ Make X-axis
        DrwGra.Xs0 = DrwAxe.Alft
        DrwGra.Xs1 = DrwAxe.Alft + DrwAxe.Awid
        ' Using one empty slot on each side (Kst-1 and Ken+1) keeps the first and last bars off
        ' the frame edges. For Kst=251, Ken=400 and width 755, Xtrn=755/151=5 px per bar.
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1

        DrwGra.Ys1 = DrwAxe.Atop
        ' With the world y range set equal to the screen range, Ytrn is 1 and WLDSCR returns Yw
        ' unchanged, so the pixel rows Ay0 and Ay1 can be passed as world values.
        DrwGra.Yw0 = DrwGra.Ys0
        DrwGra.Yw1 = DrwGra.Ys1
        '------ Calculate Scale Change Coefficient
        Call WSCOEF()

        '------ Set Axes Division

        DrwAxe.Dx = 5
        DrwAxe.Dy = DrwGra.Ys0 - DrwGra.Ys1
        ' These module-level edges are kept after drawing; the mouse handler uses them to hit-test
        ' the plot and to map x back to a bar.
        dx0 = DrwGra.Xs0
        dx1 = DrwGra.Xs1
        dy1 = DrwAxe.Atop
        dy0 = DrwAxe.Ahgt

        '------ Draw XAxis
        '       dimention change
        Yr0 = -1
        Mo0 = 0

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken

            ' Dt packs a year offset times 10000 plus month times 100 plus day; integer division
            ' recovers the year offset and the month, and the year is shown as 2000 plus the
            ' offset.
            Yr = Int(KabDim.Dt(DrwGra.Xw) / 10000)
            Mo = Int((KabDim.Dt(DrwGra.Xw) - 10000 * Yr) / 100)

            If Mo0 <> Mo Then
                Mo0 = Mo
                DrwGra.Yw = DrwAxe.Ay0
                Call WLDSCR()
                t0 = DrwGra.Xs
                t1 = DrwGra.Ys
                DrwGra.Yw = DrwAxe.Ay1
                Call WLDSCR()
                myGrp.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, t0, t1)
                myGrp.DrawString(Mo0, DrwPen.FntR09, Brushes.Black, DrwGra.Xs - 8, t1 + 5)
                If Yr0 <> Yr Then
                    Yr0 = Yr
                    myGrp.DrawString(2000 + Yr0, DrwPen.FntR09, Brushes.Black, DrwGra.Xs - 8, t1 + 20)
                End If
            End If
        Next DrwGra.Xw
    End Sub
    ''' <summary>
    ''' Draws the price panel: horizontal grid lines with values, one candlestick per visible bar, a
    ''' frame and a vertical label.
    ''' </summary>
    Public Sub GraRosoku()    'Draw First Graph

        Dim yStart, yEnd, yHigh, yLow As Single
        Dim myps As System.Drawing.Graphics
        myps = Me.CreateGraphics() '結果コントロールのグラフィックス・オブジェクトの作成


        DrwAxe.Dy = NumGra.Yunt * NumGra.Yrat
        DrwGra.Xw0 = KabDim.Kst - 1           'Left
        DrwGra.Xw1 = KabDim.Ken + 1           'Right
        DrwGra.Yw0 = DrwAxe.Ymin
        DrwGra.Yw1 = DrwAxe.Ymax

        ' Ys0 is where Ymin lands (the lower edge of the 264-pixel panel) and Ys1 is where Ymax
        ' lands (Atop), so Ytrn is negative and higher prices are drawn higher up.
        DrwGra.Ys0 = DrwAxe.Atop + DrwAxe.Dy  'Top
        DrwGra.Ys1 = DrwAxe.Atop              'bottom
        Call WSCOEF()

        ' Pixels per bar, the same value as Xtrn. The mouse handler divides by it, e.g.
        ' 755/(150+1)=5.
        dlt = (dx1 - dx0) / (KabDim.Ndsp + 1)

        'Draw Y-Axe
        For DrwGra.Yw = DrwAxe.Ymin + DrwAxe.Yntv To DrwAxe.Ymax Step DrwAxe.Yntv
            DrwGra.Xw = DrwGra.Xw0
            Call WLDSCR()
            t0 = DrwGra.Xs
            t1 = DrwGra.Ys

            DrwGra.Xw = DrwGra.Xw1
            Call WLDSCR()
            myps.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, t0, t1)

            u = Len(Str(DrwGra.Yw))
            ' Str adds a leading sign space, so a value of 1500 has length 5 and its label starts
            ' 35 pixels left of the axis.
            t = Int(Len(Str(DrwGra.Yw)))

            myps.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, t0 - t * 7, t1 - 10)

        Next DrwGra.Yw

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            t = KabDim.Dt(DrwGra.Xw)

            DrwGra.Yw = KabDim.St(DrwGra.Xw)

            Call WLDSCR()
            yStart = DrwGra.Ys

            DrwGra.Yw = KabDim.En(DrwGra.Xw)

            Call WLDSCR()
            yEnd = DrwGra.Ys

            DrwGra.Yw = KabDim.Hi(DrwGra.Xw)

            Call WLDSCR()
            yHigh = DrwGra.Ys

            DrwGra.Yw = KabDim.Lo(DrwGra.Xw)

            Call WLDSCR()
            yLow = DrwGra.Ys

            ' Screen y grows downward, so yStart < yEnd means the open is above the close. A falling
            ' day is drawn blue and a rising day red. A day whose open equals its close gets neither
            ' body nor wick.
            If yStart < yEnd Then
                ' The body is 3 pixels wide, centred on the bar's x, and spans the rows of the
                ' open and the close; the wick runs from the high row to the low row.
                myps.FillRectangle(DrwPen.BrBlu, DrwGra.Xs - 1, yStart, 3, yEnd - yStart)
                myps.DrawLine(DrwPen.myBlu, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
            ElseIf yStart > yEnd Then
                myps.FillRectangle(DrwPen.BrRed, DrwGra.Xs - 1, yEnd, 3, yStart - yEnd)
                myps.DrawLine(DrwPen.myRed, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
            End If
        Next DrwGra.Xw

        DrwGra.Xw = KabDim.Kst - 1
        DrwGra.Yw = DrwAxe.Ymax
        Call WLDSCR()
        t0 = DrwGra.Xs
        t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1
        DrwGra.Yw = DrwAxe.Ymin
        Call WLDSCR()
        ' The frame spans from (Kst-1, Ymax) to (Ken+1, Ymin), the same box the mapping was built
        ' on.
        myps.DrawRectangle(DrwPen.myBlk, t0, t1, DrwGra.Xs - t0, DrwGra.Ys - t1)

        DrwGra.Xw = DrwGra.Xw0
        DrwGra.Yw = DrwGra.Yw1
        Call WLDSCR()
        ' The two characters are stacked vertically 90 pixels left of the frame, one unit below
        ' the top and one unit above the panel bottom.
        myps.DrawString("株", DrwPen.FntB09, DrwPen.BrBlk, DrwGra.Xs - 90, DrwGra.Ys + NumGra.Yunt)
        myps.DrawString("価", DrwPen.FntB09, DrwPen.BrBlk, DrwGra.Xs - 90, DrwGra.Ys + (NumGra.Yrat - 1) * NumGra.Yunt)

    End Sub
    ''' <summary>
    ''' Draws the lower panel: grid lines with a dashed line at zero, the Cr0 series in blue, the
    ''' Cor series in red, a frame and a three-part label.
    ''' </summary>
    Public Sub GraRCI() 'Draw Second and Third Grapf
        Dim myps As System.Drawing.Graphics
        Dim DashPen As New Pen(Color.Green)
        myps = Me.CreateGraphics() '結果コントロールのグラフィックス・オブジェクトの作成

        DashPen.DashStyle = Drawing2D.DashStyle.Dash

        DrwAxe.Dz = NumGra.Yunt * NumGra.Zrat
        DrwGra.Xw0 = KabDim.Kst - 1           'Left
        DrwGra.Xw1 = KabDim.Ken + 1           'Right
        DrwGra.Yw0 = DrwAxe.Zmin
        DrwGra.Yw1 = DrwAxe.Zmax
        ' The lower panel fills the space from Ylen down to Ylen-Dz below Atop, i.e. pixels 264 to
        ' 440, directly under the price panel. Zmin maps to the lower edge.
        DrwGra.Ys0 = DrwAxe.Atop + Ylen    'Top
        DrwGra.Ys1 = DrwGra.Ys0 - DrwAxe.Dz          'bottom
        Call WSCOEF()

        'Draw Y-Axe
        For DrwGra.Yw = DrwAxe.Zmin To DrwAxe.Zmax Step DrwAxe.Zntv
            DrwGra.Xw = DrwGra.Xw0
            Call WLDSCR()
            t0 = DrwGra.Xs
            t1 = DrwGra.Ys

            DrwGra.Xw = DrwGra.Xw1
            Call WLDSCR()
            ' Only an exact 0.0 gets the dashed pen. SCALE4 makes Zmin a multiple of Zntv, so zero
            ' falls on a grid line when the range crosses it.
            If DrwGra.Yw = 0.0 Then
                myps.DrawLine(DashPen, DrwGra.Xs, DrwGra.Ys, t0, t1)
            Else
                myps.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, t0, t1)
            End If
            Call FxdPnt(DrwGra.Yw, s, Int(DrwAxe.Zfxp))
            ss = Microsoft.VisualBasic.Left(s, 1)
            If ss = "-" Then
                ' Each label character is given about 8 pixels if the label is negative, otherwise
                ' 9, plus 4 more for a single character, times the length. E.g. "-0.5" is 32 px
                ' and "5" is 13 px left of the axis.
                n = 8
            Else
                n = 9
            End If
            If s.Length = 1 Then n = n + 4
            n = n * s.Length
            myps.DrawString(s, DrwPen.FntR09, DrwPen.BrGrn, t0 - n, t1 - 10)

        Next DrwGra.Yw

        ' ind stays 0 until the first day that has a value; that day gets a dot, and each later
        ' day is joined to the previous point by a line.
        ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If ind = 0 Then
                If Tempor.Cr0(DrwGra.Xw) <> -9999 Then
                    DrwGra.Yw = Tempor.Cr0(DrwGra.Xw)
                    Call WLDSCR()
                    myps.DrawEllipse(DrwPen.myBlu, DrwGra.Xs, DrwGra.Ys, 1, 1)
                    t0 = DrwGra.Xs
                    t1 = DrwGra.Ys
                    ind = 1
                End If
            Else
                DrwGra.Yw = Tempor.Cr0(DrwGra.Xw)
                Call WLDSCR()
                myps.DrawLine(DrwPen.myBlu, t0, t1, DrwGra.Xs, DrwGra.Ys)
                t0 = DrwGra.Xs
                t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw

        ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If ind = 0 Then
                If Tempor.Cor(DrwGra.Xw) <> -9999 Then
                    DrwGra.Yw = Tempor.Cor(DrwGra.Xw)
                    Call WLDSCR()
                    myps.DrawEllipse(DrwPen.myRed, DrwGra.Xs, DrwGra.Ys, 1, 1)
                    t0 = DrwGra.Xs
                    t1 = DrwGra.Ys
                    ind = 1
                End If
            Else
                DrwGra.Yw = Tempor.Cor(DrwGra.Xw)
                Call WLDSCR()
                myps.DrawLine(DrwPen.myRed, t0, t1, DrwGra.Xs, DrwGra.Ys)
                t0 = DrwGra.Xs
                t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw

        DrwGra.Xw = KabDim.Kst - 1
        DrwGra.Yw = DrwAxe.Zmax
        Call WLDSCR()
        t0 = DrwGra.Xs
        t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1
        DrwGra.Yw = DrwAxe.Zmin
        Call WLDSCR()
        myps.DrawRectangle(DrwPen.myBlk, t0, t1, DrwGra.Xs - t0, DrwGra.Ys - t1)

        DrwGra.Xw = DrwGra.Xw0
        DrwGra.Yw = DrwGra.Yw1
        Call WLDSCR()
        myps.DrawString("相関１", DrwPen.FntB09, DrwPen.BrBlu, DrwGra.Xs - 90, DrwGra.Ys + 40)
        myps.DrawString("　と　", DrwPen.FntB09, DrwPen.BrGrn, DrwGra.Xs - 85, DrwGra.Ys + 80)
        myps.DrawString("相関２", DrwPen.FntB09, DrwPen.BrRed, DrwGra.Xs - 90, DrwGra.Ys + 120)

    End Sub
    ''' <summary>
    ''' Sets the pixels per world unit for the current frame. The caller must fill Xs0/Xs1/Xw0/Xw1
    ''' and Ys0/Ys1/Yw0/Yw1 first, and every following WLDSCR uses these until the next call.
    ''' </summary>
    Public Sub WSCOEF()
        ' Calculate Scale Change Coefficient
        DrwGra.Xtrn = (DrwGra.Xs1 - DrwGra.Xs0) / (DrwGra.Xw1 - DrwGra.Xw0)
        DrwGra.Ytrn = (DrwGra.Ys1 - DrwGra.Ys0) / (DrwGra.Yw1 - DrwGra.Yw0)
    End Sub
    ''' <summary>
    ''' Linear map from world (Xw, Yw) to screen (Xs, Ys), anchored so Xw0 maps to Xs0 and Yw0 maps
    ''' to Ys0.
    ''' </summary>
    Public Sub WLDSCR()       'World to screen Converter
        DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)
    End Sub

    ''' <summary>
    ''' Rounds the range in DrwAxe.Min/Max to a neat grid. E.g. 1200 to 1850: tc=650/20 is stored as
    ''' 32, TIC=10, 32/10 is stored as 3 so TIC=20, and Ntv=100. That gives a grid of 1200 to 1900
    ''' with Fxp=0.
    ''' </summary>
    Public Sub SCALE4()
        Dim tc As Int32
        tc = (DrwAxe.Max - DrwAxe.Min) / 20
        If tc = 0 Then
            DrwAxe.TIC = 1
        Else
            DrwAxe.TIC = 10 ^ Int(Math.Log(tc) / Math.Log(10))
        End If
        tc = tc / DrwAxe.TIC
        If tc >= 5 Then
            DrwAxe.TIC = 5 * DrwAxe.TIC
        ElseIf tc >= 2 Then
            DrwAxe.TIC = 2 * DrwAxe.TIC
        End If
        DrwAxe.Ntv = 5 * DrwAxe.TIC
        DrwAxe.Fxp = 0
        ' Fxp becomes the number of decimals needed to write Ntv exactly (to 0.0001). E.g. Ntv=0.5
        ' needs one decimal and Ntv=100 needs none.
        While Math.Abs(Int(DrwAxe.Ntv * 10 ^ DrwAxe.Fxp + 0.5) - (DrwAxe.Ntv * 10 ^ DrwAxe.Fxp)) >= 0.0001
            DrwAxe.Fxp = DrwAxe.Fxp + 1
        End While
        ' Min is rounded down and Max up to whole intervals. The 0.9999 rounds Max up unless it is
        ' already a multiple.
        DrwAxe.Min = DrwAxe.Ntv * Int(DrwAxe.Min / DrwAxe.Ntv)
        DrwAxe.Max = DrwAxe.Ntv * Int(DrwAxe.Max / DrwAxe.Ntv + 0.9999)
    End Sub
    ''' <summary>
    ''' Fills the text boxes for bar Tempor.n; nothing changes when n is 0 or outside the visible
    ''' window.
    ''' </summary>
    Private Sub DISP_KAB()
        Dim d, m, y As Single


        If Tempor.n > 0 And KabDim.Kst <= Tempor.n And Tempor.n <= KabDim.Ken Then
            y = KabDim.Dt(Tempor.n) \ 10000
            m = (KabDim.Dt(Tempor.n) - 10000 * y) \ 100
            d = KabDim.Dt(Tempor.n) - 10000 * y - 100 * m

            ss = FNNUM(2000 + y)

            ' FNNUM gives back a number, so "0" & value followed by Right(...,2) pads it to two
            ' digits: 7 becomes "07", and 12 becomes "012", which is cut back to "12".
            ss = ss + "/" + Microsoft.VisualBasic.Right(("0" & FNNUM(m)), 2)
            ss = ss + "/" + Microsoft.VisualBasic.Right(("0" & FNNUM(d)), 2)

            TextBox1.Text = ss
            TextBox2.Text = KabDim.St(Tempor.n)
            TextBox3.Text = KabDim.Hi(Tempor.n)
            TextBox4.Text = KabDim.Lo(Tempor.n)
            TextBox5.Text = KabDim.En(Tempor.n)
            TextBox6.Text = KabDim.Dk(Tempor.n)

            ' The change from the previous bar's En needs a previous bar, so bar 1 shows dashes
            ' instead.
            If Tempor.n = 1 Then
                TextBox7.Text = " ------"
            Else
                TextBox7.Text = KabDim.En(Tempor.n) - KabDim.En(Tempor.n - 1)
            End If

            ii = Tempor.Cr0(Tempor.n)
            ' The sentinel -9999 shows as dashes; real values show with one decimal.
            If Tempor.Cr0(Tempor.n) = -9999 Then
                TextBox8.Text = " ------"
            Else
                TextBox8.Text = Format(Tempor.Cr0(Tempor.n), "###0.0")
            End If
            If Tempor.Cor(Tempor.n) = -9999 Then
                TextBox9.Text = " ------"
            Else
                TextBox9.Text = Format(Tempor.Cor(Tempor.n), "###0.0")
            End If

        End If


    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.ScrollEventArgs) _
           Handles HScrollBar1.Scroll
        Dim myps As System.Drawing.Graphics
        myps = Me.CreateGraphics() '結果コントロールのグラフィックス・オブジェクトの作成

        ' The form is cleared first so the old window's bars and labels don't show through the
        ' redraw.
        myps.Clear(System.Drawing.SystemColors.ActiveBorder)

        ' The scroll value is the last visible bar, and the window keeps its Ndsp-bar width behind
        ' it.
        KabDim.Ken = e.NewValue
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1

        Call MyGraph()

        Tempor.n = KabDim.Ken


        Call DISP_KAB()

    End Sub
    ''' <summary>
    ''' Chooses which bar to show from the pointer. Inside the plot rows, x is mapped to a bar and
    ''' clamped at the edges; above or below the plot, left of dx0 means the first bar and any other
    ''' x the last.
    ''' </summary>
    Private Sub DrwRnkCorInd_MouseMove(ByVal sender As Object, _
   ByVal e As System.Windows.Forms.MouseEventArgs) _
   Handles MyBase.MouseMove

        Tempor.x = e.X
        Tempor.y = e.Y
        If dy1 <= Tempor.y And Tempor.y <= dy0 Then

            If Tempor.x > dx1 Then
                Tempor.n = KabDim.Ken
            ElseIf Tempor.x < dx0 Then
                Tempor.n = KabDim.Kst
            Else
                ' The -1 makes up for the empty slot at Kst-1. With dlt=5, a pointer 12 px right
                ' of dx0 gives Int(2.4)=2, i.e. bar Kst+1, which is drawn 10 px right of dx0.
                Tempor.n = KabDim.Kst + Int((Tempor.x - dx0) / dlt) - 1
            End If

        Else
            If Tempor.x < dx0 Then
                Tempor.n = KabDim.Kst
            Else
                Tempor.n = KabDim.Ken
            End If
        End If
        Call DISP_KAB()

    End Sub
    ''' <summary>
    ''' Writes n as text with Fxp decimals, rounding half up on the magnitude. E.g. n=5, Fxp=1 gives
    ''' "5.0", and n=-0.25, Fxp=1 gives "-0.3".
    ''' </summary>
    Public Sub FxdPnt(ByVal n, ByRef s, ByVal Fxp)
        ' Str writes a fraction below one without its leading zero and puts a sign space in front;
        ' Mid drops that space, and the next line adds the "0".
        s = Mid(Str(Int(Math.Abs(n) * 10 ^ Fxp + 0.5) / 10 ^ Fxp), 2)
        If Fxp > 0 And n <> 0 And Math.Abs(n) < 1 Then s = "0" + s

        If Fxp > 0 Then
            If InStr(s, ".") = 0 Then s = s + "."
            t = InStr(s, ".")
            ' Adds zeros until the number of digits after the point reaches Fxp. For "5." with
            ' Fxp=1, one "0" is added.
            For i = Len(s) - t + 1 To Fxp
                s = s + "0"
            Next i
        End If

        ' With no decimals, values between -1 and 0 round to "0" and get no minus sign.
        If (Fxp = 0 And n <= -1) Or (Fxp > 0 And n < 0) Then s = "-" + s
    End Sub
    ''' <summary>
    ''' Turns a number into text without the sign space Str adds; it is declared As Single, so
    ''' callers get a number back. In DISP_KAB it is only given whole year, month and day values.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single

        t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then
                FNNUM = "-0." + t0
            Else
                FNNUM = "0." + t0
            End If
        ElseIf T < 0 Then
            FNNUM = "-" + t0
        Else
            FNNUM = t0
        End If
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles Button1.Click
        '----- from mnuTechAnal move to Meigara
        Dim childForm As New Meigara
        ' Moves to the next entry in MeiLst, wrapping from Nmei back to 1, before opening the
        ' Meigara form.
        MeiLst.Napp = MeiLst.Napp + 1
        If MeiLst.Napp > MeiLst.Nmei Then
            MeiLst.Napp = 1
        End If

        childForm.Show()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles Button2.Click

        ' End stops the whole application at once, not just this form.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles Button3.Click

        Dim childForm As New mnuTechAnal
        childForm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles Button4.Click

        Dim childForm As New SelRnkCorInd


        childForm.Show()


    End Sub
End Class
