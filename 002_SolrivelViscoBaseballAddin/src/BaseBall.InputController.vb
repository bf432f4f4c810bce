' Turns the user's menu choices on a scoring cell into PlayRecord lists, reading the PlayContext
' given at construction. Each batter entry point first calls BatterIsPlayable, then either builds
' a record directly or shows a modal form, and stamps the batting order onto what comes back. For
' batted balls, InputBatterKakeen passes the record to AfterKakeen. AfterKakeen plays it on a
' clone of the context, then either writes fixed home-run advances or asks the AutoAdvance form
' how far each runner moved. Runner and member-change entry points skip the playability check and
' apply their own rules.
Option Strict On

Imports Solrivel.Visco.Baseball

Friend Class InputController
    ''' <summary>
    ''' The context for the cell being edited. It is set once in the constructor and only read in
    ''' this class; AfterKakeen plays records on a clone rather than on it.
    ''' </summary>
    Private _context As PlayContext

    Public Sub New(context As PlayContext)
        _context = context
    End Sub

    ''' <summary>
    ''' 現在入力可能な状況かを判定する
    ''' </summary>
    ''' <returns>入力可能な場合、return=true</returns>
    Private Function BatterIsPlayable() As Boolean
        ' A finished inning is checked first, so the user sees that message even when a base also
        ' holds several runners.
        If _context.IsEnd Then
            Dim msg As String = "このイニングは終了しています。" & vbCrLf & "現在このマスには入力できません。"
            Dim title As String = "Visco for Baseball"
            Dim btn As MessageBoxButtons = MessageBoxButtons.OK
            Dim icn As MessageBoxIcon = MessageBoxIcon.Information
            MessageBox.Show(msg, title, btn, icn)
            Return False
        End If

        ' Input stays blocked while any base has more than one runner, until the user decides
        ' those runners' fate.
        If _context.Run.HasRepeatRunner Then
            Dim msg As String = "複数の走者がいる塁があります。" & vbCrLf & "先に走者の処遇を決めてください。"
            Dim title As String = "Visco for Baseball"
            Dim btn As MessageBoxButtons = MessageBoxButtons.OK
            Dim icn As MessageBoxIcon = MessageBoxIcon.Information
            MessageBox.Show(msg, title, btn, icn)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' 打者（ボールカウント後）のプレイ記録入力処理
    ''' </summary>
    ''' <param name="ballID"></param>
    ''' <param name="replacePlayRecors"></param>
    ''' <returns></returns>
    Public Function InputBatter(ballID As ViscoStencil.BallIDs, Optional replacePlayRecors As List(Of PlayRecord) = Nothing) As List(Of PlayRecord)
        ' Starts empty and is returned as is for any ballID not listed below, so callers get an
        ' empty list rather than Nothing.
        Dim result As New List(Of PlayRecord)

        Select Case ballID
            Case ViscoStencil.BallIDs.StrikeLooking, ViscoStencil.BallIDs.StrikeSwing, ViscoStencil.BallIDs.Foul, ViscoStencil.BallIDs.Ball, ViscoStencil.BallIDs.BallIntentional
                ' InputBatterBallCount returns Nothing when input is blocked, and that value is
                ' passed to AddIfNotNull.
                result.AddIfNotNull(InputBatterBallCount(ballID))

            Case ViscoStencil.BallIDs.BuntSwing, ViscoStencil.BallIDs.BuntFoul
                result.AddIfNotNull(InputBatterBallCount(ballID))

            Case ViscoStencil.BallIDs.DeadBall, ViscoStencil.BallIDs.Balk, ViscoStencil.BallIDs.Interfere, ViscoStencil.BallIDs.FoulAttack, ViscoStencil.BallIDs.MissOrder
                result.AddIfNotNull(InputBatterBallCount(ballID))

            Case ViscoStencil.BallIDs.Runaway
                result.AddIfNotNull(InputBatterRunaway())

            Case ViscoStencil.BallIDs.SODoublePlay
                ' InputBatterSODoublePlay returns Nothing when input is blocked but an empty list
                ' when its own rules fail, so both cases are handled before AddRange.
                Dim soDoublePlayRecords As List(Of PlayRecord) = InputBatterSODoublePlay()
                If soDoublePlayRecords IsNot Nothing Then
                    result.AddRange(soDoublePlayRecords)
                End If

            Case ViscoStencil.BallIDs.DefInterfere
                result.AddIfNotNull(InputBatterDefInterfere())

            Case ViscoStencil.BallIDs.Kakeen
                ' Only this case passes replacePlayRecors on, so only here can existing advance
                ' records be offered for reuse. Home run and infield fly open the same form with a
                ' different default selection.
                result.AddRange(InputBatterKakeen(KakeenForm.DefaultSelectType.Kakeen, replacePlayRecors))

            Case ViscoStencil.BallIDs.HomeRun
                result.AddRange(InputBatterKakeen(KakeenForm.DefaultSelectType.HomeRun))

            Case ViscoStencil.BallIDs.InfieldFly
                result.AddRange(InputBatterKakeen(KakeenForm.DefaultSelectType.InfieldFly))

        End Select

        Return result
    End Function

    ''' <summary>
    ''' 入力（打者、ボールカウント後）
    ''' </summary>
    ''' <param name="ballID"></param>
    ''' <returns></returns>
    Public Function InputBatterBallCount(ballID As ViscoStencil.BallIDs) As PlayRecord
        If BatterIsPlayable() = False Then
            Return Nothing
        End If

        ' The record comes from the stencil table for this ballID, and the current batter's order
        ' is written onto it.
        Dim record = ViscoStencil.BallIdToRecord(ballID)
        record.BattingOrder = _context.BattingOrder
        Return record
    End Function

    ''' <summary>
    ''' 入力（打者、振り逃げ）
    ''' </summary>
    ''' <returns></returns>
    Public Function InputBatterRunaway() As PlayRecord
        If BatterIsPlayable() = False Then
            Return Nothing
        End If

        '2ストライクの時だけ動作
        If _context.Strike < 2 Then
            Dim msg As String = "振り逃げは、2ストライク時のみ入力できます。"
            Dim title As String = "Visco for Baseball"
            Dim btn As MessageBoxButtons = MessageBoxButtons.OK
            Dim icn As MessageBoxIcon = MessageBoxIcon.Information
            MessageBox.Show(msg, title, btn, icn)
            Return Nothing
        End If

        'Runaway入力画面表示
        Using frm As New RunawayForm
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim record As PlayRecordRunaway = frm.PlayRecord
                ' The form supplies the record, and the batter's order is overwritten from the
                ' context rather than taken from the form.
                record.BattingOrder = _context.BattingOrder
                Return record
            End If
        End Using

        Return Nothing
    End Function

    ''' <summary>
    ''' 入力（打者、三振ゲッツー）
    ''' </summary>
    ''' <returns></returns>
    Public Function InputBatterSODoublePlay() As List(Of PlayRecord)
        If BatterIsPlayable() = False Then
            Return Nothing
        End If
        ' This list is returned empty if the rule check fails or the form is cancelled. Nothing is
        ' returned only when BatterIsPlayable fails.
        Dim result As New List(Of PlayRecord)

        '三振ゲッツーの入力条件を満たしていなければ、何も行わない
        If Not (_context.Strike = 2 And _context.Out <= 1 And _context.Run.ExistsRunner) Then
            Dim msg As String = "三振ゲッツーは、以下の条件を全て満たしている場合のみ入力できます。" & vbCrLf &
                                "・走者が存在している" & vbCrLf &
                                "・アウトの数が1以下である" & vbCrLf &
                                "・ストライクの数が2である"
            Dim title As String = "Visco for Baseball"
            Dim btn As MessageBoxButtons = MessageBoxButtons.OK
            Dim icn As MessageBoxIcon = MessageBoxIcon.Information
            MessageBox.Show(msg, title, btn, icn)
            Return result
        End If

        Dim param As New SODoublePlayFormParam
        param.BattingOrder = _context.BattingOrder
        param.RunContext = _context.Run

        'SODoublePlay入力画面表示
        Using frm As New SODoublePlayForm(param)
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' On OK the form's own list is returned directly; the batter's order is not
                ' stamped here, because the form received it through param.
                Return frm.PlayRecords
            End If
        End Using

        Return result
    End Function

    ''' <summary>
    ''' 入力（打者、守備妨害）
    ''' </summary>
    ''' <returns></returns>
    Public Function InputBatterDefInterfere() As PlayRecord
        If BatterIsPlayable() = False Then
            Return Nothing
        End If

        '攻撃側妨害入力画面表示
        Using frm As New DefInterfereForm()
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim record As New PlayRecordDefInterfere
                record.BattingOrder = _context.BattingOrder
                ' The fielder position chosen on the form is cast to FieldPlayer with CType.
                record.FieldPlayer = CType(frm.FielderPos, FieldPlayer)
                Return record
            End If
        End Using

        Return Nothing
    End Function

    ''' <summary>
    ''' 入力（打者、打球）
    ''' </summary>
    ''' <returns></returns>
    Public Function InputBatterKakeen(defaultSelectType As KakeenForm.DefaultSelectType, Optional replacePlayRecors As List(Of PlayRecord) = Nothing) As List(Of PlayRecord)

        Dim result As New List(Of PlayRecord)
        ' Unlike the other batter methods, this returns an empty list rather than Nothing, so
        ' InputBatter can pass the result straight to AddRange.
        If BatterIsPlayable() = False Then
            Return result
        End If

        'Kakeen入力画面表示
        Using frm As New KakeenForm(defaultSelectType, _context.Run)
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim record As PlayRecordKakeen2 = frm.KakeenData2
                record.BattingOrder = _context.BattingOrder
                ' A single foul chosen on the form is stored as an ordinary Foul ball-count
                ' record. The function returns early, so no advance input follows.
                If record.Result = KakeenResult.Foul Then
                    'ファール１つの場合は、ファール打球結果ではなく、BallIDs.Foulとして取り扱う。
                    Dim ballCountRecord = ViscoStencil.BallIdToRecord(ViscoStencil.BallIDs.Foul)
                    ballCountRecord.BattingOrder = _context.BattingOrder
                    result.Add(ballCountRecord)
                    Return result
                End If
                result.Add(record)

                '進塁を入力する。
                result.AddRange(AfterKakeen(record, replacePlayRecors))

                Return result
            End If
        End Using

        Return result
    End Function

    ''' <summary>
    ''' 入力（走者、進塁）
    ''' </summary>
    ''' <returns></returns>
    Public Function InputRunnerAdvance(order As Integer) As PlayRecord
        Dim param As New AdvanceFormParam
        ' The form receives the base this order is on, the order one before the current play as
        ' its default, and whether this is the first play.
        param.NumOfBase = _context.Run.GetNumOfBase(order)
        param.DefaultBattingOrder = _context.GetPreviousOrder(1)
        param.IsFirstPlay = _context.IsFirstPlay

        'Advance入力画面表示
        Using frm As New AdvanceForm(param)
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim record As PlayRecordAdvance = frm.PlayRecord
                ' The order passed in identifies the runner, so it is used instead of
                ' _context.BattingOrder.
                record.BattingOrder = order
                Return record
            End If
        End Using

        Return Nothing
    End Function

    ''' <summary>
    ''' 入力（走者、アウト）
    ''' </summary>
    ''' <returns></returns>
    Public Function InputRunnerOut(order As Integer) As PlayRecord
        'Out入力画面表示
        Using frm As New OutForm(_context.IsFirstPlay)
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim record As PlayRecordOut = frm.PlayRecord
                record.BattingOrder = order
                Return record
            End If
        End Using

        Return Nothing
    End Function

    ''' <summary>
    ''' 入力（選手交代）
    ''' </summary>
    ''' <param name="order"></param>
    ''' <returns></returns>
    Public Function InputMemberChange(order As Integer, menuType As MasuMenuType, setting As PlayerFormSetting, Optional selectOrder As Integer = 0) As PlayRecord

        '試合開始時のスタメン入力が行われていない場合、選手交代にスタメン入力を要求する
        If _context.PlayerListSets.HasStartingMember = False Then
            Dim msg As String = "先にスタメン入力を行ってください。"
            Dim title As String = "選手交代"
            Dim btn As MessageBoxButtons = MessageBoxButtons.OK
            Dim icn As MessageBoxIcon = MessageBoxIcon.Information
            MessageBox.Show(msg, title, btn, icn)
            Return Nothing
        End If

        Dim param As New PlayerFormParam
        ' Each menu type maps to a change mode. A pitcher change also requires a real, non-dummy
        ' pitcher on the field at this play. Any other menu type only triggers Debug.Assert, so in
        ' a release build the parameter keeps its default mode.
        Select Case menuType
            Case MasuMenuType.PinchHitter
                param.Mode = MemberChangeMode.PinchHitter
            Case MasuMenuType.PinchRunner
                param.Mode = MemberChangeMode.PinchRunner
            Case MasuMenuType.ChangePitcher
                param.Mode = MemberChangeMode.ChangePitcher
                Dim pitcher As Player = _context.FieldingPlayers.GetPitcher
                If pitcher Is Nothing OrElse pitcher.IsDummy Then
                    Dim msg As String = "選手交代の矛盾により、このプレイ時点では投手が存在しない状態となっています。" & vbLf &
                                        "先に、このプレイ以前で発生している選手交代の矛盾を修正してください。"
                    Dim title As String = "選手交代"
                    Dim btn As MessageBoxButtons = MessageBoxButtons.OK
                    Dim icn As MessageBoxIcon = MessageBoxIcon.Information
                    MessageBox.Show(msg, title, btn, icn)
                    Return Nothing
                End If
            Case MasuMenuType.ChangeFielder
                param.Mode = MemberChangeMode.ChangeFielder
            Case Else
                Debug.Assert(False)
        End Select
        param.BattingOrder = order
        param.IsTop = _context.HalfInning.IsTop
        param.DefaultSelectOrder = selectOrder
        param.PlayerLists = _context.PlayerLists
        param.Setting = setting

        'Player入力画面表示
        Using frm As New PlayerForm(param)
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim record As PlayRecordMemberChange = frm.MemberChangeData
                ' An OK with zero changes counts as no input, so Nothing is returned.
                If record.NumberOfChange > 0 Then
                    record.BattingOrder = order
                    Return record
                End If
            End If
        End Using

        Return Nothing
    End Function

    ''' <summary>
    ''' 打球入力後、進塁入力に関する処理を行う
    ''' </summary>
    ''' <param name="record"></param>
    Private Function AfterKakeen(record As PlayRecordKakeen2, Optional replacePlayRecors As List(Of PlayRecord) = Nothing) As List(Of PlayRecord)
        '打球を記録して、状態を進める。
        Dim newState As PlayContext = _context.Clone
        Dim pc As New PlayController(newState)
        pc.Play(record)


        ' Only Honruida_ExtraAdv takes the fixed home-run path; a plain Honruida goes through
        ' auto-advance with getAdvNum returning 4.
        If record.Result = KakeenResult.Honruida_ExtraAdv Then
            '本塁打の場合は、本塁打後の入力を行う。
            Return AfterKakeen_Homerun(newState, record)
        Else
            Return AfterKakeen_AutoAdvance(newState, record, replacePlayRecors)
        End If
    End Function

    ''' <summary>
    ''' 打球後入力（通常打球・自動進塁）
    ''' </summary>
    ''' <param name="context"></param>
    ''' <param name="record"></param>
    ''' <param name="replacePlayRecors">この入力時点で予め入力されているプレイ記録。置換対象。</param>
    Private Function AfterKakeen_AutoAdvance(context As PlayContext, record As PlayRecordKakeen2, Optional replacePlayRecors As List(Of PlayRecord) = Nothing) As List(Of PlayRecord)
        Dim result As New List(Of PlayRecord)

        '自動進塁設定ではない場合は、後の処理を行わない
        If Globals2.g_Settings.AutoAdvance = False Then
            Return result
        End If

        '進塁前の塁状況が必要なので打球前の状態を用いる
        Dim prevRunState As RunContext = context.Run.Clone
        '最新の塁上ランナーをプレイヤー記録に含めるため、アウトにしておいた上で自動進塁を入力する
        prevRunState.SetNumOfBase(record.BattingOrder, 0)

        '自動進塁でどれだけ進めるべきか
        Dim adv As Integer = getAdvNum(record.Result)

        '打球後にイベント入力が必要であるか判定のため、イベントの状況が必要なので新しい状態を利用する
        If prevRunState.ExistsRunner And context.Out < 3 And adv >= 0 Then
            '自動進塁はフォースプレイの場合、送球されたベースを通過した場合。
            '長打の場合でのフォース状態では通常送球が発生しないため、進塁を入力する必要があることも多い。
            Dim confirm As Boolean = True
            ' The re-input question is asked only when an earlier batted-ball record that is not
            ' an extra-advance home run is being replaced.
            If IsKakeenWithoutHomerun(replacePlayRecors) Then
                Dim question As DialogResult = MessageBox.Show("走者の進塁を再入力しますか？", "進塁の再入力", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If question = DialogResult.No Then
                    confirm = False
                End If
            End If

            If confirm Then
                Dim param As New AutoAdvanceFormParam
                param.AdvNum = adv
                param.RunContext = prevRunState
                'AutoAdvance入力画面表示
                Using frm As New AutoAdvanceForm(param)
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        '3塁ランナーから順に判定
                        For i As Integer = 2 To 0 Step -1
                            If frm.AdvNumOfRunners(i) <= 0 Then
                                'この走者は進塁しない
                                Continue For
                            End If
                            Dim advrec As New PlayRecordAdvance
                            ' .Value assumes the form gives a positive advance only to a base that
                            ' holds a runner.
                            advrec.BattingOrder = prevRunState.GetBattingOrderOnBase(i + 1).Value
                            advrec.Reason = AdvanceReason.NormalAdvance
                            advrec.AdvNum = frm.AdvNumOfRunners(i)
                            advrec.Continue = False
                            advrec.RelatedBatter = record.BattingOrder
                            ' Only a KakeenResult.Yasen result marks these advances as not earning RBIs.
                            advrec.NotRBIs = (record.Result = KakeenResult.Yasen)
                            result.Add(advrec)
                        Next
                    End If
                End Using
            Else
                ' Answering No keeps the earlier records after index 0, which was the old
                ' batted-ball record now replaced by the new one. For example, [Kakeen2, Advance,
                ' Advance] keeps both Advance records. The list is non-null here, because confirm
                ' only turns False after IsKakeenWithoutHomerun found a list.
                If replacePlayRecors.Count > 0 Then
                    For d As Integer = 1 To replacePlayRecors.Count - 1
                        result.Add(replacePlayRecors(d))
                    Next
                End If
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' 入力された打球が 打球であり、本塁打でないかを判定します
    ''' </summary>
    ''' <param name="replacePlayRecors"></param>
    ''' <returns></returns>
    Private Function IsKakeenWithoutHomerun(replacePlayRecors As List(Of PlayRecord)) As Boolean
        Dim result As Boolean = False
        ' Nothing gives False, so a missing list means no question is asked; only the first
        ' record's type and result are examined.
        If IsNothing(replacePlayRecors) = False Then
            If replacePlayRecors(0).Type = PlayRecordType.Kakeen2 Then
                Dim kakeen As PlayRecordKakeen2 = CType(replacePlayRecors(0), PlayRecordKakeen2)
                If kakeen.Result <> KakeenResult.Honruida_ExtraAdv Then
                    result = True
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' 打球後入力（打球=ホームラン）
    ''' </summary>
    ''' <param name="record"></param>
    Private Function AfterKakeen_Homerun(context As PlayContext, record As PlayRecordKakeen2) As List(Of PlayRecord)
        Dim result As New List(Of PlayRecord)

        '塁上の全ランナーが4つ進むことをシステム的に記録する。
        '3塁、2塁、1塁と順にみていく(右から見る)
        For i As Integer = 3 To 1 Step -1
            Dim order = context.Run.GetBattingOrderOnBase(i)
            If order.HasValue = True Then
                '順位記録が存在するとき、進塁記録を行う
                Dim advrec As New PlayRecordAdvance
                advrec.BattingOrder = order.Value
                advrec.Reason = AdvanceReason.NormalAdvance
                advrec.AdvNum = (4 - i)
                advrec.Continue = False
                advrec.RelatedBatter = record.BattingOrder
                advrec.NotRBIs = False
                result.Add(advrec)
            End If
        Next

        'ホームランを打った打者を記録する
        Dim adv As New PlayRecordAdvance
        adv.BattingOrder = record.BattingOrder
        adv.Reason = AdvanceReason.Honruida_ExtraAdv
        adv.AdvNum = 4
        adv.Continue = False
        adv.RelatedBatter = record.BattingOrder
        adv.NotRBIs = False
        result.Add(adv)

        Return result
    End Function

    ''' <summary>
    ''' 打球結果からシステム的に想定される進塁数を算出する
    ''' </summary>
    ''' <param name="result"></param>
    ''' <returns></returns>
    Private Function getAdvNum(result As KakeenResult) As Integer
        ' The value sets the default advance for the AutoAdvance form. A negative result means the
        ' form is skipped, and 0 still opens it with no default advance.
        Select Case result
            Case KakeenResult.Out, KakeenResult.Itiruida
                Return 1

            Case KakeenResult.Yasen
                Return 1

            Case KakeenResult.Gihi, KakeenResult.Gida
                Return 1

            Case KakeenResult.NaiyaAnda, KakeenResult.BuntHit, KakeenResult.Sissaku, KakeenResult.Safe
                Return 1

            Case KakeenResult.Niruida
                Return 2

            Case KakeenResult.Sanruida
                Return 3

            Case KakeenResult.Honruida, KakeenResult.Honruida_ExtraAdv
                Return 4

            Case KakeenResult.Foul, KakeenResult.FoulError
                '故意フォアボール、振り逃げは、打者の一塁進塁を0としておく
                Return -1

            Case Else
                '上記以外の場合は、進塁を行わない。（打球に関する状況を記録しない）
                Return 0
        End Select

    End Function
End Class
