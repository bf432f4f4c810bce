Imports System.Windows.Forms
Imports Xunit

''' <summary>Inning slide, tie-break, game set and score revision, behind the licence check (the "Play" collection).</summary>
<Collection("Play")>
Public Class InningTests
    ''' <summary>The texts of the marks drawn in a masu.</summary>
    Private Shared Function Marks(host As AddinHost, page As String, path As String) As String
        ' Each mark is a sub-shape of the masu; their texts are joined with commas, and an empty
        ' masu gives "".
        Return String.Join(",", Shp(host, page, path).Shapes.Cast(Of Microsoft.Office.Interop.Visio.Shape)().Select(Function(m) m.Text))
    End Function

    <Fact>
    Public Sub InningMenuSlidesTheRecordsAndReplaysTheTotals()
        Using host = Started()
            ' Four drops of master 5 on batter 1 make the walk that the asserts below find as 四球.
            Pitch(host, "先攻_1", "1/1", 5, 4)
            ' Cleared so that the waiting-form check below sees only this slide's dialogs.
            host.Dialogs.Clear()
            host.Run("action 先攻_1 1 スコアを右へ移動")
            ' The four records move from column 1 to column 2, leaving 0 behind.
            Assert.Equal({"0", "4"}, {Cell(host, "先攻_1", "1", "User.RecordNum"), Cell(host, "先攻_1", "2", "User.RecordNum")})
            Assert.Contains("四球", Marks(host, "先攻_1", "2/1"))
            Assert.DoesNotContain("ボール", Marks(host, "先攻_1", "1/1"))
            ' The totals are replayed after the slide, so the walk is still counted once.
            Assert.Equal("1", Cell(host, "先攻_1", "AttackTotal1", "Prop.FourBall"))
            Assert.Contains(host.Dialogs, Function(d) d.Contains("集計しています"))
            host.Run("action 先攻_1 2 スコアを左へ移動")
            ' Sliding back left restores the counts to column 1.
            Assert.Equal({"4", "0"}, {Cell(host, "先攻_1", "1", "User.RecordNum"), Cell(host, "先攻_1", "2", "User.RecordNum")})
        End Using
    End Sub

    <Fact>
    Public Sub SlideRightFromTheLastColumnMakesANewPage()
        Using host = Started()
            ' Column 12 is the last on a page, so sliding it right has to go to a new page.
            Pitch(host, "先攻_1", "12/1", 5, 4)
            host.Run("action 先攻_1 12 スコアを右へ移動")
            Assert.Equal("0", Cell(host, "先攻_1", "12", "User.RecordNum"))
            ' The new page 先攻_2 starts its first column at inning 13.
            Assert.Equal({"4", "13"}, {Cell(host, "先攻_2", "1", "User.RecordNum"), Cell(host, "先攻_2", "InningNum1", "User.Inning")})
            Assert.Contains("四球", Marks(host, "先攻_2", "1/1"))
        End Using
    End Sub

    <Fact>
    Public Sub TieBreakFromTheRibbonTakesTheSettingsAndPlacesTheRunners()
        Using host = Started()
            ' The mark depends on the clock, so a TieBreakMark found in the file cannot be left
            ' over from an earlier run; base2 is flipped from whatever the form shows so the
            ' change can be seen.
            Dim base2 As Boolean, mark = "T" & Date.Now.Second
            host.Run("select 先攻_1 1/1")
            host.Answer(Sub(f)
                            Dim c = CType(Find(f, "chkBase2"), CheckBox)
                            base2 = Not c.Checked
                            c.Checked = base2
                            Find(f, "txtMark").Text = mark
                            Click(f, "btnOK")
                        End Sub)
            host.Run("click タイブレーク")
            ' Waits for a second dialog after the tie-break form before reading the record.
            Wait(Function() host.Dialogs.Count > 1)
            Dim record = Cell(host, "先攻_1", "1", "User.Record1")
            ' User.Record1 is comma separated; only its second field and its last three fields are
            ' checked.
            Assert.Equal("24", record.Split(","c)(1))
            Assert.EndsWith("," & base2 & ",True," & mark, record)
            ' The settings are read from the real ApplicationData folder because this test uses no
            ' FreshProfile.
            Assert.Contains("<TieBreakMark>" & mark & "</TieBreakMark>", IO.File.ReadAllText(IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Solrivel", "Visco for Baseball", "visco_setting.config")))
            ' the saved settings are the defaults of the next tie-break
            Dim shown As String = Nothing
            ' A different masu is selected so the second form shows the saved defaults, not this
            ' masu's record.
            host.Run("select 先攻_1 2/1")
            host.Answer(Sub(f)
                            shown = CType(Find(f, "chkBase2"), CheckBox).Checked & Find(f, "txtMark").Text
                            f.Close()
                        End Sub)
            host.Run("click タイブレーク")
            Wait(Function() shown IsNot Nothing)
            Assert.Equal(base2 & mark, shown)
        End Using
    End Sub

    <Fact>
    Public Sub DropTieBreakOpensTheFormOnTheMasu()
        Using host = Started()
            ' The form opened by the drop is answered with OK and no changes.
            host.Answer(Sub(f) Click(f, "btnOK"))
            host.Run("drop Solrivel.ViscoBBAddin.修正・追記.vss 6 先攻_1 3/1")
            Wait(Function() host.Dialogs.Count > 1)
            Assert.StartsWith("タイブレーク: ", host.Dialogs.Last())
            Assert.StartsWith("1,24,", Cell(host, "先攻_1", "3", "User.Record1"))
            ' The dropped tie-break mark does not stay on the masu.
            Assert.DoesNotContain("タイブレーク", Marks(host, "先攻_1", "3/1"))
        End Using
    End Sub

    ''' <summary>Three strike-outs in the top of the first, then n walks in the bottom.</summary>
    Private Shared Sub FirstInning(host As AddinHost, walks As Integer)
        For b = 1 To 3
            ' Three drops of master 2 on each of batters 1 to 3 strike out the side.
            Pitch(host, "先攻_1", "1/" & b, 2, 3)
        Next
        For b = 1 To walks
            ' Four drops of master 5 walk each batter, so n walks make batter n+1 the active one.
            Pitch(host, "後攻_1", "1/" & b, 5, 4)
        Next
    End Sub

    ''' <summary>ゲームセット with the form's answer; returns the winning pitcher the form showed.</summary>
    Private Shared Function GameSet(host As AddinHost) As String
        Dim win As String = Nothing
        host.Dialogs.Clear()
        host.Answer(Sub(f)
                        ' SelectedItem is read before OK, so win is the pitcher the form proposed.
                        win = CStr(CType(Find(f, "cboSyouri"), ComboBox).SelectedItem)
                        CType(Find(f, "chkSetTime"), CheckBox).Checked = True
                        Click(f, "btnOK")
                    End Sub)
        host.Run("click ゲームセット")
        ' Waits until the ゲームセット！ message is listed, which comes after the form's OK is handled.
        Wait(Function() host.Dialogs.Any(Function(d) d.Contains("ゲームセット！")))
        Return win
    End Function

    <Fact>
    Public Sub GameSetRecordsTheResultOnceAndShowsItAgain()
        Using host = Started()
            FirstInning(host, 4)
            Assert.Equal("True", Cell(host, "後攻_1", "1/5", "User.Active"))
            Dim win = GameSet(host)
            ' The third field is 1 here, where the tied game in the next test has -1; the winner
            ' follows it.
            Assert.StartsWith("0,23,1," & win & ",", host.App.ActiveDocument.DocumentSheet.CellsU("User.GameSetPrm").ResultStr(0))
            ' ResultIU is in days, so multiplying by 1440 gives minutes, checked against the
            ' current time within -2 to 1.
            Assert.InRange(Shp(host, "先攻_1", "GameInfo/EndTime").CellsU("Prop.Row_1").ResultIU * 1440 - Date.Now.TimeOfDay.TotalMinutes, -2, 1)
            Assert.Equal("False", Cell(host, "後攻_1", "1/5", "User.Active"))
            ' show prints the page's shapes; after game set, the active masu holds the 小さい× mark.
            Assert.Contains("小さい×", host.Run("show 後攻_1"))
            ' The second game set shows the recorded winner again.
            Assert.Equal(win, GameSet(host))
            ' Exactly one line ends with "ゲームセット", so the second game set did not record another.
            Assert.Single(host.Run("show 後攻_1").Split(CChar(vbLf)), Function(l) l.EndsWith("""ゲームセット"""))
        End Using
    End Sub

    <Fact>
    Public Sub GameSetOfATiedGameShowsTheSavedChoice()
        Using host = Started()
            FirstInning(host, 0)
            GameSet(host)
            ' -1 in the third field is the tied result, where a won game has 1.
            Assert.StartsWith("0,23,-1,", host.App.ActiveDocument.DocumentSheet.CellsU("User.GameSetPrm").ResultStr(0))
            GameSet(host)
            ' The saved choice of a tie can be shown again without this failure message.
            Assert.DoesNotContain(host.Dialogs, Function(d) d.Contains("前回の設定内容を表示できませんでした"))
        End Using
    End Sub

    Private Shared Function Rows(form As Form) As String()
        ' Column 2 of the grid holds each play's text.
        Return CType(Find(form, "dgvRecordList"), DataGridView).Rows.Cast(Of DataGridViewRow)().
            Select(Function(r) CStr(r.Cells(2).Value)).ToArray()
    End Function

    <Fact>
    Public Sub InningRevisionEditsAPlayAndReplaysTheInning()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            Pitch(host, "先攻_1", "1/2", 2, 3)
            host.Run("select 先攻_1 1")
            ' Keep leaves the revision form open so the commands below run while it is showing.
            Dim form = Keep(host, "click スコアの修正")
            Assert.Equal({"ボール", "ボール", "ボール", "ボール", "ストライク(見逃し)", "ストライク(見逃し)", "ストライク(見逃し)"}, Rows(form))
            ' while it is open, commands are refused and a dropped shape is deleted
            host.Dialogs.Clear()
            host.Run("click ゲームセット")
            ' Master 5 dropped on batter 3 while the form is open.
            host.Run(Box & "5 先攻_1 1/3")
            Wait(Function() host.Dialogs.Count > 1)
            Assert.Equal({"Visco for Baseball: スコアの修正画面を閉じてから実行してください。",
                          "Visco for Baseball: スコアの修正画面を閉じてからドロップしてください。"}, host.Dialogs)
            ' The dropped shape is deleted, so masu 1/3 is left empty.
            Assert.Equal("", Marks(host, "先攻_1", "1/3"))
            ' the first ball becomes a strike through BatterForm2; the inning is replayed with its variance
            Dim grid = CType(Find(form, "dgvRecordList"), DataGridView)
            ' Selects the first play, the ball that btnReplace changes.
            grid.CurrentCell = grid.Rows(0).Cells(0)
            ' The answer is queued before btnReplace, so the dialog it opens is answered with
            ' Button1.
            host.Answer(Sub(f) Click(f, "Button1"))
            Click(form, "btnReplace")
            Assert.Equal("ストライク(見逃し)", Rows(form)(0))
            Assert.Contains("(前後のプレイに矛盾あり)", Rows(form))
            host.Dialogs.Clear()
            ' OK with a variance in the plays asks a question; with no answer queued the host
            ' presses its first button.
            Click(form, "btnOK")
            ' the question comes first; the totals' waiting form may be seen after it
            Assert.StartsWith("スコアの修正: プレイに矛盾があります。", host.Dialogs.First())
            Assert.True(form.IsDisposed)
            ' The replayed inning's record is written back to column 1.
            Assert.Equal("1,2", Cell(host, "先攻_1", "1", "User.Record1"))
            Assert.Equal("39423", Cell(host, "先攻_1", "InningNum1", "FillForegnd"))
        End Using
    End Sub

    <Fact>
    Public Sub InningClearOpensTheRevisionAndAnUndoClosesIt()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            host.Run("select 先攻_1 1")
            Dim form = Keep(host, "click イニングクリア")
            Assert.Equal(4, Rows(form).Length)
            host.Dialogs.Clear()
            ' undo, while the revision form is open, closes it with a message.
            host.Run("undo")
            Wait(Function() host.Dialogs.Count > 0)
            Assert.StartsWith("Visco for Baseball: 「元に戻す」または「やり直す」を実行したため、スコアの修正画面を閉じました。", host.Dialogs.Single())
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub DropEraserOpensTheRevisionOnTheMasu()
        Using host = Started()
            Pitch(host, "先攻_1", "1/1", 5, 4)
            ' The eraser drop opens the revision for the masu's inning; Keep holds it open.
            Dim form = Keep(host, "drop Solrivel.ViscoBBAddin.修正・追記.vss 1 先攻_1 1/1")
            Assert.Equal(4, Rows(form).Length)
            Assert.DoesNotContain("スコアの削除", Marks(host, "先攻_1", "1/1"))
        End Using
    End Sub
End Class
