Public Class DrwPcROscil
    Dim Ylen As Integer
    Private Sub DrwPcROscil_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()							'beep when the form is loaded

        Left = Screen.PrimaryScreen.Bounds.Left
        Width = Screen.PrimaryScreen.Bounds.Width
        Top = Screen.PrimaryScreen.Bounds.Top
        Height = Screen.PrimaryScreen.Bounds.Height	'full screen = Screen Size

        Text = TIT										'print title
        Beep()											'beep when the form is loaded

        ' Centres a Z5wid by Z5hgt area on the screen; every control below is placed relative to
        ' PB1lft and PB1top.
        PB1lft = (Width - Z5wid) / 2						'compute margin on X-Y direction
        PB1wid = Z5wid
        PB1top = (Height - Z5hgt) / 2
        PB1hgt = Z5hgt
        Xcnt = Width \ 2							'center of the form

        Button1.Width = 180 : Button1.Height = 30			'resize of button1-4 (width, height)
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30	'set button location referring Xcnt and Ymax
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10

        PB2wid = 755
        ' PB2 is the plot frame, 755 by 450, matching Ylen and the 755-px scroll bar.
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55
        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        TextBox1.Width = 65 : TextBox1.Height = 10	'resize TextBox1-7 (width,height)
        TextBox2.Width = 45 : TextBox2.Height = 10
        TextBox3.Width = 45 : TextBox3.Height = 10
        TextBox4.Width = 45 : TextBox4.Height = 10
        TextBox5.Width = 45 : TextBox5.Height = 10
        TextBox6.Width = 50 : TextBox6.Height = 10
        TextBox7.Width = 70 : TextBox7.Height = 10
        TextBox1.Top = PB1top : TextBox1.Left = PB1lft + 180	'locate TextBox1 and Label1 to display KabDim
        TextBox2.Top = PB1top : TextBox2.Left = PB1lft + 290
        TextBox3.Top = PB1top : TextBox3.Left = PB1lft + 380
        TextBox4.Top = PB1top : TextBox4.Left = PB1lft + 470
        TextBox5.Top = PB1top : TextBox5.Left = PB1lft + 565
        TextBox6.Top = PB1top : TextBox6.Left = PB1lft + 670
        TextBox7.Top = PB1top : TextBox7.Left = PB1lft + 795
        Label1.Top = PB1top + 5 : Label1.Left = PB1lft + 150
        Label2.Top = PB1top + 5 : Label2.Left = PB1lft + 260
        Label3.Top = PB1top + 5 : Label3.Left = PB1lft + 350
        Label4.Top = PB1top + 5 : Label4.Left = PB1lft + 440
        Label5.Top = PB1top + 5 : Label5.Left = PB1lft + 525
        Label6.Top = PB1top + 5 : Label6.Left = PB1lft + 620
        Label7.Top = PB1top + 5 : Label7.Left = PB1lft + 730


        Label10.Top = PB1top : Label10.Left = PB1lft	'display brand code and name (for Meigara.frm)
        Label10.Text = Str(Cod) + " " + Mei

        Label11.Top = PB1top + 520 : Label11.Left = PB1lft + 420	'display "立会年月日"
        Label11.Text = "立　会　年　月　日"

        Label12.Top = PB1top + 140 : Label12.Left = PB1lft + 30	'display "株"
        Label12.Text = "株"

        Label13.Top = PB1top + 280 : Label13.Left = PB1lft + 30	'display "価"
        Label13.Text = "価"

        Label14.Top = PB1top + 385 : Label14.Left = PB1lft + 30	'display "％"
        Label14.Text = "％"

        Label15.Top = PB1top + 415 : Label15.Left = PB1lft + 30	'display "R"
        Label15.Text = "Ｒ"

        Label16.Top = PB1top + 445 : Label16.Left = PB1lft + 30	'display "Oscil"
        Label16.Text = "Oscil"
        ''
        HScrollBar1.Left = PB1lft + 85	'Locate HScrollBar1 under Pictue1 (Left)
        HScrollBar1.Width = PB2wid

        HScrollBar1.Top = PB1top + 540		'Locate HScrollBar1 under Pictue1 (Top)
        ''
        'Set Ylen=Ymax
        Ylen = 450
        ''Set Ndsp = default No. of display Koho in HScrollBar1
        Ndsp = 150
        ''Set Ken and Kst
        Ken = Nkab
        Kst = Ken - Ndsp + 1
        ''Set Maximum, Minimum,LargeChange,SmallChange and Value Property HScrollBar1  (M,m,LC,SC)
        HScrollBar1.Maximum = Nkab + 9
        HScrollBar1.Minimum = Ndsp
        HScrollBar1.LargeChange = 10
        HScrollBar1.SmallChange = 1
        HScrollBar1.Value = Nkab
        ''
        MyGraph()							'Sub Mygraph:graph each Stock in HScrollBar1
    End Sub

    '*** Sub Mygraph:graph each Stock in HScrollBar1 *******************

    Sub MyGraph() Handles MyBase.Paint
        'set the position of "Yt"-unit and "Zt"-unit on the picturebox (using constant ratio)
        Ylen = 450
        Yrat = 2
        Zrat = 1
        Trat = Yrat + Zrat
        ' Ylen 450 is split 2:1, so Yunt = 150. Prices get the upper 300 px (GraRosoku sets Ys0 =
        ' Atop + 300) and %R the lower 150 px in GraPCR.
        Yunt = Ylen / Trat

        'Get Ymin and Ymax(ymax set Min and Max) for Yt by Sub MnxKab,Sub MnxPCR,Sub SCALE4 
        'Get Ymin,Ymax,Yntv (values from Min,Max and Ntv Each) for Yt 
        MNXKAB()
        ' SCALE4 reads and overwrites the shared Min, Max, Ntv and Fxp, so each result is copied
        ' out before the next range is scaled.
        SCALE4()
        ymin = Min
        ymax = Max
        yntv = Ntv
        yfxp = Fxp

        'Get Zmin,Zmax,Zntv,Zfxp for Zt
        MnxPCR()
        SCALE4()
        zmin = Min
        zmax = Max
        zntv = Ntv
        zfxp = Fxp

        'set the position of "Price" and "Volume" on the picturebox
        GraWhole()						'set location Ayt,Azt
        XaxSec()						'draw the section for data
        GraRosoku()						'"Rosoku-bar"
        GraPCR()
        n = Ken							'set default stock(End)
        DISP_KAB()						'display infomation of the stock
    End Sub

    '*** Sub MNXKAB:get Ymin and Ymax(ymax set Min and Max) *************

    Private Sub MNXKAB()
        ' Starts outside any price so the first bar sets both values. With no bars in Kst..Ken
        ' they stay at +1e9 and -1e9.
        Min = 1.0E+09		'initialise Min
        Max = -Min			'initialise Max
        For i = Kst To Ken
            If Min > Lo(i) Then Min = Lo(i)	'set Min the small one of Lo(i) and Min
            If Max < Hi(i) Then Max = Hi(i)	'set Max the biggest one of Hi and Max
        Next								'count
    End Sub

    '*** Sub MnxPCR:get Ymin and Ymax(ymax set Min and Max) *************

    Private Sub MnxPCR()
        Min = 1.0E+09
        Max = -Min
        For i = Kst To Ken
            ' -9999 marks a day without a %R value. It is left out of the range here and out of
            ' the line in GraPCR.
            If Pcr(i) <> -9999 Then						'when Pcr(i)=-9999,nothing is implimented
                If Min > Pcr(i) Then Min = Pcr(i)	'set Min the smaller one of Pcr(i) or Min
                If Max < Pcr(i) Then Max = Pcr(i)	'set Max the biggher one of Pcr(i) or Max
            End If
        Next
        ' With no %R value in the window, or one flat value, the full -100 to 0 scale is used.
        If Min >= Max Then Min = -100 : Max = 0
    End Sub

    '*** Sub GraWhole:set location of "Ayt,Azt",realization only one time ***

    Sub GraWhole()
        Ax0 = PB2lft				'left position of 'Price'
        Ax1 = PB2wid				'width of 'Price'+'Volume'
        Ay0 = PB2top + PB2hgt		'bottom position of 'Price'
        Ay1 = PB2top				'top position of 'Price'
        Alft = Ax0					'at first,left position of 'Price' and 'Volume'
        Awid = Ax1					'at first,width of 'Price' and 'Volume'
        Atop = Ay1					'at first,top position of 'Volume'
        Ahgt = Ay0					'at first,bottom position of 'Price'
    End Sub

    '*** Sub XaxSec:XAxisSection,draw X-axe of each section(offset:Oscil) ****

    Sub XaxSec()
        Dim G As Graphics = Me.CreateGraphics

        'Yt
        Xs0 = Alft					'left position of Price
        ''
        Xs1 = Alft + Awid			'rigjt position of..
        ' One empty slot at each end keeps the first and last bars off the frame edges.
        Xw0 = Kst - 1				'..minimum date means (Kst-1)
        Xw1 = Ken + 1				'..maxmum date means (Ken+1)
        Ys1 = Atop					'top position of Price
        Yw0 = Ys0
        Yw1 = Ys1
        WSCOEF()					'set Xtrn & Ytrn(Wire Screen Coefficient)

        DrwAxe.Dx = 5
        DrwAxe.Dy = Ys0 - Ys1		'distance between top and bottom of Price
        Tempor.dx0 = Xs0
        Tempor.dx1 = Xs1
        Tempor.dy1 = Atop
        Tempor.dy0 = Ahgt

        ' yr0 = -1 and mo0 = 0 never match a real date, so the first bar always gets a month line
        ' and its year. Later years are printed only at their first month.
        Tempor.yr0 = -1
        Tempor.mo0 = 0
        ''
        For Xw = Kst To Ken
            '**********************
            Tempor.yr = Int(Dt(Xw) / 10000)						'float type
            Tempor.mo = Int((Dt(Xw) - 10000 * Tempor.yr) / 100)	'float type
            '
            If Tempor.mo0 <> Tempor.mo Then			'mo0="0",suppose this
                '                                   This process is implimented when month changed
                Tempor.mo0 = Tempor.mo					'move to next month
                Yw = Ay0							'  Near by Ys0
                WLDSCR()								'found XS(Xs0,Ys)
                Tempor.t0 = Xs						'temporary XS from WLDSCR
                Tempor.t1 = Ys						'temporary YS from WLDSCR
                Yw = Ay1							'  Near by PB2top
                WLDSCR()								'found XS(Xs0,Ys)
                G.DrawLine(myWht, Xs, Ys, Tempor.t0, Tempor.t1) 	'paint white for KabJyoh.
                G.DrawString(Tempor.mo0, FntR09, BrBlk, Xs - 8, Tempor.t1 + 5) 		'show the month Kaihi'
                If Tempor.yr0 <> Tempor.yr Then						'when  the year is changed
                    Tempor.yr0 = Tempor.yr
                    G.DrawString(2000 + Tempor.yr0, FntR09, BrBlk, Xs - 8, Tempor.t1 + 20) 	'show the year Kaihi
                End If
            End If
            '**********************
        Next Xw

    End Sub

    '*** Sub GraRosoku:draw Rosoku-bar data ***************************************

    Sub GraRosoku()
        Dim yf As Single, ye As Single, yh As Single, yl As Single, g As Graphics

        g = Me.CreateGraphics

        DrwAxe.Dy = yunt * yrat	  		'x yn (span)

        Xw0 = Kst - 1					'Koho of X-Axis 
        Xw1 = Ken + 1
        Yw0 = ymin						'Value of Y-Axis
        Yw1 = ymax

        Ys0 = Atop + DrwAxe.Dy 		   	'Screen(Pixcel, Xtuan) of Y-Axis
        Ys1 = Atop

        WSCOEF()

        'Sub Grasc & DrawString
        For Yw = ymin + yntv To ymax Step yntv
            Xw = Xw0
            WLDSCR()
            Tempor.t0 = Xs
            Tempor.t1 = Ys
            Xw = Xw1
            WLDSCR()
            g.DrawLine(myWht, Xs, Ys, Tempor.t0, Tempor.t1)			'Dont'use RGB(), but use "Long Vale" from sub GETRGB()

            Tempor.u = Str(Yw).Length		'get the length of Yw

            Tempor.t = Int(Str(Yw).Length)

            ' Labels shift left 7 px per character of Str(Yw), which includes its leading space.
            g.DrawString(Yw, FntR09, BrBlk, Tempor.t0 - Tempor.t * 7, Tempor.t1 - 10)
        Next Yw


        For Xw = Kst To Ken
            Tempor.t = Dt(Xw)
            Yw = St(Xw)
            WLDSCR()
            yf = Ys
            Yw = En(Xw)
            WLDSCR()
            ye = Ys
            Yw = Hi(Xw)
            WLDSCR()
            yh = Ys
            Yw = Lo(Xw)
            WLDSCR()
            yl = Ys
            ' Larger prices have smaller Ys, so yf < ye means the open St lies above the close En.
            ' Those days are filled blue, the opposite red, and equal ones are drawn as a small
            ' cross.
            If yf < ye Then	'when Price is high, Price rises
                g.FillRectangle(Brushes.Blue, (Xs - 1), yf, 3, (ye - yf))
                g.DrawLine(Pens.Blue, Xs, yh, Xs, yl)
            ElseIf yf > ye Then					'when Price is minus, or Price down
                g.FillRectangle(Brushes.Red, (Xs - 1), ye, 3, (yf - ye))
                g.DrawLine(Pens.Red, Xs, yh, Xs, yl)
            Else								' when Price is equal
                Try
                    g.DrawLine(Pens.DarkCyan, (Xs - 1), yf, (Xs + 1), yf)
                    g.DrawLine(Pens.DarkCyan, Xs, yh, Xs, yl)
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next Xw

        ' This must match the X mapping, where Kst - 1 to Ken + 1 spans Ndsp + 1 slots. MouseMove
        ' divides by this value, so GraRosoku has to run before the first mouse move.
        Tempor.dlt = (Tempor.dx1 - Tempor.dx0) / (Ndsp + 1)
        Xw = Kst - 1
        Yw = ymax
        WLDSCR()
        Tempor.t0 = Xs
        Tempor.t1 = Ys
        Xw = Ken + 1
        Yw = ymin
        WLDSCR()
        g.DrawRectangle(myBlk, Tempor.t0, Tempor.t1, Xs - Tempor.t0, Ys - Tempor.t1)

    End Sub

    '*** Sub GraPCR:draw PCR data *************************************

    Sub GraPCR()
        Dim g As Graphics, mypn As Pen

        g = Me.CreateGraphics
        mypn = New Pen(Color.Green)
        mypn.DashStyle = Drawing2D.DashStyle.Dash

        'Zt
        Xw0 = Kst - 1
        Xw1 = Ken + 1
        Yw0 = zmin
        Yw1 = zmax
        Ys0 = Atop + Ylen			'bottom position of Volume
        Ys1 = Ys0 - Yunt				'top position of Volume
        WSCOEF()					'set Xtrn & Ytrn
        For Yw = zmin To zmax Step zntv
            Xw = Kst - 1			  	'  Near by Xw0
            WLDSCR()					'found XS(Xs,Ys)
            Tempor.t0 = Xs
            Tempor.t1 = Ys
            Xw = Ken + 1				'  Near by Xw1
            WLDSCR()					'found XS(Xs1,Ys)
            ' The zero level is drawn with the dashed green pen, all other levels white.
            If Yw = 0 Then
                g.DrawLine(mypn, Xs, Ys, Tempor.t0, Tempor.t1)
            Else
                g.DrawLine(myWht, Xs, Ys, Tempor.t0, Tempor.t1)
            End If
            FxdPnt(Yw, s, Int(zfxp))
            ss = Strings.Left(s, 1)

            If ss = "-" Then
                ' Right-aligns the label left of the frame at 9 px per character, 8 when it starts
                ' with "-", and a single character gets 4 extra. "-50" moves 24 px and "0" moves
                ' 13 px.
                n = 8
            Else
                n = 9
            End If
            If s.Length = 1 Then n += 4
            n = n * s.Length
            g.DrawString(s, FntR09, BrBlk, Tempor.t0 - n, Tempor.t1 - 10)
        Next Yw

        ind = 0
        For Xw = Kst To Ken
            ' Skipped days do not reset ind, so the line joins the last valid point to the next
            ' one across a gap. The first valid point is drawn only as a 1-px dot.
            If Pcr(Xw) <> -9999 Then
                If ind = 0 Then
                    ind = 1
                    Yw = Pcr(Xw)
                    WLDSCR()
                    g.DrawEllipse(myGrn, Xs, Ys, 1, 1)
                    Tempor.t0 = Xs
                    Tempor.t1 = Ys
                Else
                    Yw = Pcr(Xw)
                    WLDSCR()
                    g.DrawLine(myGrn, Tempor.t0, Tempor.t1, Xs, Ys)
                    Tempor.t0 = Xs
                    Tempor.t1 = Ys
                End If
            End If
        Next Xw

        Xw = Kst - 1			  	'  Near by Xw0
        Yw = zmax
        WLDSCR()					'found XS(Xs,Ys)
        Tempor.t0 = Xs
        Tempor.t1 = Ys
        Xw = Ken + 1				'  Near by Xw1
        Yw = zmin
        WLDSCR()					'found XS(Xs1,Ys)

        g.DrawRectangle(myBlk, Tempor.t0, Tempor.t1, Xs - Tempor.t0, Ys - Tempor.t1)

    End Sub

    '*** Sub WSCOEF:Wire Screen Coefficient(Window to Screen) 'make sure Xw0<>Xw1 & Yw0<>Yw1 ***

    Sub WSCOEF()
        'make sure Xw0<>Xw1 
        Xtrn = (Xs1 - Xs0) / (Xw1 - Xw0)
        'make sure Yw0<>Yw1 
        If Yw1 = Yw0 Then
            Debugger.Break()
        End If
        ' Ys1 is the top and Ys0 the bottom, so Ytrn is negative and larger values plot higher.
        ' Xtrn is 755 / 151 = 5 px per day.
        Ytrn = (Ys1 - Ys0) / (Yw1 - Yw0)
    End Sub

    '*** Sub WLDSCR:Wire-LD-Screen 'change Graphic(Xw,Yw) Coordin. to screen(Xs,Ys) Coordin. ***
    Sub WLDSCR()
        '********************************
        Xs = Xs0 + Xtrn * (Xw - Xw0)
        Ys = Ys0 + Ytrn * (Yw - Yw0)
    End Sub

    '*** Sub SCALE4:set Min,Max withing Ntv,set Ntv for KabDim() *************************

    Sub SCALE4()
        Dim H As Single
        ''
        H = (Max - Min) / 20					'each length of unit	
        ' The range must be above 0 for Math.Log. For example, Max - Min = 1000 gives H = 50 and
        ' TIC = 10, then H = 5, so TIC becomes 50 and Ntv 250. A %R range of -100 to 0 gives H = 5
        ' and TIC = 1, then TIC 5 and Ntv 25.
        TIC = 10 ^ Int(Math.Log(H) / Math.Log(10))	'locate "Tic" within 10~100
        H = CInt(H / TIC)
        If H >= 5 Then				    	'when H is over 5
            TIC = 5 * TIC							'new "Tic" will be 5 times bigger
        ElseIf H >= 2 Then						'(and) when H is 2-5
            TIC = 2 * TIC							'new "Tic" will be 2 times bigger
        End If
        Ntv = 5 * TIC							'finaly get the "Ntv"
        Fxp = 0
        ' Counts the decimal places Ntv needs: 250 gives Fxp 0, 0.5 gives 1 and 0.25 gives 2. The
        ' 0.0001 tolerance absorbs floating-point error.
        While Not (Math.Abs(Int(Ntv * 10 ^ Fxp + 0.5) - Ntv * 10 ^ Fxp) < 0.0001)
            Fxp = Fxp + 1						'finaly get Fxp for set Min,Max
        End While
        ''
        Min = Ntv * Int(Min / Ntv)			'locate Min to lower number of Ntv
        ' Min rounds down and Max up to a multiple of Ntv. With Ntv 250, Min 1230 becomes 1000 and
        ' Max 2230 becomes 2250.
        Max = Ntv * Int(Max / Ntv + 0.9999)	'locate Max to higher number of Ntv
        '
    End Sub

    '*** The cources below is mainly for C4-B ****************************

    '*** Sub DISP_KAB:display infomation of the stock ***

    Private Sub DISP_KAB()
        'when the number n is over range,the process is stopped 
        ''
        If n > 0 And Kst <= n And n <= Ken Then
            Dim iy As Single, im As Single, id As Single

            ' Nothing is shown unless n > 0 and Kst <= n <= Ken. This uses the same yymmdd split
            ' as XaxSec, and Right("0" & ..., 2) pads month and day to two digits.
            iy = Dt(n) \ 10000								'Extract Y,M,D from Kab() --> iy,im,id
            ss = FNNUM(2000 + iy)							'CHANGE HEISEL NUMBER TO STRING
            im = (Dt(n) - (10000 * iy)) \ 100
            ss = ss & "/" & Strings.Right("0" & FNNUM(im), 2)
            id = Dt(n) - 10000 * iy - 100 * im
            ss = ss & "/" & Strings.Right("0" & FNNUM(id), 2)
            TextBox1.Text = ss

            TextBox2.Text = St(n)
            TextBox3.Text = Hi(n)
            TextBox4.Text = Lo(n)
            TextBox5.Text = En(n)
            TextBox6.Text = Dk(n)
            ' %R is shown with one decimal.
            TextBox7.Text = Format(Pcr(n), "######.0")

        End If
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim G As Graphics = Me.CreateGraphics
        ' The chart is drawn straight onto the form through CreateGraphics, so it is cleared here
        ' before MyGraph draws over the same surface.
        G.Clear(SystemColors.ActiveBorder)

        ''Set Ken and Kst
        Ken = e.NewValue
        Kst = Ken - Ndsp + 1
        MyGraph()

        n = Ken
        DISP_KAB()
    End Sub

    Private Sub DrwPcROscil_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Tempor.x = e.X			'e.x>>X  e.y>>Y
        Tempor.y = e.Y
        ''
        If Tempor.dy1 <= Tempor.y And Tempor.y <= Tempor.dy0 Then
            ' Inside the chart's vertical band the pointer picks the day under it, clamped to Kst
            ' and Ken. Above or below the band it only picks the first or last day, by side.
            If Tempor.x > Tempor.dx1 Then
                n = Ken
            ElseIf Tempor.x < Tempor.dx0 Then
                n = Kst
            Else
                ' The axis starts at Kst - 1, so bar Xw sits (Xw - Kst + 1) slots right of dx0;
                ' the -1 undoes that offset. With 755 px and Ndsp 150, dlt is 755 / 151 = 5 px, so
                ' a pointer 50 px in gives n = Kst + 9.
                n = Kst + Int((Tempor.x - Tempor.dx0) / Tempor.dlt) - 1
            End If
        Else
            If Tempor.x < Tempor.dx0 Then
                n = Kst
            Else
                n = Ken
            End If
        End If

        DISP_KAB()
    End Sub

    '*** Function FxdPrint:Display a number with a fixed number of digits after  ***

    Sub FxdPnt(ByVal n, ByRef s, ByVal Fxp)
        ' Str puts a space or "-" before the number; Mid(..., 2) drops it and the sign is added
        ' back below. For n = -12.4 and Fxp 3 this gives "12.4", padded to "12.400", then
        ' "-12.400".
        s = Mid(Str(Int(Math.Abs(n) * 10 ^ Fxp + 0.5) / 10 ^ Fxp), 2)

        If Fxp > 0 And n <> 0 And Math.Abs(n) < 1 Then s = "0" + s
        '   .12345 ==> 0.12345

        If Fxp > 0 Then
            If InStr(s, ".") = 0 Then s = s + "."
            t = InStr(s, ".")
            For i = Len(s) - t + 1 To Fxp
                s = s + "0"
                'n = 11.2 (Fxp=3) ==>  11.2 + 00 
            Next
        End If

        ' With Fxp 0, a value between -1 and 0 rounds to "0" and gets no minus sign.
        If Fxp = 0 And n <= -1 Or Fxp > 0 And n < 0 Then s = "-" + s
        '   -487 ==> -487
        '-12.456 ==> -12.456    (Fxp=3. n<0)
        '-   .456 ==> -0.456    (Fxp=3. n<0)

    End Sub

    '*** GetDec of CSng(Mid(Str(param), 2))
    Function FNNUM(ByVal T) As Single
        Tempor.t0 = Mid(Str(T), 2)

        If Math.Abs(T) < 1 Then
            If T < 0 Then
                Return "-0." + Tempor.t0
            Else
                Return "0." + Tempor.t0
            End If
        Else
            If T < 0 Then
                Return "-" + Tempor.t0
            Else
                Return Tempor.t0
            End If
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As New Meigara

        Napp = Napp + 1	'display Meigara next young brand
        ' Napp wraps from Nmei back to 1.
        If Napp > Nmei Then Napp = 1

        frm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End stops the whole application at once, not just this form.
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As New mnuTechAnal

        frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelPcROscil()

        frm.Show()
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub
End Class
