''' <summary>
''' The indicators of the charts, one CalXxx a chart, computed over days 1 to Nkab from KabDim and
''' the chart's parameters. A day with no value holds -9999, only before the first valid day.
''' </summary>
Module Keisan

    ''' <summary>
    ''' The N-day simple mean of the closes, -9999 before day N.
    ''' </summary>
    Function MeanClose(ByVal N As Integer) As Single()
        Dim a(Nkab) As Single
        Dim sum As Double = 0
        For k As Integer = 1 To Nkab
            sum += En(k)
            If k > N Then sum -= En(k - N)
            a(k) = If(k < N, -9999, sum / N)
        Next
        Return a
    End Function

    ''' <summary>
    ''' ボリンジャーバンド: MAV, the Nmav-day mean of the closes, and Sig, the population standard
    ''' deviation of the same closes.
    ''' </summary>
    Sub CalBollin()
        MAV = MeanClose(Nmav)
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

End Module
