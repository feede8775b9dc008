Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>WorkCheck (main window): its own reader of the shipped first-run sample.</summary>
<Collection("WorkCheck")>
Public Class WorkCheckTests

    ''' <summary>The sample that WorkCheck Load offers on the first start, read by WorkCheck's own reader.</summary>
    <Fact>
    Public Sub 同梱サンプルを読み込む()
        WP3DataPF = Application.StartupPath & "\SampleWP3Data.wp3p"
        WP3MemoDataFile = Application.StartupPath & "\SampleMemo.wp3m"
        Using f As New WorkCheck
            f.各種設定とデータの読み込み()
            Assert.False(FileBroken)
            Assert.Equal(11, zenwpdatasu)
            Assert.Equal(3, Groupsu)
            Assert.Equal({"社内", "顧客", "個人"}, {groupSyurui(1), groupSyurui(2), groupSyurui(3)})
            Assert.Equal({"All Group", "社内", "顧客", "個人"}, f.GroupSelectList.Items.Cast(Of String)().ToArray())
            ' a deleted-but-kept task, a done task, a marked task, remarks and links
            Assert.Equal("Del", WP3DelKill(1))
            Assert.Equal("2026/12/11済", wp3Syoribi(2))
            Assert.True(wp3MarkOnOff(3))
            Assert.Equal("A社ホームページ改修", wp3Project(5))
            Assert.Equal("2027/01/31", wp3Zissibi(5))
            Assert.Equal("要件ヒアリング", wp3Sagyo(5))
            Assert.Equal("担当：佐藤　連絡先 03-0000-0000", wp3Bikoran(5))
            Assert.Equal("C:\Work\A社\要件メモ.txt,https://www.example.com/", wp3FileData(5))
            Assert.Equal("2027/04/01", wp3Sagyoyoteibi(11))
            Assert.Equal(2, BeforeNowYear)
            Assert.Equal(2, Tukigotomemolabelsu)
        End Using
    End Sub

End Class
