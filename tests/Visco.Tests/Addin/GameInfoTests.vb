Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>The game and document jobs through the host: game information, play ball, settings, manuals, the shape
''' data window and the comment stencil.</summary>
Public Class GameInfoTests

    ''' <summary>Clicks a form's button once the current answer has returned and a message box it answered has closed
    ''' (a timer: a BeginInvoke from a message box's answer runs while that box is still open).</summary>
    Friend Shared Sub Later(f As Form, button As String)
        Dim t As New Timer With {.Interval = 100}
        ' Disposing the timer first, before Click, makes the click happen once: if Click opens a
        ' modal dialog, that dialog's message loop would otherwise keep raising Tick and click
        ' again. The 100 ms interval leaves time for AddinHost's 50 ms timer to have pressed and
        ' closed a message box before the button is clicked.
        AddHandler t.Tick, Sub()
                               t.Dispose()
                               Click(f, button)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>A fresh user profile for the duration of a test (Mono takes the AppData folder from XDG_CONFIG_HOME).</summary>
    Friend NotInheritable Class FreshProfile
        Implements IDisposable
        ''' <summary>
        ''' The folder gets a new GUID in its name, so no two tests share settings files; it is not
        ''' created here, and Dispose deletes it only if something wrote into it.
        ''' </summary>
        Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "visco-" & Guid.NewGuid().ToString("N"))
        ''' <summary>
        ''' _old is read while the object is built, before New changes the variable, so Dispose can
        ''' put back what the process had (Nothing removes the variable again).
        ''' </summary>
        Private ReadOnly _old As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Public Sub New()
            ' The variable is process wide, so every AddinHost started while this object lives
            ' sees the new profile; the tests therefore create the FreshProfile before the host.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
        End Sub
        Public ReadOnly Property AppData As String
            Get
                ' The tests look for visco_Info.csv and visco_setting.config under this path after
                ' the add-in has run.
                Return Path.Combine(Folder, "Solrivel", "Visco for Baseball")
            End Get
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The variable is restored before the folder is deleted, so later hosts read the
            ' previous profile again.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _old)
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        End Sub
    End Class

    <Fact>
    Public Sub GameInfoOkWritesEveryFieldAndTheNextOpeningShowsThem()
        ' texts and values are parallel arrays: texts(i) is set to values(i), and the second
        ' opening reads the fields back in the same order, so an entry added to one needs its
        ' partner at the same index in the other.
        Dim texts = {"cboFirstTeam", "txtFirstManager", "cboLastTeam", "txtLastManager", "cboTaikai", "txtTaikaiLabel",
                     "cboKaisen", "txtKaisenLabel", "cboLocation", "cboState", "cboWeather", "cboWind", "txtAudience",
                     "cboHomeUmpire", "cboBaseUmpire1", "cboBaseUmpire2", "cboBaseUmpire3", "cboLeftUmpire",
                     "cboRightUmpire", "cboBroadCast", "cboScorer"}
        Dim values = {"ソルリベルズ", "田中 監督", "ヴィスコーズ", "松井 監督", "春季リーグ戦", "大会", "決勝", "回戦", "市民球場",
                      "良", "晴れ", "北", "1200", "青木 審判", "西村 審判", "東 審判", "北 審判", "南 審判", "西 審判", "岡田 放送",
                      "斉藤 記録"}
        ' seen is filled inside the answer because the form is closed by the time Run returns.
        Dim seen As New List(Of String)
        ' Using with two resources creates the profile first and disposes them in reverse, so the
        ' host quits before the profile's folder is removed.
        Using profile As New FreshProfile(), host As New AddinHost()
            host.Answer(Sub(f)
                            ' visco_Info.csv, copied into the new AppData folder, gives the suggestions.
                            seen.AddRange(Find(Of ComboBox)(f, "cboTaikai").Items.Cast(Of String)())
                            ' Find(Of Control) covers both the ComboBox and the TextBox fields;
                            ' Single throws if a name is missing or found twice, which fails the
                            ' test at once.
                            For i = 0 To texts.Length - 1
                                Find(Of Control)(f, texts(i)).Text = values(i)
                            Next
                            Find(Of RadioButton)(f, "rabOurTeam2").Checked = True
                            Find(Of DateTimePicker)(f, "dtpKaisaibi").Value = New Date(2026, 4, 5)
                            Find(Of NumericUpDown)(f, "nudStartHour").Value = 13
                            Find(Of NumericUpDown)(f, "nudStartMinute").Value = 5
                            Find(Of NumericUpDown)(f, "nudEndHour").Value = 15
                            Find(Of NumericUpDown)(f, "nudEndMinute").Value = 40
                            ' OK is clicked directly: nothing it opens here needs an answer.
                            Click(f, "btnOK")
                        End Sub)
            ' The asserts below follow straight after Run, so they rely on the answer and the OK
            ' having been handled within that call.
            host.Run("click 試合情報入力")

            ' With a fresh profile the suggestion file does not exist beforehand, so both this
            ' suggestion and the File.Exists check show that the add-in supplied it.
            Assert.Contains("春季リーグ戦", seen)
            Assert.True(File.Exists(Path.Combine(profile.AppData, "visco_Info.csv")))
            ' The fields land in different cells (User.Row_1, Prop.Row_1, User.Kaisen) of
            ' GameInfo's sub-shapes, and the team names also go to each half's Team shape.
            Assert.Equal("ヴィスコーズ", Cell(host, "先攻_1", "GameInfo/LastTeam", "User.Row_1"))
            Assert.Equal("西 審判", Cell(host, "先攻_1", "GameInfo/RightUmpire", "User.Row_1"))
            Assert.Equal("晴れ", Cell(host, "先攻_1", "GameInfo/Weather", "Prop.Row_1"))
            Assert.Equal("決勝", Cell(host, "先攻_1", "GameInfo/Taikai", "User.Kaisen"))
            Assert.Equal("ソルリベルズ", host.App.ActiveDocument.Pages("先攻_1").Shapes("Team").Text)
            Assert.Equal("ヴィスコーズ", host.App.ActiveDocument.Pages("後攻_1").Shapes("Team").Text)
            Assert.Equal("松井 監督", Cell(host, "後攻_1", "TeamLManager", "User.Row_1"))

            Dim again As New List(Of String)
            ' This answer only reads the fields and closes with f.Close, so nothing is written and
            ' the list shows what the form loaded from the document.
            host.Answer(Sub(f)
                            again.AddRange(texts.Select(Function(n) Find(Of Control)(f, n).Text))
                            again.Add(Find(Of RadioButton)(f, "rabOurTeam2").Checked.ToString())
                            again.Add(Find(Of DateTimePicker)(f, "dtpKaisaibi").Value.ToString("yyyy-MM-dd"))
                            again.Add(String.Join(":", {"nudStartHour", "nudStartMinute", "nudEndHour", "nudEndMinute"}.Select(
                                      Function(n) Find(Of NumericUpDown)(f, n).Value.ToString())))
                            f.Close()
                        End Sub)
            host.Run("click 試合情報入力")
            ' The expected list is values, then rabOurTeam2's Checked, the date, and the four
            ' spinners joined by colons; Decimal.ToString gives 5, not 05, hence 13:5:15:40.
            Assert.Equal(values.Concat({"True", "2026-04-05", "13:5:15:40"}), again)
        End Using
    End Sub

    <Fact>
    Public Sub GameInfoFillsTheManagerOfTheTeamPickedAfterATeamWithoutOne()
        Dim manager As String = Nothing
        Using profile As New FreshProfile(), host As New AddinHost()
            ' The file is written before the click, so the form reads this list rather than the
            ' one a fresh profile gets.
            Directory.CreateDirectory(profile.AppData)
            ' Code page 932 is Shift-JIS; under [チーム名/監督名] each row is team,manager: 東 has no
            ' manager, 西 has 西 監督, and the last row is empty.
            File.WriteAllText(Path.Combine(profile.AppData, "visco_Info.csv"),
                              "[大会名]" & vbCrLf & "," & vbCrLf & "[チーム名/監督名]" & vbCrLf & "東" & vbCrLf & "西,西 監督" & vbCrLf & ",",
                              Text.Encoding.GetEncoding(932))
            host.Answer(Sub(f)
                            ' The expected 西 監督 shows that index 1 is the second team row, the one
                            ' with a manager, chosen after the first had none.
                            Find(Of ComboBox)(f, "cboFirstTeam").SelectedIndex = 1
                            manager = Find(Of TextBox)(f, "txtFirstManager").Text
                            ' Cancel goes through Later; a question it raises has no queued
                            ' answer, so the host presses its first button.
                            Later(f, "btnCancel")
                        End Sub)
            host.Run("click 試合情報入力")
        End Using
        Assert.Equal("西 監督", manager)
    End Sub

    <Fact>
    Public Sub GameInfoRefusesACommaInATeamAndADoubleQuoteInAnyField()
        Using host As New AddinHost()
            ' A button whose click opens another dialog is clicked after the answer returns, so that dialog is answered too.
            host.Answer(Sub(f)
                            ' On OK this comma is refused with a warning box.
                            Find(Of Control)(f, "cboFirstTeam").Text = "A,B"
                            ' Answers are dequeued in order, one per opened dialog: this one takes
                            ' the first warning and the next the second; both are queued before
                            ' Later clicks OK, so they are in place when the warnings open.
                            host.Answer(Sub(m)
                                            Press(m)
                                            ' Once the first box is pressed the team is made valid
                                            ' and a double quote goes into the location, so the
                                            ' second OK fails on the other rule.
                                            Find(Of Control)(f, "cboFirstTeam").Text = "AB"
                                            Find(Of Control)(f, "cboLocation").Text = "市民""球場"
                                            Later(f, "btnOK")
                                        End Sub)
                            host.Answer(Sub(m)
                                            Press(m)
                                            ' Cancel after refused changes raises the close
                                            ' question; with no answer left, the host presses its
                                            ' first button.
                                            Later(f, "btnCancel")
                                        End Sub)
                            Later(f, "btnOK")
                        End Sub)
            host.Run("click 試合情報入力")

            ' Skip(1) drops the entry of the game information form itself; the two warnings and
            ' the close question follow in the order they opened.
            Assert.Equal({"無効な文字列: 「先攻チーム」にカンマ(,)が含まれています。" & vbCrLf & "カンマを含む文字列は設定できません。",
                          "無効な文字列: 「球場名」に二重引用符("")が含まれています。" & vbCrLf & "二重引用符を含む文字列は設定できません。",
                          "試合情報入力: 変更内容は適用されませんが、このまま閉じてもよろしいですか？"}, host.Dialogs.Skip(1))
            ' Neither OK got through, so both cells keep the empty text of a new document.
            Assert.Equal("", Cell(host, "先攻_1", "GameInfo/FirstTeam", "User.Row_1"))
            Assert.Equal("", Cell(host, "先攻_1", "GameInfo/Location", "User.Row_1"))
        End Using
    End Sub

    <Fact>
    Public Sub PlayBallWritesTheDateAndStartTimeOnlyOnYes()
        Using host As New AddinHost()
            Dim info = host.App.ActiveDocument.Pages("先攻_1").Shapes("GameInfo")
            ' formulas is a lambda, so each call reads the cells afresh; comparing formulas rather
            ' than results catches any write.
            Dim formulas = Function() info.Shapes("Kaisaibi").Cells("Prop.Row_1").Formula & " " & info.Shapes("StartTime").Cells("Prop.Row_1").Formula
            Dim before = formulas()
            ' Pressing the last button answers No, after which the formulas must be unchanged.
            host.Answer(Sub(m) Press(m, last:=True))
            host.Run("click プレイボール")
            Assert.Equal(before, formulas())

            ' clicked is taken before the second Run; with no answer queued the question gets its
            ' first button, Yes.
            Dim clicked = Now
            host.Run("click プレイボール")
            Assert.Equal(Date.Today, CDate(Cell(host, "先攻_1", "GameInfo/Kaisaibi", "Prop.Row_1")))
            ' The lower bound is clicked cut to the minute, so a start time stored without seconds
            ' still passes.
            Assert.InRange(CDate(Cell(host, "先攻_1", "GameInfo/StartTime", "Prop.Row_1")).TimeOfDay,
                           New TimeSpan(clicked.Hour, clicked.Minute, 0), Now.TimeOfDay)
            ' Each click lists the question and then the プレイボール！ message, the No click included,
            ' so two clicks give four entries.
            Assert.Equal({"Visco for Baseball: 「試合情報」に現在の時刻と日付を設定しますか？", "Visco for Baseball: プレイボール！",
                          "Visco for Baseball: 「試合情報」に現在の時刻と日付を設定しますか？", "Visco for Baseball: プレイボール！"},
                         host.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub SettingOkSavesTheFileThatTheNextStartReads()
        Dim shown As New List(Of String)
        ' The profile outlives both hosts, so the second start reads the file the first one saved.
        Using profile As New FreshProfile()
            Using host As New AddinHost()
                host.Answer(Sub(f)
                                Find(Of CheckBox)(f, "chkAutoAdvance").Checked = False
                                Find(Of TextBox)(f, "txtTouchOutMark").Text = "TO"
                                Find(Of NumericUpDown)(f, "nudInningNum").Value = 7
                                Find(Of RadioButton)(f, "rabK").Checked = True
                                Click(f, "btnOK")
                            End Sub)
                ' Leaving the inner Using quits this host before the file is checked.
                host.Run("click 設定")
            End Using
            Assert.Contains("<TouchOutMark>TO</TouchOutMark>", File.ReadAllText(Path.Combine(profile.AppData, "visco_setting.config")))

            Using host As New AddinHost()
                host.Answer(Sub(f)
                                shown.AddRange({Find(Of CheckBox)(f, "chkAutoAdvance").Checked.ToString(), Find(Of TextBox)(f, "txtTouchOutMark").Text,
                                                Find(Of NumericUpDown)(f, "nudInningNum").Value.ToString(), Find(Of RadioButton)(f, "rabK").Checked.ToString()})
                                ' f.Close rather than OK, so the second host writes nothing over
                                ' the file.
                                f.Close()
                            End Sub)
                host.Run("click 設定")
            End Using
        End Using
        Assert.Equal({"False", "TO", "7", "True"}, shown)
    End Sub

    ''' <summary>
    ''' Shared, because the prefix is a Shared method with no instance to hold the list.
    ''' </summary>
    Private Shared ReadOnly Started As New List(Of String)

    ''' <summary>
    ''' As a Harmony prefix, returning False skips the original Process.Start, and __result is what
    ''' Start hands its caller, here Nothing.
    ''' </summary>
    Private Shared Function RecordStart(fileName As String, ByRef __result As Process) As Boolean
        ' Against the install folder in the registry at that moment (other test runs on this machine rewrite it).
        Dim folder = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Solrivel\ViscoForBaseball").GetValue("Path")
        ' The folder is replaced by <Path> so the expected names do not depend on where the build
        ' was installed.
        Started.Add(fileName.Replace(CStr(folder), "<Path>"))
        __result = Nothing
        Return False
    End Function

    <Fact>
    Public Sub HelpAndScoringGuideOpenTheManualsOfTheInstallFolder()
        ' The desktop's program is not started: Process.Start(file) is recorded instead (test only).
        Dim harmony As New HarmonyLib.Harmony("visco.tests.processstart")
        ' Only the Start(String) overload is patched, the one that opens a file by name.
        harmony.Patch(GetType(Process).GetMethod("Start", {GetType(String)}),
                      prefix:=New HarmonyLib.HarmonyMethod(GetType(GameInfoTests), NameOf(RecordStart)))
        ' Started is shared, so entries of an earlier run in this process are cleared first.
        Started.Clear()
        Try
            Using host As New AddinHost()
                host.Run("click ヘルプ")
                host.Run("click スコア入力ガイド")
                Assert.Empty(host.Dialogs)
            End Using
        Finally
            ' UnpatchAll with this id removes only this test's patches, and in Finally, so a
            ' failed assert still leaves Process.Start unpatched.
            harmony.UnpatchAll("visco.tests.processstart")
        End Try
        Assert.Equal({"<Path>Visco for Baseball 操作マニュアル.pdf", "<Path>Visco for Baseball スコア入力ガイド.pdf"}, Started)
        ' The recorded names are turned back into full paths with the test's own InstallFolder to
        ' show the manuals exist there.
        Assert.All(Started, Sub(f) Assert.True(File.Exists(f.Replace("<Path>", AddinHost.InstallFolder & Path.DirectorySeparatorChar))))
    End Sub

    <Fact>
    Public Sub ShapeDataActionShowsTheShapeDataWindow()
        Using host As New AddinHost()
            Dim shapeData = host.App.ActiveWindow.Windows.ItemFromID(Microsoft.Office.Interop.Visio.VisWinTypes.visWinIDCustomProperty)
            Assert.False(shapeData.Visible)
            ' Runs the action named シェイプ データ on shape 1/1 of page 先攻_1.
            host.Run("action 先攻_1 1/1 シェイプ データ")
            Assert.True(shapeData.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DroppedCommentShowsTheDateAndTime()
        Using host As New AddinHost()
            Dim before = Now
            ' The dropped shape's name is the last word the host prints for the drop.
            Dim name = host.Run("drop Solrivel.ViscoBBAddin.修正・追記.vss コメント 先攻_1").Trim().Split(" "c).Last()
            Dim text = host.App.ActiveDocument.Pages("先攻_1").Shapes(name).Text
            ' The lower bound is one second early because the text may carry no fractions of a
            ' second.
            Assert.InRange(Date.Parse(text), before.AddSeconds(-1), Now)
            Assert.Empty(host.Dialogs)
        End Using
    End Sub
End Class
