''' <summary>
''' A dialog that edits one GameInfo. The constructor loads suggestion lists for the combo boxes
''' from a CSV file in the local app-data folder, then copies the given GameInfo into the controls.
''' GetDataFromForm builds a fresh GameInfo from the controls. The closing handler compares that
''' with the initial object: if they differ, an OK close is validated and any other close asks for
''' confirmation. Start and end times use hour and minute spinners whose minute edges roll into the
''' hour, every spinner change recomputes the shown duration, and choosing a listed team fills its
''' manager from a list loaded alongside the teams.
''' </summary>
Friend Class GameInfoForm

    '初期化時に設定されたGameInfoオブジェクト（設定がキャンセルされた時のため）
    Private _initialGameInfo As GameInfo

    Public Sub New(ByVal gameInfo As GameInfo)
        Try
            ' この呼び出しは、Windows フォーム デザイナで必要です。
            InitializeComponent()

            ' The kept GameInfo is the baseline the closing handler compares against. Lists are
            ' loaded before SetDataToForm so values are typed into combo boxes that already hold
            ' their items.
            _initialGameInfo = gameInfo

            'バージョン別のコントロールの有効化制御
            Select Case g_DocVersion
                ' Below this version, the two label boxes keep the Enabled state set in the
                ' designer.
                Case Is >= "2.0.1"
                    txtTaikaiLabel.Enabled = True
                    txtKaisenLabel.Enabled = True
                Case Else
            End Select

            '入力補完用のcombobox要素を読み込む
            ReadGameInfoFile()

            'フォームに初期値を設定する
            SetDataToForm(_initialGameInfo)

        Catch ex As Exception
            ' Errors are only shown and not rethrown, so the form still opens with whatever was
            ' set before the failure.
            AppTools.ShowErrorMessage(ex)

        End Try
    End Sub


    ''' <summary>
    ''' フォームに情報をセット
    ''' </summary>
    ''' <param name="gameInfo"></param>
    ''' <remarks></remarks>
    Private Sub SetDataToForm(ByVal gameInfo As GameInfo)
        With gameInfo
            rabOurTeam1.Checked = .OurTeamIsFirst
            ' Both radio buttons are set explicitly so the pair always matches OurTeamIsFirst.
            rabOurTeam2.Checked = Not .OurTeamIsFirst
            cboFirstTeam.Text = .FirstTeam
            ' The manager is assigned after the team. If typing the team text selects a list item
            ' and fires the team handler, the stored manager still wins.
            txtFirstManager.Text = .FirstManager
            cboLastTeam.Text = .LastTeam
            txtLastManager.Text = .LastManager
            cboTaikai.Text = .Taikai
            txtTaikaiLabel.Text = .TaikaiLabel
            cboKaisen.Text = .Kaisen
            txtKaisenLabel.Text = .KaisenLabel
            dtpKaisaibi.Value = .Kaisaibi
            ' When a spinner value changes, nud_ValueChanged fires and refills the duration boxes,
            ' so they need no separate setup here.
            nudStartHour.Value = .StartTime.Hours
            nudStartMinute.Value = .StartTime.Minutes
            nudEndHour.Value = .EndTime.Hours
            nudEndMinute.Value = .EndTime.Minutes
            cboLocation.Text = .Location
            cboState.Text = .State
            cboWeather.Text = .Weather
            cboWind.Text = .Wind
            txtAudience.Text = .Audience
            cboHomeUmpire.Text = .HomeUmpire
            cboBaseUmpire1.Text = .BaseUmpire1
            cboBaseUmpire2.Text = .BaseUmpire2
            cboBaseUmpire3.Text = .BaseUmpire3
            cboLeftUmpire.Text = .LeftUmpire
            cboRightUmpire.Text = .RightUmpire
            cboBroadCast.Text = .BroadCast
            cboScorer.Text = .Scorer
        End With
    End Sub


    ''' <summary>
    ''' フォームから情報を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataFromForm() As GameInfo

        ' Each call returns a new object, so the closing handler compares two separate snapshots.
        Dim gi As New GameInfo
        With gi
            ' Only the first radio button is read; the second is taken as its opposite.
            .OurTeamIsFirst = rabOurTeam1.Checked
            .FirstTeam = cboFirstTeam.Text
            .FirstManager = txtFirstManager.Text
            .LastTeam = cboLastTeam.Text
            .LastManager = txtLastManager.Text
            .Taikai = cboTaikai.Text
            .TaikaiLabel = txtTaikaiLabel.Text
            .Kaisen = cboKaisen.Text
            .KaisenLabel = txtKaisenLabel.Text
            .Kaisaibi = dtpKaisaibi.Value
            ' The spinners hold Decimal values, converted to Int32 here; seconds are always 0.
            .StartTime = New TimeSpan(Convert.ToInt32(nudStartHour.Value), Convert.ToInt32(nudStartMinute.Value), 0)
            .EndTime = New TimeSpan(Convert.ToInt32(nudEndHour.Value), Convert.ToInt32(nudEndMinute.Value), 0)
            .Location = cboLocation.Text
            .State = cboState.Text
            .Weather = cboWeather.Text
            .Wind = cboWind.Text
            .Audience = txtAudience.Text
            .HomeUmpire = cboHomeUmpire.Text
            .BaseUmpire1 = cboBaseUmpire1.Text
            .BaseUmpire2 = cboBaseUmpire2.Text
            .BaseUmpire3 = cboBaseUmpire3.Text
            .LeftUmpire = cboLeftUmpire.Text
            .RightUmpire = cboRightUmpire.Text
            .BroadCast = cboBroadCast.Text
            .Scorer = cboScorer.Text
        End With

        Return gi
    End Function

    Private Sub GameInfoForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Validation and the prompt run only when GameInfo.Equals reports a difference; an
        ' unchanged form closes whatever DialogResult is set.
        Try
            '現在のフォームの値を別のGameInfoオブジェクトとして取得
            Dim currentGameInfo As GameInfo = GetDataFromForm()

            '起動時の値と比較する
            If Not currentGameInfo.Equals(_initialGameInfo) Then
                '比較して値が異なっている場合、終端処理をする
                Select Case DialogResult
                    Case Windows.Forms.DialogResult.OK
                        '入力値をチェックしてエラーならフォームを閉じない
                        'OKボタン以外で閉じた場合はアラートを表示せずに閉じる
                        If checkInput() Then
                            ' A failed check sets e.Cancel, keeping the dialog open so the user
                            ' can correct the input.
                            e.Cancel = False
                        Else
                            e.Cancel = True
                        End If

                    ' Any non-OK close with changed values reaches this prompt.
                    Case Else
                        Dim result As DialogResult =
                            MessageBox.Show("変更内容は適用されませんが、このまま閉じてもよろしいですか？",
                                            "試合情報入力",
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question)

                        ' Answering No keeps the form open. Yes leaves e.Cancel untouched, so the
                        ' close goes ahead and the edits are not returned.
                        If result = Windows.Forms.DialogResult.No Then
                            e.Cancel = True
                        End If
                End Select

            End If

        Catch ex As Exception
            ' If comparison or validation throws, the error is shown and e.Cancel keeps its
            ' current value.
            AppTools.ShowErrorMessage(ex)

        End Try
    End Sub

    ''' <summary>
    ''' NumericUpDownの制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub nud_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles nudStartHour.ValueChanged, nudStartMinute.ValueChanged,
        nudEndHour.ValueChanged, nudEndMinute.ValueChanged
        ' The hour spinners fall to Case Else, so they skip the roll-over and only refresh the
        ' duration.
        Try
            Dim targetHour As NumericUpDown = Nothing
            Dim targetMinute As NumericUpDown = Nothing

            '時間コントロールの決定
            Select Case CType(sender, NumericUpDown).Name

                Case "nudStartMinute"
                    targetHour = nudStartHour
                    targetMinute = nudStartMinute

                Case "nudEndMinute"
                    targetHour = nudEndHour
                    targetMinute = nudEndMinute

                Case Else

            End Select

            If Not IsNothing(targetHour) Then
                '0分の状態から減らそうとしたら[-1]ー＞[59]になるので、時間も一つ戻す
                If targetMinute.Value = -1 Then
                    If targetHour.Value > 0 Then
                        ' Setting the hour and minute here re-enters this handler through
                        ' ValueChanged. The nested calls see an in-range minute or an hour sender,
                        ' so they only refresh the duration.
                        targetHour.Value -= 1
                        targetMinute.Value = 59
                    Else
                        ' At hour 0 the minute is clamped back to 0 instead of going below
                        ' midnight.
                        targetMinute.Value = 0
                    End If
                End If

                '59分の状態から増やそうとしたら[60]ー＞[0]になるので、時間も一つあげる
                If targetMinute.Value = 60 Then
                    ' Example: 10:59 stepped up gives minute 60, which becomes 11:00. At 23:59 the
                    ' minute is pushed back to 59.
                    If targetHour.Value < 23 Then
                        targetHour.Value += 1
                        targetMinute.Value = 0
                    Else
                        targetMinute.Value = 59
                    End If
                End If
            End If

            '所要時間を取得
            RefreshRequireTime()

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)

        End Try
    End Sub

    ''' <summary>
    ''' チームと監督の連動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboTeam_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboFirstTeam.SelectedIndexChanged, cboLastTeam.SelectedIndexChanged

        Try
            ' cboManager holds one entry per team, at the same index as in both team lists (see
            ' ReadGameInfoFile).
            Dim targetCbo As ComboBox = CType(sender, ComboBox)

            '監督コンボボックス存在するのか？
            If targetCbo.SelectedIndex <= cboManager.Items.Count - 1 Then
                cboManager.SelectedIndex = targetCbo.SelectedIndex
                ' Any sender other than the first-team box is treated as the last team.
                If targetCbo.Name.Equals("cboFirstTeam") Then
                    txtFirstManager.Text = CStr(cboManager.SelectedItem)
                Else
                    txtLastManager.Text = CStr(cboManager.SelectedItem)
                End If
            End If

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)

        End Try
    End Sub

    Private Function checkInput() As Boolean

        '半角カンマのチェック
        If Not AppTools.CheckInput_ContainsInvalidChar(cboFirstTeam, "先攻チーム", AppTools.InvalidChars.Comma) Then
            Return False
        End If
        If Not AppTools.CheckInput_ContainsInvalidChar(cboLastTeam, "後攻チーム", AppTools.InvalidChars.Comma) Then
            Return False
        End If

        'チェック対象のコントロールおよび表示名をリスト化
        Dim targetControls As New Dictionary(Of Control, String)
        'チーム名
        targetControls.Add(cboFirstTeam, "先攻チーム")
        ' The dictionary is keyed by control, so each control can be added only once; a second Add
        ' of the same control would throw. Display names may repeat, as with the two 大会 entries.
        targetControls.Add(txtFirstManager, "先攻監督")
        targetControls.Add(cboLastTeam, "後攻チーム")
        targetControls.Add(txtLastManager, "後攻監督")

        '大会名
        targetControls.Add(cboTaikai, "大会")
        targetControls.Add(txtTaikaiLabel, "大会")
        targetControls.Add(cboKaisen, "回戦")
        targetControls.Add(txtKaisenLabel, "回戦")

        '球場情報
        targetControls.Add(cboLocation, "球場名")
        targetControls.Add(cboState, "球場状態")
        targetControls.Add(cboWeather, "天候")
        targetControls.Add(cboWind, "風向")
        targetControls.Add(txtAudience, "観衆")

        '審判
        targetControls.Add(cboHomeUmpire, "主審")
        targetControls.Add(cboBaseUmpire1, "塁審①")
        targetControls.Add(cboBaseUmpire2, "塁審②")
        targetControls.Add(cboBaseUmpire3, "塁審③")
        targetControls.Add(cboLeftUmpire, "線塁左")
        targetControls.Add(cboRightUmpire, "線塁右")
        targetControls.Add(cboBroadCast, "放送者")
        targetControls.Add(cboScorer, "記録者")

        '全ての入力欄に対して、二重引用符があればチェックNG
        For Each key As Control In targetControls.Keys
            ' The first failing control stops the loop with False.
            If Not AppTools.CheckInput_ContainsInvalidChar(key, targetControls(key), AppTools.InvalidChars.DoubleQuotation) Then
                Return False
            End If
        Next

        ' The numeric check on the audience runs last, so an audience value with a quote fails the
        ' quote check first.
        If Not AppTools.CheckInput_NotNumber(txtAudience, "観衆") Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' 所要時間を再取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshRequireTime()
        Try
            Dim startTime As New TimeSpan(Convert.ToInt32(nudStartHour.Value),
                                          Convert.ToInt32(nudStartMinute.Value),
                                          0)
            Dim endTime As New TimeSpan(Convert.ToInt32(nudEndHour.Value),
                                         Convert.ToInt32(nudEndMinute.Value),
                                         0)
            ' Hours and minutes are subtracted separately and TimeSpan normalizes the result.
            ' Example: 9:50 to 11:10 gives TimeSpan(2, -40, 0), which is 1:20. If the end is
            ' before the start, the parts go negative: 10:00 to 9:30 shows 0 and -30.
            Dim requireTime As New TimeSpan(endTime.Hours - startTime.Hours,
                                            endTime.Minutes - startTime.Minutes,
                                            0)
            txtRequireHour.Text = requireTime.Hours.ToString
            txtRequireMinute.Text = requireTime.Minutes.ToString

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 試合情報ファイルの読み込み
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadGameInfoFile() As Boolean
        ' The reader is declared outside Try so Finally can close it on every exit, including the
        ' early Returns.
        Dim reader As System.IO.StreamReader = Nothing
        Try
            'ファイルの有無を確認
            Dim filePath As String = System.IO.Path.Combine(AppTools.GetLocalAppDataFolder(), "visco_Info.csv")

            '存在しなければシステムフォルダから複製して読み込み
            If Not System.IO.File.Exists(filePath) Then
                ' The file name is appended by plain concatenation, so the system folder path must
                ' already end with a separator.
                Dim pathOfDefaultFile As String = AppTools.GetSystemFolderPath() & "visco_Info.csv"
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(filePath))
                ' Copying only when the file is missing means later edits to the local copy
                ' persist and the default is used once.
                System.IO.File.Copy(pathOfDefaultFile, filePath)
            End If

            '読み込み
            reader = New System.IO.StreamReader(filePath, System.Text.Encoding.GetEncoding(932))

            Dim lineCounter As Integer = 0 'このプロシージャで読みだした行数のカウンタ

            'ファイル先頭行がカテゴリ名かどうか
            Dim line As String = reader.ReadLine
            ' An empty file makes ReadLine return Nothing, so Split throws and the Catch returns
            ' False.
            Dim buffer() As String = line.Split(","c)
            If buffer.Length = 0 Then
                Return False
            End If
            ' The file is only accepted if its first line starts with this header. Each section is
            ' a header line followed by item rows, and a row whose first column is empty ends the
            ' section.
            If buffer(0).Equals("[大会名]") Then
                With reader
                    Do While .Peek > -1

                        '一つのカテゴリに属する各コンボボックス行数-1を読み込む
                        Dim tgtComboboxes As New List(Of ComboBox)
                        ' An unknown header selects no target, so the line after it is read as the
                        ' next header; lines are skipped this way until a known header appears.
                        Select Case buffer(0)
                            Case "[大会名]"
                                tgtComboboxes.Add(Me.cboTaikai)

                            Case "[回戦]"
                                tgtComboboxes.Add(Me.cboKaisen)

                            Case "[球場]"
                                tgtComboboxes.Add(Me.cboLocation)

                            Case "[審判]"
                                tgtComboboxes.Add(Me.cboHomeUmpire)
                                tgtComboboxes.Add(Me.cboBaseUmpire1)
                                tgtComboboxes.Add(Me.cboBaseUmpire2)
                                tgtComboboxes.Add(Me.cboBaseUmpire3)
                                tgtComboboxes.Add(Me.cboLeftUmpire)
                                tgtComboboxes.Add(Me.cboRightUmpire)

                            Case "[放送者]"
                                tgtComboboxes.Add(Me.cboBroadCast)

                            Case "[記録者]"
                                tgtComboboxes.Add(Me.cboScorer)

                            Case "[チーム名/監督名]"
                                'チームコンボボックスとマネージャコンボボックス
                                '取得した行は飛ばす
                                Do While .Peek > -1
                                    line = .ReadLine
                                    buffer = line.Split(","c)

                                    If buffer.Length = 0 Then Exit Do

                                    ' A section without an empty-first-column line at its end
                                    ' would take the next header line as a team.
                                    If buffer(0).Length = 0 Then
                                        '[チーム名]が空文字になっている場合は行の終端と判定
                                        Exit Do
                                    Else
                                        Me.cboFirstTeam.Items.Add(buffer(0))
                                        Me.cboLastTeam.Items.Add(buffer(0))
                                        ' A row without a second column adds an empty manager, which
                                        ' keeps the index pairing for every team after it.
                                        If buffer.Length > 1 Then
                                            ' Only the second column is used; any further columns
                                            ' are ignored.
                                            Me.cboManager.Items.Add(buffer(1))
                                        Else
                                            Me.cboManager.Items.Add(String.Empty)
                                        End If
                                    End If
                                Loop

                            Case Else 'ありえない

                        End Select

                        ' Example: "[回戦]", "1回戦", "2回戦", then a blank line adds two items to
                        ' cboKaisen and stops. The line after the blank becomes the next header.
                        If tgtComboboxes.Count > 0 Then
                            '取得した行は飛ばす
                            Do While .Peek > -1
                                line = .ReadLine
                                buffer = line.Split(","c)

                                If buffer.Length = 0 Then Exit Do

                                If buffer(0).Length = 0 Then
                                    '先頭項目が空文字になっている場合は行の終端と判定
                                    Exit Do
                                Else
                                    For Each tgtCombobox As ComboBox In tgtComboboxes
                                        ' For the umpire header, the same name goes into all six
                                        ' umpire boxes.
                                        tgtCombobox.Items.Add(buffer(0))
                                    Next
                                End If
                            Loop
                        End If

                        'カテゴリ行を飛ばす
                        If .Peek > -1 Then
                            line = .ReadLine
                            buffer = line.Split(","c)
                        End If

                    Loop
                End With

            Else

                Return False
            End If

        Catch ex As Exception
            ' Any read or copy failure yields False. Items added before the failure stay in the
            ' lists.
            Return False

        Finally
            If Not IsNothing(reader) Then
                reader.Close()
            End If

        End Try

        Return True
    End Function

End Class
