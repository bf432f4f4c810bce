Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Totals: 記録の集計, the 集計 page's team display, 集計データ出力 and 複数ファイル集計, as the host joins the add-in and
''' behind the licence check (記録の集計 replays the plays through a PlayController).
''' </summary>
<Collection("Play")>
Public Class TotalTests
    Private Const Strike As String = Box & "2 先攻_1 1/1"
    Private Const Output As String = "Visco for Baseball: 集計データを出力しました。"
    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)

    ''' <summary>Runs a host command until a dialog that starts with the given text opened; returns the dialogs it opened.</summary>
    Private Shared Function RunTo(host As AddinHost, command As String, last As String) As List(Of String)
        Dim before = host.Dialogs.Count
        host.Run(command)
        Wait(Function() host.Dialogs.Skip(before).Any(Function(d) d.StartsWith(last)))
        Return host.Dialogs.Skip(before).ToList()
    End Function

    ''' <summary>A file dialog answered as a user does: the file name typed, then Open or Save.</summary>
    Private Shared Function FileChosen(file As String) As Action(Of Form)
        Return Sub(f)
                   AddinHost.All(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   AddinHost.All(f).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>複数ファイル集計 with the files added one by one through 集計するファイルを追加... (each file dialog answered by
    ''' one of chosen), then 出力 to the total file.</summary>
    Private Shared Function FilesTotal(host As AddinHost, games As Integer, total As String, ParamArray chosen As Action(Of Form)()) As List(Of String)
        ' Clicked after the answer returns: the file dialogs they open are answered in turn.
        host.Answer(Clicks(chosen.Select(Function(c) "btnAdd").Concat({"btnOK"}).ToArray()))
        For Each c In chosen
            host.Answer(c)
        Next
        host.Answer(FileChosen(total))
        Return RunTo(host, "click 複数ファイル集計", "Visco for Baseball: " & games & "試合分").Where(Function(d) d <> Waiting).ToList()
    End Function

    ''' <summary>A cell's result on a page's shape; the path goes down sub-shapes by name or index ("Pitcher1/1").</summary>
    Private Shared Function Cell(host As AddinHost, page As String, path As String, name As String) As String
        Dim shape = host.App.ActiveDocument.Pages(page).Shapes(path.Split("/"c)(0))
        For Each part In path.Split("/"c).Skip(1)
            shape = shape.Shapes(If(IsNumeric(part), CObj(CInt(part)), part))
        Next
        Return shape.Cells(name).ResultStr("")
    End Function

    ''' <summary>集計データ出力 to the file, with the named sections unchecked; returns the dialogs it opened.</summary>
    Private Shared Function OutputData(host As AddinHost, file As String, ParamArray unchecked As String()) As List(Of String)
        host.Answer(Sub(f)
                        For Each section In unchecked
                            Find(Of CheckBox)(f, section).Checked = False
                        Next
                        Find(Of TextBox)(f, "txtFile").Text = file
                        Click(f, "btnOK")
                    End Sub)
        Return RunTo(host, "click 集計データ出力", Output)
    End Function

    <Fact>
    Public Sub TotalingFillsTheScorePagesAndTheTotalPageFromAllInnings()
        Using host = Started()
            For i = 1 To 3
                host.Run(Strike)
            Next
            host.Run("select 先攻_1 2/1")
            host.Answer(Sub(f) Click(f, "btnOK"))
            host.Run("click タイブレーク")
            host.Answer(Sub(f)
                            CType(Find(f, "rabExclude"), RadioButton).Checked = True
                            Click(f, "btnOK")
                            Threading.Thread.Sleep(80) ' lets the host see the waiting form that follows
                        End Sub)
            Assert.Equal({"記録の集計: ", Waiting}, RunTo(host, "click 記録の集計", Waiting))
            Assert.Equal("-1", host.App.ActiveDocument.DocumentSheet.Cells("User.ExcludeTieBreakToTotal").ResultStr(""))
            ' The data-change delay is given back as it was.
            Assert.Equal(0, host.App.OnDataChangeDelay)
            ' Score pages: the order box, the batter's and the fielders' totals.
            Assert.Equal("山田 太郎", Cell(host, "先攻_1", "Order1/OrderInfo0", "Prop.Name"))
            Assert.Equal("1", Cell(host, "先攻_1", "AttackTotal1", "Prop.Sansin"))
            Assert.Equal("1", Cell(host, "先攻_1", "AttackTotal", "Prop.Dasuu"))
            Assert.Equal("1", Cell(host, "後攻_1", "DefenseTotal", "Prop.PutOut"))
            ' 集計 page: the first team on the top shapes, the other in their sub-shapes.
            Assert.Equal("0", Cell(host, "集計", "BattersScore", "User.Row_3"))
            Assert.Equal("1", Cell(host, "集計", "TeamAttackF", "Prop.Sansin"))
            Assert.Equal("0", Cell(host, "集計", "TeamAttackF", "Prop.DaRitu"))
            Assert.Equal("山田 太郎", Cell(host, "集計", "Batter1", "Prop.Row_1"))
            Assert.Equal("1", Cell(host, "集計", "Batter1", "Prop.Row_20"))
            Assert.Equal("松本 浩二", Cell(host, "集計", "Pitcher1/1", "Prop.Row_1"))
            Assert.Equal("3", Cell(host, "集計", "Pitcher1/1", "Prop.Row_19"))
        End Using
    End Sub

    <Fact>
    Public Sub TotalingWithoutAStartingOrderStopsWithTheMessage()
        Using host As New AddinHost()
            Assert.Equal("記録の集計: 集計される選手がいません。スタメン入力を行ってください。", RunTo(host, "click 記録の集計", "記録の集計:").Single())
        End Using
    End Sub

    <Fact>
    Public Sub ShowThisTeamPutsTheChosenTeamOnTheTotalPage()
        Using host = Started()
            host.Run("click 記録の集計")
            host.Run("action 集計 TeamL このチームの成績を表示")
            Assert.Equal("1", Cell(host, "集計", "BattersScore", "User.Row_3"))
            Assert.Equal("松本 浩二", Cell(host, "集計", "Batter1", "Prop.Row_1"))
            Assert.Equal("山田 太郎", Cell(host, "集計", "Batter1/1", "Prop.Row_1"))
            Assert.Equal("山田 太郎", Cell(host, "集計", "Pitcher1/1", "Prop.Row_1"))
        End Using
    End Sub

    <Fact>
    Public Sub OutputDataWritesTheChosenSectionsToTheChosenFile()
        Dim file = TempFile(".txt")
        Using host = Started()
            host.Run(Strike)
            host.Run("click 記録の集計")
            Assert.Equal(Output, OutputData(host, file, "chkTeamDefense", "chkDefense").Last())
        End Using
        Dim text = IO.File.ReadAllText(file, Sjis)
        Assert.Equal({"「チーム打撃成績」", "「個人打撃成績」", "「投手成績」"},
                     text.Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("「")))
        Assert.Contains(vbLf & "山田 太郎,1,,1,0,0,", text)
        Assert.Contains(vbLf & "松本 浩二,18,,0,1,0,0,0,0,1,0,0,0,0,1,0,0,1,", text) ' one pitch thrown
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub FilesTotalUnitesATotalsFileAndASavedScoreDocument()
        Dim txt = TempFile(".txt"), vsdx = TempFile(".vsdx"), total = TempFile(".txt")
        Using host = Started()
            host.Answer(Sub(f)
                            Find(f, "cboFirstTeam").Text = "東"
                            Find(f, "cboLastTeam").Text = "西"
                            Click(f, "btnOK")
                        End Sub)
            host.Run("click 試合情報入力")
            host.Run("click 記録の集計")
            OutputData(host, txt)
            host.Run("save """ & vsdx & """")
            host.Run("close")
            host.Open(AddinHost.Template)

            Dim dialogs = FilesTotal(host, 2, total, FileChosen(txt), FileChosen(vsdx))
            Assert.Equal({"複数ファイル集計: 集計するファイル名一覧:", "Visco for Baseball: 2試合分のデータを集計しました。"},
                         {dialogs.First(), dialogs.Last()})
            ' The saved document was read from a hidden copy, which is closed again.
            Assert.DoesNotContain(host.App.Documents.Cast(Of Microsoft.Office.Interop.Visio.Document)(),
                                  Function(d) d.Name.StartsWith(Path.GetFileNameWithoutExtension(vsdx)))
        End Using
        Dim text = IO.File.ReadAllText(total, Sjis)
        ' One team row in the batting and one in the fielding section, from both games.
        Assert.Equal(2, text.Split({vbCrLf, vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("東,")))
        Assert.Contains(vbLf & "山田 太郎,1,東,2,", text)
        Assert.Contains(vbLf & "橋本 湊,9,西,2,", text)
        For Each f In {txt, vsdx, total}
            IO.File.Delete(f)
        Next
    End Sub

    <Fact>
    Public Sub FilesTotalReportsADocumentThatHoldsNoTotalsAndAFileGoneSinceItWasAdded()
        Dim other = TempFile(".vsdx"), gone = TempFile(".txt"), total = TempFile(".txt")
        IO.File.WriteAllText(gone, "")
        Using host As New AddinHost(Nothing)
            Dim drawing = host.App.Documents.Add("")
            drawing.SaveAs(other)
            drawing.Close()
            host.Open(AddinHost.Template)
            Dim chosenThenGone As Action(Of Form) = Sub(f)
                                                        FileChosen(gone)(f)
                                                        IO.File.Delete(gone)
                                                    End Sub
            Assert.Equal({"Visco for Baseball: 以下のファイルを集計出来ませんでした。" & vbCrLf & vbCrLf & other & vbCrLf & gone,
                          "Visco for Baseball: 0試合分のデータを集計しました。"}, FilesTotal(host, 0, total, FileChosen(other), chosenThenGone).Skip(4))
        End Using
        IO.File.Delete(other)
        IO.File.Delete(total)
    End Sub

    <Fact>
    Public Sub PlayersPastTheTotalPagesSlotsAreKeptInOverflowRows()
        Dim file = TempFile(".txt")
        Using host As New AddinHost()
            Dim total As New Solrivel.Visco.BaseballAddin.Total()
            For i = 1 To 32
                total.Teams(0).Players.Add(New Solrivel.Visco.Baseball.Player() With {.Name = "打者" & i, .Number = CStr(i)})
            Next
            For i = 1 To 11
                total.Teams(0).Pitchers.Add(New Solrivel.Visco.Baseball.Player() With {.Name = "投手" & i, .Number = CStr(i)})
            Next
            Call New Solrivel.Visco.BaseballAddin.TotalPage(host.App.ActiveDocument).SetTotalData(total, True)
            ' Showing the other team reads the page back, overflow rows included, and writes it again.
            host.Run("action 集計 TeamL このチームの成績を表示")
            Assert.Equal("打者30", Cell(host, "集計", "Batter30/1", "Prop.Row_1"))
            Assert.StartsWith("打者31,31;", Cell(host, "集計", "TeamAttackF/1", "User.Row_1"))
            OutputData(host, file)
        End Using
        Dim lines = IO.File.ReadAllLines(file, Sjis)
        Assert.Equal(Enumerable.Range(1, 32).Select(Function(i) "打者" & i & "," & i),
                     lines.SkipWhile(Function(l) l <> "「個人打撃成績」").Skip(2).TakeWhile(Function(l) l <> "").Select(Function(l) l.Substring(0, l.IndexOf(","c, l.IndexOf(","c) + 1))))
        Assert.Equal(Enumerable.Range(1, 11).Select(Function(i) "投手" & i),
                     lines.SkipWhile(Function(l) l <> "「投手成績」").Skip(2).TakeWhile(Function(l) l <> "").Select(Function(l) l.Split(","c)(0)))
        IO.File.Delete(file)
    End Sub
End Class
