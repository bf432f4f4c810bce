' Runs the action chosen from a score cell's context menu. MenuProc dispatches on the menu type
' given at construction: earned runs, RBI and player name edits have their own handlers, and every
' other type goes to InputPlay, which turns the input into play records and feeds them to
' PlayHelper.Operate. The RBI and name handlers rebuild the half inning by clearing its starting
' inning, replaying its records and then recomputing totals.
Imports Solrivel.Visco.Baseball

Class MasuMenuController
    Private _masu As Masu
    Private _menuType As MasuMenuType

    '====================================================
    '   Constructor
    '====================================================

    Sub New(targetMasu As Masu, id As MasuMenuType)
        _masu = targetMasu
        _menuType = id
    End Sub


    '====================================================
    '   Public methods
    '====================================================

    Sub MenuProc()
        Select Case _menuType
            Case MasuMenuType.EarnedRuns
                SwitchEarnedRun()

            Case MasuMenuType.NoDaten
                SwitchDaten()

            Case MasuMenuType.RivisionName
                EditChangedPlayerName()

            Case Else
                InputPlay()
        End Select
    End Sub


    '====================================================
    '   Input play
    '====================================================

    Private Sub InputPlay()
        Dim pc As PlayContext = PlayContextHelper.GetPlayContext(_masu.Inning)
        Dim masuID As Integer = _masu.ID

        ' 記録を作成
        Dim inputCntr As New InputController(pc)
        ' Only Advance, Out and the four member change types add records; for any other type the
        ' list stays empty and Operate still runs with it.
        Dim records As New List(Of PlayRecord)
        ' プレイ
        Select Case _menuType
            Case MasuMenuType.Advance
                records.AddIfNotNull(inputCntr.InputRunnerAdvance(masuID))
            Case MasuMenuType.Out
                records.AddIfNotNull(inputCntr.InputRunnerOut(masuID))

            Case MasuMenuType.PinchHitter, _
                 MasuMenuType.PinchRunner, _
                 MasuMenuType.ChangePitcher, _
                 MasuMenuType.ChangeFielder

                Dim viscoDoc As New ViscoDocument(_masu.Shape.Document)
                Dim setting As PlayerFormSetting = viscoDoc.GetPlayerFormSetting()
                Dim memberChange As PlayRecord = inputCntr.InputMemberChange(masuID, _menuType, setting, 0)
                ' The settings object passed to InputMemberChange is saved back to the document
                ' only when a member change record comes back.
                If memberChange IsNot Nothing Then
                    viscoDoc.SetPlayerFormSetting(setting)
                    records.Add(memberChange)
                End If
        End Select

        ' ボタン上から操作を実行（実行後は打者ボタン操作を行う）
        PlayHelper.Operate(_masu.Inning, records, pc, True, True)
    End Sub


    '====================================================
    '   自責点・非自責点を切替
    '====================================================

    Private Sub SwitchEarnedRun()
        Dim newScore As Integer
        Dim toEarnedRun As Boolean

        ' Toggles the score between 5 and 6: a 5 becomes 6 with toEarnedRun True, and any other
        ' value, 6 included, becomes 5 with False; the stored record is rewritten with the same
        ' flag.
        If _masu.Score = 5 Then
            newScore = 6
            toEarnedRun = True
        Else
            newScore = 5
            toEarnedRun = False
        End If

        _masu.Score = newScore
        _masu.Inning.RewriteRecord_EarnedRuns(_masu.ScoreRecordNo, toEarnedRun)
    End Sub

    ''' <summary>
    ''' 打点フラグを切り替えます。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SwitchDaten()
        ' The second argument is True when NoDaten is 0; a False result means the rewrite did not
        ' apply, so nothing is replayed.
        If _masu.Inning.RewriteRecord_NotRBIs(_masu.ScoreRecordNo, _masu.NoDaten = 0) Then
            ' 打点チェックの状態を切り替えたイニングのリプレイ
            Dim startInning As Inning = _masu.Inning.StartInning
            ' Records are read from the starting inning before Clear runs, then replayed into it,
            ' and totals use the replay variant.
            Dim records As List(Of PlayRecord) = PlayContextHelper.GetPlayRecords(startInning)
            startInning.Clear(False)
            PlayHelper.Operate(startInning, records)

            TotalHelper.TotalWhenReplay(_masu.Shape.Document)
        Else
            MessageBox.Show("この得点は、打点の切替に対応していません。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub EditChangedPlayerName()
        Dim targetInning As Inning = _masu.Inning

        ' こちらのフォームを作る、各プレイ記録からの選手の今の名前に修正する
        Dim param As New RevisionNameFormParam

        ' Rows in the dialog follow the order of the custom records and, within each, the order of
        ' its changing members.
        For Each customRecordStr As String In targetInning.GetCustomRecords
            Dim record As New PlayRecordMemberChange(customRecordStr)
            param.Players.AddRange(ChangingMember.ToPlayers(record.ChangingMembers))
        Next

        Using form As New RevisionNameForm(param)
            If form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim records As List(Of PlayRecord) = PlayContextHelper.GetPlayRecords(targetInning)
                Dim idx As Integer = 0
                ' The running index assumes the member change records walked here yield the same
                ' members in the same order as the custom records that filled the list; column 0
                ' holds the number and column 1 the name.
                For Each record As PlayRecord In records
                    If record.Type = PlayRecordType.MemberChange Then
                        Dim changeRecord As PlayRecordMemberChange = record
                        For Each member As ChangingMember In changeRecord.ChangingMembers
                            Dim item As ListViewItem = form.lsvPlayers.Items(idx)
                            member.Number = item.Text
                            member.Name = item.SubItems(1).Text
                            idx += 1
                        Next
                    End If
                Next

                ' The records changed in place above are replayed from the starting inning, then
                ' totals are recalculated.
                Dim newInning As Inning = targetInning.StartInning
                newInning.Clear(False)
                PlayHelper.Operate(newInning, records)

                TotalHelper.TotalNormal(_masu.Shape.Document)
            End If
        End Using
    End Sub

End Class
