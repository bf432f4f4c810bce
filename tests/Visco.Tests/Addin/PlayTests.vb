Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>Pitches and plays on the sheet, behind the licence check (the "Play" collection).</summary>
<Collection("Play")>
Public Class PlayTests

    Private Shared Function Records(inning As Microsoft.Office.Interop.Visio.Shape) As String()
        Return Enumerable.Range(1, CInt(Cell(inning, "User.RecordNum"))).Select(Function(i) Cell(inning, "User.Record" & i)).ToArray()
    End Function

    <Fact>
    Public Sub DropBallCountRecordsEachPitchAndDrawsItsMark()
        Using host = Started()
            ' Each ball-count master draws its own mark; the bunt foul at two strikes is a strikeout.
            For Each id In {5, 6, 2, 9, 4, 10}
                host.Run(Box & id & " 先攻_1 1/1")
            Next
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Assert.Equal({"1,5,", "1,6,", "1,2", "1,9", "1,4", "1,10"}, Records(inning))
            Dim m = inning.Shapes("1")
            Assert.Equal({"ボール", "ボール（敬遠）", "ストライク（見逃し）", "バント失敗（空振り）", "ファウル", "バント失敗（ファウル）", "スリーバント失敗", "１アウト"}, Marks(m))
            Assert.Equal({"3", "2", "True"}, {Cell(m, "User.Strike"), Cell(m, "User.Ball"), Cell(inning.Shapes("2"), "User.Active")})
            ' Pitches go to the inning's total (row 5).
            Assert.Equal("6", Sheet(host, "先攻_1").Shapes("InningTotal1").CellsSRC(243, 5, 0).ResultStr(""))
            Assert.Empty(host.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub BattedBallFromTheFormAndFromATypedCommandWithAutoAdvance()
        Using host = Started()
            host.Answer(Clicks("rabItiruida", "rab7", "btnOK"))
            host.Run(Box & "7 先攻_1 1/1")
            ' 6-3 typed as a command, Enter, Enter; then the runner advances by the AutoAdvanceForm's default.
            host.Answer(Sub(f)
                            Find(f, "txtCmd").Text = "63"
                            Enter(f)
                            Enter(f)
                        End Sub)
            host.Answer(Clicks("btnOK"))
            host.Run(Box & "7 先攻_1 1/2")
            Assert.Equal({"カキーン入力", "カキーン入力", "走者の進塁"}, host.Dialogs.Select(Function(d) d.Split(":"c)(0)))
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Dim recs = Records(inning)
            Assert.Equal(3, recs.Length)
            Assert.StartsWith("1,22,0,7,", recs(0))
            Assert.StartsWith("2,22,11,6,3,", recs(1))
            Assert.StartsWith("1,19,0,1,", recs(2))
            Assert.Equal({"守備番号", "打者番号", "打者番号"}, Marks(inning.Shapes("1")))
            Assert.Equal({"守備番号", "１アウト"}, Marks(inning.Shapes("2")))
            Assert.Equal({"2", "1", "3"}, {Cell(inning.Shapes("1"), "User.Runner"), Cell(inning, "User.OutCount"), Cell(inning, "User.ActiveMasuID")})
            Dim top = Sheet(host, "先攻_1").Shapes, bottom = Sheet(host, "後攻_1").Shapes
            Assert.Equal({"1", "1", "0", "1"}, {Cell(top("AttackTotal1"), "Prop.Anda"), Cell(top("AttackTotal2"), "Prop.Dasuu"), Cell(top("AttackTotal2"), "Prop.Anda"), Cell(top("InningTotal1"), "Prop.Anda")})
            Assert.Equal({"1", "1"}, {Cell(bottom("DefenseTotal6"), "Prop.MakeOut"), Cell(bottom("DefenseTotal3"), "Prop.PutOut")})
        End Using
    End Sub

    <Fact>
    Public Sub BattedBallAsksTheDropPointWhenTheSettingSaysSo()
        Using host = Started()
            SetNotSelectDropPoint(host, False)
            Try
                host.Answer(Clicks("rabNiruida", "rab8", "btnOK"))
                host.Answer(Clicks("rabOver", "btnOK"))
                host.Run(Box & "7 先攻_1 1/1")
                Assert.Equal({"カキーン入力", "落下点の選択"}, host.Dialogs.Skip(1).Select(Function(d) d.Split(":"c)(0)))
                Assert.StartsWith("1,22,1,8,", Records(Sheet(host, "先攻_1").Shapes("1")).Single())
                ' The fielder mark carries the drop point (DropPoint.Over = 2).
                Dim m = Sheet(host, "先攻_1").Shapes("1").Shapes("1")
                Assert.Equal({"守備番号", "進塁矢印", "打者番号"}, Marks(m))
                Assert.Equal("2", Cell(m.Shapes(2), "User.DropPoint"))
            Finally
                SetNotSelectDropPoint(host, True)
            End Try
        End Using
    End Sub

    ' 設定: the drop point is not asked for when this is checked (the default).
    Private Shared Sub SetNotSelectDropPoint(host As AddinHost, checked As Boolean)
        host.Answer(Sub(f) f.BeginInvoke(New MethodInvoker(
            Sub()
                Find(Of CheckBox)(f, "chkNotSelectDropPoint").Checked = checked
                Click(f, "btnOK")
            End Sub)))
        host.Run("click 設定")
    End Sub

    <Fact>
    Public Sub ThirdOutLeavesTheRunnerAndMovesToTheNextHalfInning()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            For b = 2 To 4
                Pitch(host, "先攻_1", "1/" & b, 3, 3)
            Next
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Assert.Equal({"ボール", "ボール", "ボール", "ボール", "四球", "打者番号", "残塁"}, Marks(inning.Shapes("1")))
            ' The strikeout is the 三振 mark, not a fourth swinging-strike mark.
            Assert.Equal({"ストライク（空振り）", "ストライク（空振り）", "ストライク（空振り）", "三振", "１アウト"}, Marks(inning.Shapes("2")))
            Assert.Equal({"三振", "３アウト", "チェンジ"}, Marks(inning.Shapes("4")).Skip(3))
            Assert.Equal("3", Cell(inning, "User.OutCount"))
            Assert.Equal("True", Cell(Sheet(host, "後攻_1").Shapes("1").Shapes("1"), "User.Active"))
            Assert.Equal({"5", "True"}, {Cell(Sheet(host, "先攻_1").Shapes("2"), "User.ActiveMasuID"), Cell(Sheet(host, "先攻_1").Shapes("2").Shapes("5"), "User.Active")})
            Dim top = Sheet(host, "先攻_1").Shapes, bottom = Sheet(host, "後攻_1").Shapes
            Assert.Equal({"1", "1", "1"}, {Cell(top("AttackTotal1"), "Prop.FourBall"), Cell(top("AttackTotal2"), "Prop.Sansin"), Cell(top("InningTotal1"), "Prop.FourBall")})
            Assert.Equal({"3", "1"}, {Cell(bottom("DefenseTotal2"), "Prop.PutOut"), Cell(bottom("ScoreF1"), "Prop.Zero")})
        End Using
    End Sub

    <Fact>
    Public Sub OrderPastTheLastColumnBuildsTheNextPage()
        Using host = Started()
            FillTheFirstPage(host, 3, 9)
            Dim page2 = Sheet(host, "先攻_2")
            Assert.Equal({"13", "14"}, {Cell(page2.Shapes("InningNum1"), "User.Inning"), Cell(page2.Shapes("InningNum2"), "User.Inning")})
            Assert.Equal("True", Cell(page2.Shapes("1").Shapes("1"), "User.Active"))
        End Using
    End Sub

    <Fact>
    Public Sub TenthBatterBoxInTheLastColumnContinuesTheInningOnTheNextPage()
        Using host = Started()
            FillTheFirstPage(host, 5, 36)
            ' Nine walks from the 7th batter: six runs, and the 7th batter's second box is on a new page, in a column
            ' that continues inning 12.
            Dim column = Sheet(host, "先攻_2").Shapes("1")
            Assert.Equal({"12", "TRUE", "True"}, {Cell(Sheet(host, "先攻_2").Shapes("InningNum1"), "User.Inning"), Cell(column, "User.Back"), Cell(column.Shapes("7"), "User.Active")})
            Assert.Equal("6", Cell(Sheet(host, "後攻_1").Shapes("ScoreF12"), "Prop.Score"))
            host.Run(Box & "5 先攻_2 1/7")
            Assert.Equal({"ボール"}, Marks(column.Shapes("7")))
            Assert.Equal("37", Cell(Sheet(host, "先攻_1").Shapes("12"), "User.RecordNum"))
        End Using
    End Sub

    ' Three strikeouts (nine swinging strikes) in each of the first page's top halves 1 to 11, then the master dropped
    ' n times in the 12th, each on the active masu.
    Private Shared Sub FillTheFirstPage(host As AddinHost, lastMaster As Integer, n As Integer)
        For i = 1 To 12
            Dim inning = Sheet(host, "先攻_1").Shapes(CStr(i))
            For k = 1 To If(i < 12, 9, n)
                host.Run(Box & If(i < 12, 3, lastMaster) & " 先攻_1 " & i & "/" & Math.Max(1, CInt(Cell(inning, "User.ActiveMasuID"))))
            Next
        Next
    End Sub

    <Fact>
    Public Sub BattingNaviRecordsPitchesAndRunnerPlaysAndClosesWithTheDocument()
        Using host = Started()
            Dim navi = Keep(host, Box & "1 先攻_1 1/1")
            Assert.Equal({"打席ナビ", "False"}, {navi.Text, CStr(navi.Modal)})
            Assert.Same(host.Window, navi.Owner)
            For Each b In {"Button4", "Button4", "Button4", "Button4", "Button1"}
                Click(navi, b)
                Settle(host)
            Next
            ' Refreshed on RefreshLabel: the 2nd batter's count.
            Assert.Equal({"S ●", "B "}, {Find(navi, "lblStrike").Text, Find(navi, "lblBall").Text})
            ' A steal of second after the first pitch, at the pitch (TimingForm).
            host.Answer(Clicks("btnOK"))
            host.Answer(Clicks("btnPitching"))
            Menu(navi, "menuAdv1")
            Settle(host)
            ' Caught stealing third, 2-5, at the next pitch: OutForm, its PinchPlayForm, then TimingForm.
            host.Answer(Clicks("rabStealOut", "btnPinchPlay", "btnOK"))
            host.Answer(Flow(2, 5))
            host.Answer(Clicks("btnBeforeNextPitch"))
            Assert.Equal("二塁走者", MenuText(navi, "menuOut1"))
            Menu(navi, "menuOut1")
            Settle(host)
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Assert.Equal({"1,5,", "1,5,", "1,5,", "1,5,", "2,2", "1,19,1,1,False,,1", "1,20,2,2,5,0,0,0,0,0,0,0,2,2"}, Records(inning))
            Assert.Equal({"四球", "打者番号", "塁線", "スチール", "小さい守備番号", "１アウト"}, Marks(inning.Shapes("1")).Skip(4))
            Assert.Equal({"ストライク（見逃し）", "タイミング"}, Marks(inning.Shapes("2")))
            Assert.Equal("O ●", Find(navi, "lblOut").Text)
            ' Pitching change from the navigator's menu: PlayerForm on the fielding team's pitcher row.
            host.Answer(Fill(2, "10", "石川 樹"))
            Menu(navi, "menuPitcher")
            Settle(host)
            Assert.Equal("2,21,3,1,11,10,石川 樹,1", Records(inning).Last())
            Assert.Equal("NO_DH", host.App.ActiveDocument.DocumentSheet.Data3)
            host.Run("close")
            Assert.True(navi.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub BattingNaviClosesAtTheThirdOutAndOnCloseBatterForm()
        Using host = Started()
            Dim navi = Keep(host, Box & "1 先攻_1 1/1")
            For k = 1 To 9
                Click(navi, "Button2")
                Settle(host)
            Next
            Assert.True(navi.IsDisposed)
            navi = Keep(host, Box & "1 後攻_1 1/1")
            host.App.QueueMarkerEvent("/sid=Solrivel.ViscoForBaseball2 /cmd=CloseBatterForm")
            Settle(host)
            Assert.True(navi.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub BattingNaviKakeenPlaysItsAnimationThenRecordsTheHit()
        Using host = Started()
            Dim navi = Keep(host, Box & "1 先攻_1 1/1")
            host.Answer(Clicks("rabItiruida", "rab7", "btnOK"))
            ' Bounded: should the animation's frames never come, its wait is ended after 20 s and the test fails.
            Dim hung = False
            Using watchdog As New Timer With {.Interval = 20000}
                AddHandler watchdog.Tick, Sub()
                                              watchdog.Stop()
                                              hung = True
                                              navi.GetType().GetField("activeCnt", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(navi, Integer.MaxValue)
                                          End Sub
                watchdog.Start()
                Click(navi, "Button8")
            End Using
            Assert.False(hung)
            Assert.Equal("カキーン入力", host.Dialogs.Last().Split(":"c)(0))
            Assert.StartsWith("1,22,0,7,", Records(Sheet(host, "先攻_1").Shapes("1")).Single())
        End Using
    End Sub

    <Fact>
    Public Sub BattingNaviOpenedBeforeAnUndoRecordsOntoTheSheet()
        Using host = Started()
            Dim navi = Keep(host, Box & "1 先攻_1 1/1")
            ' A ball dropped from the stencil, one from the navigator (an undo step), undone; the navigator goes on
            ' with the restored sheet.
            Pitch(host, "先攻_1", "1/1", 5, 1)
            Click(navi, "Button4")
            Settle(host)
            host.Run("undo")
            Click(navi, "Button4")
            Settle(host)
            Assert.Equal({"1,5,", "1,5,"}, Records(Sheet(host, "先攻_1").Shapes("1")))
            Assert.Equal("B ●●", Find(navi, "lblBall").Text)
        End Using
    End Sub

    <Fact>
    Public Sub BattingNaviBallThenAStencilBallAreBothRecorded()
        Using host = Started()
            ' The navigator's mark brings スコア記号's ボール into the document; the stencil's ボール is another master.
            Dim navi = Keep(host, Box & "1 先攻_1 1/1")
            Click(navi, "Button4")
            Settle(host)
            Pitch(host, "先攻_1", "1/1", 5, 1)
            Assert.Equal({"1,5,", "1,5,"}, Records(Sheet(host, "先攻_1").Shapes("1")))
        End Using
    End Sub

    <Fact>
    Public Sub MasuMenuAdvancesTheRunnerSendsAPinchHitterAndRenamesHim()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            host.Run(Box & "2 先攻_1 1/2")
            host.Answer(Clicks("btnOK"))
            host.Answer(Clicks("btnPitching"))
            host.Run("action 先攻_1 1/1 走者の進塁")
            host.Answer(Fill(7, "11", "吉田 勇"))
            host.Run("action 先攻_1 1/2 代打")
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Assert.Equal({"1,19,1,1,False,,1", "2,21,1,1,12,11,吉田 勇,2"}, Records(inning).Skip(5))
            host.Answer(Sub(f) f.BeginInvoke(New MethodInvoker(
                Sub()
                    Find(f, "txtName").Text = "吉田 勇二"
                    Click(f, "btnOK")
                End Sub)))
            host.Run("action 先攻_1 1/2 交代選手名の修正")
            ' The member changes total again; whether the waiting form is seen depends on the timer.
            Assert.Equal({"進塁", "タイミング選択", "代打", "選手名の修正"}, host.Dialogs.Where(Function(d) d <> Waiting).Select(Function(d) d.Split(":"c)(0)))
            ' Renamed in the record and its Prop row, and replayed: the pinch hitter's mark shows the new name.
            Assert.Equal("2,21,1,1,12,11,吉田 勇二,2", Records(inning).Last())
            Assert.Equal("2,21,1,1,12,11,吉田 勇二,2", Cell(inning, "Prop.Row_1"))
            Assert.Equal({"塁線", "スチール"}, Marks(inning.Shapes("1")).Skip(6))
            Dim hitter = inning.Shapes("2")
            Assert.Equal({"ストライク（見逃し）", "タイミング", "交代線青", "代打"}, Marks(hitter))
            Assert.Equal("吉田 勇二", hitter.Shapes(5).Text)
        End Using
    End Sub

    <Fact>
    Public Sub MasuMenuSendsAPinchRunnerSwapsTwoFieldersAndPutsTheRunnerOut()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            host.Answer(Fill(2, "31", "走 太郎"))
            host.Run("action 先攻_1 1/1 代走")
            ' The fielding team's first two rows change places (pitcher and catcher).
            host.Answer(Sub(f) f.BeginInvoke(New MethodInvoker(
                Sub()
                    Dim rows = Find(f, "grpPlayerListF").Controls.OfType(Of ComboBox)().OrderBy(Function(c) c.TabIndex).ToList()
                    Dim first = rows(0).SelectedItem
                    rows(0).SelectedItem = rows(1).SelectedItem
                    rows(1).SelectedItem = first
                    Click(f, "btnOK")
                End Sub)))
            host.Run("action 先攻_1 1/2 守備交代")
            ' Picked off, 1-3, at the pitch.
            host.Answer(Clicks("rabPickoffOut", "btnPinchPlay", "btnOK"))
            host.Answer(Flow(1, 3))
            host.Answer(Clicks("btnPitching"))
            host.Run("action 先攻_1 1/1 走者のアウト")
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Assert.Equal({"1,21,2,1,11,31,走 太郎,1", "2,21,4,2,1,18,松本 浩二,2,2,22,井上 直樹,1", "1,20,3,1,3,0,0,0,0,0,0,0,1,2"}, Records(inning).Skip(4))
            Dim runner = inning.Shapes("1"), batter = inning.Shapes("2")
            Assert.Equal({"交代線青", "代走", "小さい守備番号", "１アウト"}, Marks(runner).Skip(6))
            Assert.Equal({"走 太郎", "1"}, {runner.Shapes(9).Text, Cell(inning, "User.OutCount")})
            Assert.Equal({"交代線赤", "投手交代", "タイミング"}, Marks(batter))
            Assert.Equal("2 松本 浩二(1)" & vbLf & "1 井上 直樹(2)", batter.Shapes(3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub MasuMenuTogglesEarnedRunAndRbiOfARun()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            host.Run(Box & "2 先攻_1 1/2")
            ' The runner comes home on the 2nd batter's play.
            host.Answer(Sub(f) f.BeginInvoke(New MethodInvoker(
                Sub()
                    CType(Find(f, "rabNormalAdvance"), RadioButton).Checked = True
                    CType(Find(f, "nudAdvNum"), NumericUpDown).Value = 3
                    Click(f, "btnOK")
                End Sub)))
            host.Run("action 先攻_1 1/1 走者の進塁")
            Dim inning = Sheet(host, "先攻_1").Shapes("1"), runner = inning.Shapes("1")
            Assert.Equal({"1,19,0,3,False,,1,True", "6", "1", "1"}, {Records(inning).Last(), Cell(runner, "User.Score"), Cell(runner, "User.NoDaten"), Cell(Sheet(host, "後攻_1").Shapes("ScoreF1"), "Prop.Score")})
            host.Run("action 先攻_1 1/1 自責点の切り替え")
            Assert.Equal({"1,19,0,3,False,False,1,True", "5"}, {Records(inning).Last(), Cell(runner, "User.Score")})
            ' The RBI toggle rewrites the record and replays the inning.
            host.Run("action 先攻_1 1/1 打点なしの切り替え")
            Assert.Equal({"1,19,0,3,False,False,1,False", "0"}, {Records(inning).Last(), Cell(runner, "User.NoDaten")})
            Assert.Equal({"四球", "打者番号", "進塁矢印", "進塁矢印", "打者番号", "得点"}, Marks(runner).Skip(4))
        End Using
    End Sub

    <Fact>
    Public Sub DeadBallInterferenceBalkDroppedThirdStrikeStrikeoutDoublePlayAndDefensiveInterference()
        Using host = Started()
            For Each m In {"11 先攻_1 1/1", "14 先攻_1 1/2", "13 先攻_1 1/3", "3 先攻_1 1/3", "3 先攻_1 1/3"}
                host.Run(Box & m)
            Next
            host.Answer(Clicks("btnOK"))
            host.Run(Box & "12 先攻_1 1/3")
            host.Run(Box & "3 先攻_1 1/4")
            host.Run(Box & "3 先攻_1 1/4")
            host.Answer(Clicks("btnPinchPlay", "btnOK"))
            host.Answer(Flow(2, 5))
            host.Run(Box & "19 先攻_1 1/4")
            host.Answer(Sub(f) f.BeginInvoke(New MethodInvoker(
                Sub()
                    CType(Find(f, "cboFielder"), ComboBox).SelectedIndex = 1
                    Click(f, "btnOK")
                End Sub)))
            host.Run(Box & "18 先攻_1 1/5")
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Assert.Equal({"振り逃げ", "三振ゲッツー", "守備状況", "守備妨害"}, host.Dialogs.Select(Function(d) d.Split(":"c)(0)))
            Assert.Equal({"1,11,", "2,14,", "3,13,", "3,3", "3,3", "3,12,0,0", "4,3", "4,3", "4,2", "1,20,2,2,5,0,0,0,0,0,0,0,3,2", "5,18,2"}, Records(inning))
            Assert.Equal({"死球", "打者番号", "打者番号", "ボーク", "小さい守備番号", "２アウト"}, Marks(inning.Shapes("1")))
            Assert.Equal({"打撃妨害", "打者番号", "ボーク", "残塁"}, Marks(inning.Shapes("2")))
            Assert.Equal({"振り逃げ", "ストライク（空振り）", "暴投", "残塁"}, Marks(inning.Shapes("3")).Skip(3))
            Assert.Equal({"三振", "１アウト"}, Marks(inning.Shapes("4")).Skip(3))
            Assert.Equal({"小さい守備番号", "３アウト", "チェンジ"}, Marks(inning.Shapes("5")))
        End Using
    End Sub

    <Fact>
    Public Sub HomeRunWithARunnerOnScoresBothRuns()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            host.Answer(Clicks("rab8", "btnOK"))
            host.Run(Box & "8 先攻_1 1/2")
            Dim inning = Sheet(host, "先攻_1").Shapes("1")
            Assert.Equal({"1,19,0,3,False,,2,False", "2,19,100,4,False,,2,False"}, Records(inning).Skip(5))
            Assert.Equal({"守備番号", "進塁矢印", "進塁矢印", "進塁矢印", "得点"}, Marks(inning.Shapes("2")))
            Assert.Equal("得点", Marks(inning.Shapes("1")).Last())
            ' スコア記号's run mark, not the template's scoreboard master of the same name.
            Assert.Equal("得点", inning.Shapes("1").Shapes(inning.Shapes("1").Shapes.Count).Text)
            Assert.Equal("2", Cell(Sheet(host, "後攻_1").Shapes("ScoreF1"), "Prop.Score"))
        End Using
    End Sub

    ' What the host does when idle: delivers the markers queued meanwhile (RefreshLabel).
    Private Shared Sub Settle(host As AddinHost)
        Application.DoEvents()
        host.App.PumpMarkers()
    End Sub

    Private Shared Sub Menu(f As Form, name As String)
        MenuItemOf(f, name).PerformClick()
    End Sub

    Private Shared Function MenuText(f As Form, name As String) As String
        Return MenuItemOf(f, name).Text
    End Function

    Private Shared Function MenuItemOf(f As Form, name As String) As MenuItem
        Return CType(f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MenuItem)
    End Function

    ' PlayerForm: the number and name of the row whose number box has this tab index (row r: 5r+2), then 確定.
    Private Shared Function Fill(tabIndex As Integer, number As String, name As String) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New MethodInvoker(
            Sub()
                Dim boxes = Find(f, "grpPlayerListF").Controls.OfType(Of TextBox)()
                boxes.Single(Function(t) t.TabIndex = tabIndex).Text = number
                boxes.Single(Function(t) t.TabIndex = tabIndex + 1).Text = name
                Click(f, "btnOK")
            End Sub))
    End Function

    ' PinchPlayForm's chain of fielders, ending in its first item (アウト/セーフ), then OK.
    Private Shared Function Flow(ParamArray fielders() As Integer) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New MethodInvoker(
            Sub()
                Dim rows = {CType(Find(f, "cboPinch0"), ComboBox)}.Concat(Find(f, "grpPinch").Controls.OfType(Of ComboBox)().Where(Function(c) c.Name = "").OrderBy(Function(c) c.TabIndex)).ToList()
                For i = 0 To fielders.Length
                    rows(i).SelectedIndex = If(i < fielders.Length, fielders(i), 0)
                Next
                Click(f, "btnOK")
            End Sub))
    End Function

    Private Shared Sub Enter(f As Form)
        f.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.Enter)})
    End Sub

    Private Shared Function Sheet(host As AddinHost, page As String) As Microsoft.Office.Interop.Visio.Page
        Return host.App.ActiveDocument.Pages(page)
    End Function

    ' The marks dropped into a masu (its items past the body), by master name (without the ".ID" of a second master of that name).
    Private Shared Function Marks(m As Microsoft.Office.Interop.Visio.Shape) As String()
        Return m.Shapes.Cast(Of Microsoft.Office.Interop.Visio.Shape)().Skip(1).Select(Function(s) s.Master.Name.Split("."c)(0)).ToArray()
    End Function
End Class
