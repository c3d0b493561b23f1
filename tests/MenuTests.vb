<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MenuTests

    <Fact>
    Public Sub MenuOffersTheChartsInDesignOrder()
        Dim names() As String = {"ボリンジャーバンド", "エンベロープ", "移動平均乖離率", "ＭＡＣＤ", "方向性指数（ＤＭＩ）", "ＳＰ波",
            "一目均衡表", "モメンタム", "ストキャスティクス", "ボリュームレシオ", "ＯＢＶ", "パラボリック", "％Ｒオシレーター",
            "サイコロジカルライン", "変化率（ＲＯＣ）", "ＲＳＩ", "順位相関指数（ＲＣＩ）", "篠原レシオ", "ポイント＆フィギュア",
            "練行足", "新値足", "カギ足"}
        Using menu As New TechAnal.mnuTechAnal
            ' Buttons are numbered from 1 while the array starts at 0, so Button k must show
            ' names(k - 1): Button1 shows the first name and Button22 the last of the 22.
            For k = 1 To 22
                Assert.Equal(names(k - 1), menu.Controls("Button" & k).Text)
            Next
            ' Button23 follows the 22 chart buttons and must match the exit caption exactly,
            ' including its full-width spaces.
            Assert.Equal("終　　了", menu.Controls("Button23").Text)
        End Using
    End Sub

End Class
