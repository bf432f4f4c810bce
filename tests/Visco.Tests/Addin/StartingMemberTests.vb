Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>スタメン入力 through the host. Its totals reach a PlayController, so these run behind the licence check.</summary>
<Collection("Play")>
Public Class StartingMemberTests

    Private Shared Function Order(host As AddinHost, page As String) As String
        Return String.Join(" ", Enumerable.Range(1, 10).Select(
            Function(n) String.Join(",", {"Name", "Number", "Position", "OrderText"}.Select(
                Function(c) Cell(host, page, "Order" & n & "/OrderInfo0", "Prop." & c)))))
    End Function

    <Fact>
    Public Sub OkWritesBothStartingOrdersAndTheTotals()
        Dim switchable As Boolean
        Using profile As New GameInfoTests.FreshProfile(), host As New AddinHost()
            host.Answer(Sub(f)
                            switchable = Find(Of Button)(f, "btnSwitch").Enabled
                            EnterBothTeams(f)
                        End Sub)
            host.Run("click スタメン入力")

            Assert.True(switchable)
            Assert.StartsWith("スタメン入力: ", host.Dialogs(0))
            ' Only the totals' waiting form (when it stays long enough to be seen), no error message.
            Assert.All(host.Dialogs.Skip(1), Sub(d) Assert.Equal(Waiting, d))
            Assert.True(File.Exists(Path.Combine(profile.AppData, "visco_player.csv")))
            ' Name, number, position from the list; the order text (the batting order) comes from the totals.
            Assert.Equal("山田 太郎,1,1,1 鈴木 一郎,2,2,2 佐藤 健,3,3,3 高橋 翔,4,4,4 田中 大輔,5,5,5 伊藤 拓也,6,6,6 " &
                         "渡辺 誠,7,7,7 中村 亮,8,8,8 小林 剛,9,9,9 ,,0,", Order(host, "先攻_1"))
            Assert.Equal("松本 浩二,18,1,1 井上 直樹,22,2,2 木村 学,25,3,3 林 大地,4,4,4 清水 悠斗,5,5,5 山口 陸,6,6,6 " &
                         "森 蓮,7,7,7 池田 颯,8,8,8 橋本 湊,9,9,9 ,,0,", Order(host, "後攻_1"))
            Dim sheet = host.App.ActiveDocument.DocumentSheet
            Assert.Equal({"", "", "NO_DH"}, {sheet.Data1, sheet.Data2, sheet.Data3})
        End Using
    End Sub
    <Fact>
    Public Sub OnAScoredSheetTheTeamsCanNoLongerBeSwitched()
        Dim state As String = Nothing
        Using host = Started()
            host.Run(Box & "2 先攻_1 1/1")
            host.Answer(Sub(f)
                            state = String.Join(",", {"btnSwitch", "chkDH"}.Select(Function(n) Find(Of Control)(f, n).Enabled)) & "," &
                                    AddinHost.All(f).OfType(Of TextBox)().Any(Function(t) t.Text = "山田 太郎").ToString()
                            f.Close()
                        End Sub)
            host.Run("click スタメン入力")
            Assert.StartsWith("スタメン入力: ", host.Dialogs.Last())
        End Using
        Assert.Equal("False,False,True", state)
    End Sub
End Class
