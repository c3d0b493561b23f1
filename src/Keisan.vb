''' <summary>
''' The indicators of the charts, one CalXxx a chart, computed over days 1 to Nkab from KabDim and
''' the chart's parameters. A day with no value holds -9999, only before the first valid day.
''' </summary>
Module Keisan

    ''' <summary>
    ''' ボリンジャーバンド: MAV, the Nmav-day mean of the closes, and Sig, the population standard
    ''' deviation of the same closes.
    ''' </summary>
    Sub CalBollin()
        MAV = LaggedMean(En, Nmav, 0)
        ReDim Sig(Nkab)
        For k As Integer = 1 To Nkab
            If k < Nmav Then Sig(k) = -9999 : Continue For
            Dim sum As Double = 0
            For m As Integer = k - Nmav + 1 To k
                sum += (En(m) - MAV(k)) ^ 2
            Next
            Sig(k) = Math.Sqrt(sum / Nmav)
        Next
    End Sub

    ''' <summary>
    ''' The N-day exponential mean (alpha 2 / (N + 1)) of a series whose first value stands on day
    ''' first, seeded with the N-day simple mean on day first + N - 1; -9999 before that day.
    ''' </summary>
    Function ExpMean(ByVal a() As Single, ByVal first As Integer, ByVal N As Integer) As Single()
        Dim e(Nkab) As Single
        Dim alpha As Double = 2 / (N + 1)
        Dim seed As Integer = first + N - 1
        Dim sum As Double = 0
        For k As Integer = 1 To Nkab
            If k < first Then e(k) = -9999 : Continue For
            If k < seed Then sum += a(k) : e(k) = -9999 : Continue For
            If k = seed Then e(k) = (sum + a(k)) / N : Continue For
            e(k) = e(k - 1) + alpha * (a(k) - e(k - 1))
        Next
        Return e
    End Function

    ''' <summary>
    ''' The percent distance of the close from a mean, -9999 where the mean is.
    ''' </summary>
    Function Distance(ByVal avg() As Single) As Single()
        Dim d(Nkab) As Single
        For k As Integer = 1 To Nkab
            d(k) = If(avg(k) = -9999, -9999, 100 * (En(k) - avg(k)) / avg(k))
        Next
        Return d
    End Function

    ''' <summary>
    ''' The SMOV- and LMOV-day means SMAV and MAV and the closes' distances from them, SMKR and MKR.
    ''' </summary>
    Sub CalMeans()
        SMAV = LaggedMean(En, SMOV, 0) : SMKR = Distance(SMAV)
        MAV = LaggedMean(En, LMOV, 0) : MKR = Distance(MAV)
    End Sub

    ''' <summary>
    ''' The turning points of the closes: a new point where the close turns back Rtnt percent
    ''' from the highest (lowest) close since the last point, on that close's day. Imnx(1) is day 1,
    ''' Imnx(Ntnt + 1) day Nkab; ind0 is 0 when the first leg rises, 1 when it falls. SP is each
    ''' day's percent change from the last point before it.
    ''' </summary>
    Sub CalTurns()
        Dim pts As New List(Of Integer) From {0, 1}
        Dim r As Double = Rtnt / 100
        Dim hiDay As Integer = 1, loDay As Integer = 1, dir As Integer = 0
        ind0 = 0
        For k As Integer = 2 To Nkab
            If En(k) > En(hiDay) Then hiDay = k
            If En(k) < En(loDay) Then loDay = k
            If dir = 0 Then
                ' The first leg starts once the close has left day 1 by Rtnt percent.
                If En(k) >= En(1) * (1 + r) Then dir = 1
                If En(k) <= En(1) * (1 - r) Then dir = -1 : ind0 = 1
            ElseIf dir = 1 And En(k) <= En(hiDay) * (1 - r) Then
                pts.Add(hiDay) : loDay = k : dir = -1
            ElseIf dir = -1 And En(k) >= En(loDay) * (1 + r) Then
                pts.Add(loDay) : hiDay = k : dir = 1
            End If
        Next
        Ntnt = pts.Count - 1
        pts.Add(Nkab)
        Imnx = pts.ToArray()
        ReDim SP(Nkab)
        Dim p As Integer = 1
        For k As Integer = 2 To Nkab
            If p < Ntnt AndAlso Imnx(p + 1) < k Then p += 1
            SP(k) = 100 * (En(k) - En(Imnx(p))) / En(Imnx(p))
        Next
    End Sub

    ''' <summary>
    ''' エンベロープ: MAV, the Nmav-day mean of the closes; the chart draws the bands from it.
    ''' </summary>
    Sub CalEnvelope()
        MAV = LaggedMean(En, Nmav, 0)
    End Sub

    ''' <summary>
    ''' 移動平均乖離率: SMAV, MAV, SMKR, MKR, and Bal = SMKR - MKR.
    ''' </summary>
    Sub CalKairisen()
        CalMeans()
        ReDim Bal(Nkab)
        For k As Integer = 1 To Nkab
            Bal(k) = If(SMKR(k) = -9999 Or MKR(k) = -9999, -9999, SMKR(k) - MKR(k))
        Next
    End Sub

    ''' <summary>
    ''' ＭＡＣＤ: Mav1 and Mav2, the Nmv1- and Nmv2-day exponential means of the closes, MACD their
    ''' difference and Sig its Nsig-day exponential mean.
    ''' </summary>
    Sub CalMACD()
        Mav1 = ExpMean(En, 1, Nmv1)
        Mav2 = ExpMean(En, 1, Nmv2)
        ReDim MACD(Nkab)
        For k As Integer = 1 To Nkab
            MACD(k) = If(Mav1(k) = -9999 Or Mav2(k) = -9999, -9999, Mav1(k) - Mav2(k))
        Next
        Sig = ExpMean(MACD, Math.Max(Nmv1, Nmv2), Nsig)
    End Sub

    ''' <summary>
    ''' 方向性指数: Pdi and Mdi = 100 * the sums of +DM and -DM over Ndmi days / the sum of the true
    ''' ranges, from day Ndmi + 1; Adx, the Ndmi-day mean of DX; Adxr, the mean of Adx and Adx Ndmi
    ''' days before; and the turning points of the closes.
    ''' </summary>
    Sub CalDirMov()
        Dim pdm(Nkab), mdm(Nkab), tr(Nkab), dx(Nkab) As Double
        ReDim Pdi(Nkab), Mdi(Nkab), Adx(Nkab), Adxr(Nkab)
        For k As Integer = 2 To Nkab
            Dim up As Double = Hi(k) - Hi(k - 1), down As Double = Lo(k - 1) - Lo(k)
            If up > down And up > 0 Then pdm(k) = up
            If down > up And down > 0 Then mdm(k) = down
            tr(k) = Math.Max(Hi(k), En(k - 1)) - Math.Min(Lo(k), En(k - 1))
        Next
        Dim sp, sm, st As Double
        For k As Integer = 1 To Nkab
            sp += pdm(k) : sm += mdm(k) : st += tr(k)
            If k > Ndmi Then sp -= pdm(k - Ndmi) : sm -= mdm(k - Ndmi) : st -= tr(k - Ndmi)
            If k <= Ndmi Then Pdi(k) = -9999 : Mdi(k) = -9999 : Continue For
            ' A range of 0 over the whole period carries the day before on.
            If st = 0 Then Pdi(k) = Pdi(k - 1) : Mdi(k) = Mdi(k - 1) Else Pdi(k) = 100 * sp / st : Mdi(k) = 100 * sm / st
            If Pdi(k) = -9999 Then Continue For
            dx(k) = If(Pdi(k) + Mdi(k) = 0, dx(k - 1), 100 * Math.Abs(Pdi(k) - Mdi(k)) / (Pdi(k) + Mdi(k)))
        Next
        Dim sx As Double
        For k As Integer = 1 To Nkab
            sx += dx(k)
            If k > Ndmi Then sx -= dx(k - Ndmi)
            Adx(k) = If(k < 2 * Ndmi, -9999, sx / Ndmi)
            Adxr(k) = If(k < 3 * Ndmi, -9999, (Adx(k) + Adx(k - Ndmi)) / 2)
        Next
        CalTurns()
    End Sub

    ''' <summary>
    ''' ＳＰ波: the means and distances of 移動平均乖離率 and the turning points of the closes.
    ''' </summary>
    Sub CalSpwave()
        CalMeans()
        CalTurns()
    End Sub

    ''' <summary>
    ''' The mid-price (highest high + lowest low) / 2 of the N days up to each day, -9999 before day N.
    ''' </summary>
    Function MidPrice(ByVal N As Integer) As Single()
        Dim a(Nkab) As Single
        For k As Integer = 1 To Nkab
            a(k) = If(k < N, -9999, (Highest(k, N) + Lowest(k, N)) / 2)
        Next
        Return a
    End Function

    ''' <summary>The highest high of the N days up to day k.</summary>
    Function Highest(ByVal k As Integer, ByVal N As Integer) As Single
        Dim h As Single = Hi(k)
        For m As Integer = k - N + 1 To k - 1
            If Hi(m) > h Then h = Hi(m)
        Next
        Return h
    End Function

    ''' <summary>The lowest low of the N days up to day k.</summary>
    Function Lowest(ByVal k As Integer, ByVal N As Integer) As Single
        Dim l As Single = Lo(k)
        For m As Integer = k - N + 1 To k - 1
            If Lo(m) < l Then l = Lo(m)
        Next
        Return l
    End Function

    ''' <summary>
    ''' The series moved N days later; -9999 where nothing stands N days before.
    ''' </summary>
    Function Later(ByVal a() As Single, ByVal N As Integer) As Single()
        Dim b(Nkab) As Single
        For k As Integer = 1 To Nkab
            b(k) = If(k <= N, -9999, a(k - N))
        Next
        Return b
    End Function

    ''' <summary>
    ''' 一目均衡表: Tnk and Kjn, the mid-prices of Ntnk and Nkjn days; SP1, their mean, and SP2, the
    ''' mid-price of Nsp2 days, both moved Nkjn days later; TPN, the close Nkjn days later.
    ''' </summary>
    Sub CalIchimoku()
        Tnk = MidPrice(Ntnk)
        Kjn = MidPrice(Nkjn)
        Dim cloud(Nkab) As Single
        For k As Integer = 1 To Nkab
            cloud(k) = If(Tnk(k) = -9999 Or Kjn(k) = -9999, -9999, (Tnk(k) + Kjn(k)) / 2)
        Next
        SP1 = Later(cloud, Nkjn)
        SP2 = Later(MidPrice(Nsp2), Nkjn)
        ReDim TPN(Nkab)
        For k As Integer = 1 To Nkab
            TPN(k) = If(k + Nkjn > Nkab, -9999, En(k + Nkjn))
        Next
    End Sub

    ''' <summary>
    ''' モメンタム: the close less the close Nmom days before.
    ''' </summary>
    Sub CalMomentum()
        ReDim Mom(Nkab)
        For k As Integer = 1 To Nkab
            Mom(k) = If(k <= Nmom, -9999, En(k) - En(k - Nmom))
        Next
    End Sub

    ''' <summary>
    ''' ストキャスティクス: PCK, where the close stands in the range of Npck days (percent); PCD, the
    ''' sums of its distances from the lows over the sums of the ranges of Npcd days; SD, the
    ''' Nsd-day mean of PCD. A range of 0 carries the day before on.
    ''' </summary>
    Sub CalStochastics()
        Dim num(Nkab), den(Nkab) As Double
        For k As Integer = Npck To Nkab
            Dim ll As Single = Lowest(k, Npck)
            num(k) = En(k) - ll : den(k) = Highest(k, Npck) - ll
        Next
        PCK = Ratio(num, den, 1, Npck)
        PCD = Ratio(num, den, Npcd, Npck + Npcd - 1)
        SD = LaggedMean(PCD, Nsd, 0)
    End Sub

    ''' <summary>
    ''' ボリュームレシオ: VR, 100 * (the volume of the days that closed up + half that of the unchanged)
    ''' / (that of the days that closed down + half the unchanged) over Nvr days; and RSI.
    ''' </summary>
    Sub CalVolRatio()
        Dim up(Nkab), down(Nkab) As Double
        For k As Integer = 2 To Nkab
            If En(k) >= En(k - 1) Then up(k) = If(En(k) = En(k - 1), Dk(k) / 2, Dk(k))
            If En(k) <= En(k - 1) Then down(k) = If(En(k) = En(k - 1), Dk(k) / 2, Dk(k))
        Next
        VR = Ratio(up, down, Nvr, Nvr + 1)
        CalRelStrInd()
    End Sub

    ''' <summary>
    ''' ＲＳＩ: 100 * the rises / (the rises + the falls) of the close over Nrsi days, from day Nrsi + 1.
    ''' </summary>
    Sub CalRelStrInd()
        Dim rise(Nkab), move(Nkab) As Double
        For k As Integer = 2 To Nkab
            rise(k) = Math.Max(0, En(k) - En(k - 1)) : move(k) = Math.Abs(En(k) - En(k - 1))
        Next
        RSI = Ratio(rise, move, Nrsi, Nrsi + 1)
    End Sub

    ''' <summary>
    ''' ＯＢＶ: from 0 on day 1, each day's volume added on a day that closes up, taken off on a day
    ''' that closes down.
    ''' </summary>
    Sub CalOnBalVol()
        ReDim OBV(Nkab)
        For k As Integer = 2 To Nkab
            OBV(k) = OBV(k - 1) + Math.Sign(En(k) - En(k - 1)) * Dk(k)
        Next
    End Sub

    ''' <summary>
    ''' パラボリック: Wilder's stop and reverse from day 2, the trend of day 2 set by its close; the
    ''' acceleration starts at Af0, grows by Af0 with each new extreme up to Afmx. Sec is 1 on a day
    ''' the trend flips, whose Sar is already the new trend's: the extreme of the old trend.
    ''' </summary>
    Sub CalParabo()
        ReDim Sar(Nkab), Sec(Nkab)
        Sar(1) = -9999
        Dim up As Boolean = En(2) >= En(1)
        Dim ep As Single = If(up, Math.Max(Hi(1), Hi(2)), Math.Min(Lo(1), Lo(2)))
        Dim af As Single = Af0
        Sar(2) = If(up, Lo(1), Hi(1))
        For k As Integer = 3 To Nkab
            Dim sr As Single = Sar(k - 1) + af * (ep - Sar(k - 1))
            If up Then
                sr = Math.Min(sr, Math.Min(Lo(k - 1), Lo(k - 2)))
                If Lo(k) < sr Then
                    up = False : sr = Math.Max(ep, Hi(k)) : ep = Lo(k) : af = Af0 : Sec(k) = 1
                ElseIf Hi(k) > ep Then
                    ep = Hi(k) : af = Math.Min(af + Af0, Afmx)
                End If
            Else
                sr = Math.Max(sr, Math.Max(Hi(k - 1), Hi(k - 2)))
                If Hi(k) > sr Then
                    up = True : sr = Math.Min(ep, Lo(k)) : ep = Hi(k) : af = Af0 : Sec(k) = 1
                ElseIf Lo(k) < ep Then
                    ep = Lo(k) : af = Math.Min(af + Af0, Afmx)
                End If
            End If
            Sar(k) = sr
        Next
    End Sub

    ''' <summary>
    ''' ％Ｒオシレーター: -100 * (highest high - close) / (highest high - lowest low) over Npcr days;
    ''' a range of 0 carries the day before on.
    ''' </summary>
    Sub CalPcROscil()
        Dim below(Nkab), range(Nkab) As Double
        For k As Integer = Npcr To Nkab
            Dim hh As Single = Highest(k, Npcr)
            below(k) = En(k) - hh : range(k) = hh - Lowest(k, Npcr)
        Next
        Pcr = Ratio(below, range, 1, Npcr)
    End Sub

    ''' <summary>
    ''' サイコロジカルライン: the percent of the last Npsy days that closed above the day before.
    ''' </summary>
    Sub CalPsycol()
        Dim ups(Nkab), days(Nkab) As Double
        For k As Integer = 2 To Nkab
            ups(k) = If(En(k) > En(k - 1), 1, 0) : days(k) = 1
        Next
        Psy = Ratio(ups, days, Npsy, Npsy + 1)
    End Sub

    ''' <summary>
    ''' 変化率: the percent change of the close from Nroc days before.
    ''' </summary>
    Sub CalRateChange()
        ReDim ROC(Nkab)
        For k As Integer = 1 To Nkab
            ROC(k) = If(k <= Nroc, -9999, 100 * (En(k) - En(k - Nroc)) / En(k - Nroc))
        Next
    End Sub

    ''' <summary>
    ''' 100 * Spearman's rank correlation of the day number and the close over the N days up to each
    ''' day; tied closes share their mean rank. A window of equal closes carries the day before on.
    ''' </summary>
    Function RankCorrelation(ByVal N As Integer) As Single()
        Dim c(Nkab) As Single
        Dim ranks(N - 1) As Double
        For k As Integer = 1 To Nkab
            If k < N Then c(k) = -9999 : Continue For
            For a As Integer = 0 To N - 1
                Dim below As Integer = 0, same As Integer = 0
                For b As Integer = 0 To N - 1
                    If En(k - N + 1 + b) < En(k - N + 1 + a) Then below += 1
                    If En(k - N + 1 + b) = En(k - N + 1 + a) Then same += 1
                Next
                ranks(a) = below + (same + 1) / 2
            Next
            ' The day ranks are 1 to N; both rank lists have the mean (N + 1) / 2.
            Dim mean As Double = (N + 1) / 2, sxy As Double = 0, syy As Double = 0
            For a As Integer = 0 To N - 1
                sxy += (a + 1 - mean) * (ranks(a) - mean)
                syy += (ranks(a) - mean) ^ 2
            Next
            Dim sxx As Double = N * (N * N - 1) / 12
            c(k) = If(syy = 0, c(k - 1), 100 * sxy / Math.Sqrt(sxx * syy))
        Next
        Return c
    End Function

    ''' <summary>
    ''' 順位相関指数: Cr0 and Cor, the rank correlations of Ncr0 and Ncor days.
    ''' </summary>
    Sub CalRnkCorInd()
        Cr0 = RankCorrelation(Ncr0)
        Cor = RankCorrelation(Ncor)
    End Sub

    ''' <summary>
    ''' 100 * the sum of part over the sum of whole for the N days up to each day, from day first
    ''' on; a sum of whole of 0 carries the day before on.
    ''' </summary>
    Function Ratio(ByVal part() As Double, ByVal whole() As Double, ByVal N As Integer, ByVal first As Integer) As Single()
        Dim r(Nkab) As Single
        For k As Integer = 1 To Nkab
            If k < first Then r(k) = -9999 : Continue For
            Dim sp As Double = 0, sw As Double = 0
            For m As Integer = k - N + 1 To k
                sp += part(m) : sw += whole(m)
            Next
            r(k) = If(sw = 0, r(k - 1), 100 * sp / sw)
        Next
        Return r
    End Function

    ''' <summary>
    ''' The N-day mean of a series that ended lag days before each day; -9999 until it has N values.
    ''' </summary>
    Function LaggedMean(ByVal a() As Single, ByVal N As Integer, ByVal lag As Integer) As Single()
        Dim b(Nkab) As Single
        For k As Integer = 1 To Nkab
            Dim last As Integer = k - lag
            If last - N + 1 < 1 OrElse a(last - N + 1) = -9999 Then b(k) = -9999 : Continue For
            Dim sum As Double = 0
            For m As Integer = last - N + 1 To last
                sum += a(m)
            Next
            b(k) = sum / N
        Next
        Return b
    End Function

    ''' <summary>
    ''' 篠原レシオ over Nshi days: AR of the highs and lows against the open, BR against the close
    ''' before, CR against the mid-price before; Fuk1, Fuk2, Shu1 and Shu2, the means of CR over 10,
    ''' 20, 40 and 62 days that ended 5, 9, 17 and 25 days before.
    ''' </summary>
    Sub CalShinohara()
        Dim au(Nkab), ad(Nkab), bu(Nkab), bd(Nkab), cu(Nkab), cd(Nkab) As Double
        For k As Integer = 1 To Nkab
            au(k) = Hi(k) - St(k) : ad(k) = St(k) - Lo(k)
            If k = 1 Then Continue For
            bu(k) = Math.Max(0, Hi(k) - En(k - 1)) : bd(k) = Math.Max(0, En(k - 1) - Lo(k))
            Dim mid As Double = (Hi(k - 1) + Lo(k - 1)) / 2
            cu(k) = Math.Max(0, Hi(k) - mid) : cd(k) = Math.Max(0, mid - Lo(k))
        Next
        AR = Ratio(au, ad, Nshi, Nshi)
        BR = Ratio(bu, bd, Nshi, Nshi + 1)
        CR = Ratio(cu, cd, Nshi, Nshi + 1)
        Fuk1 = LaggedMean(CR, 10, 5)
        Fuk2 = LaggedMean(CR, 20, 9)
        Shu1 = LaggedMean(CR, 40, 17)
        Shu2 = LaggedMean(CR, 62, 25)
    End Sub

    ''' <summary>
    ''' ポイント＆フィギュア from the closes, on boxes of Haba: columns of X (rising, jnd 0) and O
    ''' (falling, jnd 1) between the box edges Low and Upp. A column grows while the close fills a
    ''' new box its way and turns when the close fills Nten boxes the other way, the new column
    ''' starting one box from the old one's end. The first column starts from the box of day 1 once
    ''' a close fills a box beyond it. Tno is the number of a column's first mark, Dno the day it
    ''' began; jnd is the direction of each mark, 2 after the last. Also sets the first window.
    ''' </summary>
    Sub CalPntFig()
        Dim size As Integer = Nkab + 100
        Dim first As Integer, m As Integer = 0
        ReDim Upp(size), Low(size), Tno(size), Dno(size)
        For k As Integer = 2 To Nkab
            Dim top As Single = Haba * Int(En(k) / Haba)
            Dim bottom As Single = -Haba * Int(-En(k) / Haba)
            If m = 0 Then
                Dim floor As Single = Haba * Int(En(1) / Haba), ceiling As Single = -Haba * Int(-En(1) / Haba)
                If top >= floor + Haba Then m = 1 : first = 0 : Low(1) = floor : Upp(1) = top : Dno(1) = k
                If bottom <= ceiling - Haba Then m = 1 : first = 1 : Upp(1) = ceiling : Low(1) = bottom : Dno(1) = k
            ElseIf (first + m - 1) Mod 2 = 0 Then
                If top > Upp(m) Then
                    Upp(m) = top
                ElseIf bottom <= Upp(m) - (Nten + 1) * Haba Then
                    m += 1 : Upp(m) = Upp(m - 1) - Haba : Low(m) = bottom : Dno(m) = k
                End If
            Else
                If bottom < Low(m) Then
                    Low(m) = bottom
                ElseIf top >= Low(m) + (Nten + 1) * Haba Then
                    m += 1 : Low(m) = Low(m - 1) + Haba : Upp(m) = top : Dno(m) = k
                End If
            End If
        Next
        Ngyo = m
        Nmrk = 0
        Dim marks As New List(Of Integer)
        For c As Integer = 1 To Ngyo
            Tno(c) = Nmrk + 1
            Nmrk += CInt((Upp(c) - Low(c)) / Haba)
            marks.AddRange(Enumerable.Repeat((first + c - 1) Mod 2, Nmrk - Tno(c) + 1))
        Next
        ReDim jnd(Math.Max(size, Nmrk + 1))
        marks.CopyTo(jnd, 1)
        jnd(Nmrk + 1) = 2
        Ren = 10 * ((Ngyo - 1) \ 10 + 1)
        Rst = Ren - Ndsp + 1
        If Rst < 1 Then Rst = 1 : Ren = Ndsp
        Kst = Rst
        Ken = Math.Min(Ren, Ngyo)
    End Sub

    ''' <summary>
    ''' Stores lines or bricks, each (low, top, direction, day), in Low, Upp, jnd and Tno from 1 on,
    ''' sized to at least Nkab + 100 with the entries past the last at 0; returns their count.
    ''' </summary>
    Function StoreLines(ByVal lines As List(Of Single())) As Integer
        Dim size As Integer = Math.Max(Nkab + 100, lines.Count + 1)
        ReDim Upp(size), Low(size), Tno(size), Dno(size), jnd(size)
        For k As Integer = 1 To lines.Count
            Low(k) = lines(k - 1)(0) : Upp(k) = lines(k - 1)(1)
            jnd(k) = lines(k - 1)(2) : Tno(k) = lines(k - 1)(3)
        Next
        Return lines.Count
    End Function

    ''' <summary>
    ''' 練行足: bricks of Haba from the close of day 1. A new brick stands above the last one when
    ''' the close reaches its top + Haba (rising, jnd 0), below it when the close falls to its
    ''' bottom - Haba (falling, jnd 1); Tno is the day whose close completed the brick.
    ''' </summary>
    Sub CalRenkou()
        Dim bricks As New List(Of Single())
        For k As Integer = 2 To Nkab
            Do
                Dim last() As Single = If(bricks.Count = 0, New Single() {En(1), En(1)}, bricks.Last())
                If En(k) >= last(1) + Haba Then
                    bricks.Add({last(1), last(1) + Haba, 0, k})
                ElseIf En(k) <= last(0) - Haba Then
                    bricks.Add({last(0) - Haba, last(0), 1, k})
                Else
                    Exit Do
                End If
            Loop
        Next
        Nren = StoreLines(bricks)
    End Sub

    ''' <summary>
    ''' 新値足: lines from the first close that differs from day 1's. A rising line (jnd 0) follows
    ''' on a new high close, a falling one (jnd 1) on a new low; the direction turns when the close
    ''' breaks the lowest low (highest top) of the last Nuki lines. Tno is the day. Also sets the
    ''' first window of 100 lines.
    ''' </summary>
    Sub CalShinne()
        Dim lines As New List(Of Single())
        For k As Integer = 2 To Nkab
            If lines.Count = 0 Then
                If En(k) <> En(1) Then lines.Add({Math.Min(En(1), En(k)), Math.Max(En(1), En(k)), If(En(k) > En(1), 0, 1), k})
                Continue For
            End If
            Dim last() As Single = lines.Last()
            Dim recent = lines.Skip(Math.Max(0, lines.Count - Nuki))
            If En(k) > last(1) And (last(2) = 0 Or En(k) > recent.Max(Function(l) l(1))) Then
                lines.Add({last(1), En(k), 0, k})
            ElseIf En(k) < last(0) And (last(2) = 1 Or En(k) < recent.Min(Function(l) l(0))) Then
                lines.Add({En(k), last(0), 1, k})
            End If
        Next
        Nsin = StoreLines(lines)
        Ren = Math.Max(10 * ((Nsin - 1) \ 10 + 1), 100)
        Rst = Ren - 99
        Kst = Rst
        Ken = Math.Min(Ren, Nsin)
    End Sub

    ''' <summary>
    ''' カギ足: lines from the first close Hab1 away from day 1's. A rising line (jnd 0) extends on a
    ''' higher close and turns when the close falls Hab1 below its top, the falling line running
    ''' from that top to the close; the mirror for a falling line (jnd 1). Tno is the day whose
    ''' close last set the line's end.
    ''' </summary>
    Sub CalKagiasi()
        Dim lines As New List(Of Single())
        For k As Integer = 2 To Nkab
            If lines.Count = 0 Then
                If Math.Abs(En(k) - En(1)) >= Hab1 Then lines.Add({Math.Min(En(1), En(k)), Math.Max(En(1), En(k)), If(En(k) > En(1), 0, 1), k})
                Continue For
            End If
            Dim last() As Single = lines.Last()
            If last(2) = 0 And En(k) > last(1) Then
                last(1) = En(k) : last(3) = k
            ElseIf last(2) = 0 And En(k) <= last(1) - Hab1 Then
                lines.Add({En(k), last(1), 1, k})
            ElseIf last(2) = 1 And En(k) < last(0) Then
                last(0) = En(k) : last(3) = k
            ElseIf last(2) = 1 And En(k) >= last(0) + Hab1 Then
                lines.Add({last(0), En(k), 0, k})
            End If
        Next
        Nkgi = StoreLines(lines)
    End Sub

End Module
