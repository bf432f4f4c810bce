' Applies play records to an inning. Each record is saved into the inning and fed to a
' PlayController, and its drawings and stat changes are pushed to the Visio shapes through
' DrawingUpdater and ScoreUpdater, with optional live totals through RealTimeScoreSetter. The
' three Operate overloads differ only in where the context comes from: a caller-supplied one, a
' full replay of a masu's inning, or the inning's starting state. After three outs a manual
' operation prepares the next half-inning and inning, which can recurse into Operate for tie-break
' data or a fielder change. Errors are collected across the loop and shown once at the end.
Imports Baseball = Solrivel.Visco.Baseball
Imports Visio = Microsoft.Office.Interop.Visio

Friend Class PlayHelper

    Public Shared Sub Operate(inning As Inning, records As List(Of Baseball.PlayRecord), context As Baseball.PlayContext, Optional isManualOperation As Boolean = True, Optional needsQueueRefreshBatterForm As Boolean = True)
        Dim vDoc As New ViscoDocument(inning.Shape.Document)

        ' rts stays Nothing unless live totals are enabled, the operation is manual and starting
        ' members exist; ScoreUpdater is then given Nothing.
        Dim rts As RealTimeScoreSetter = Nothing
        If g_Settings.RealTimeTotalize Then
            If isManualOperation AndAlso context.PlayerLists.HasStartingMember Then
                rts = New RealTimeScoreSetter(inning.ScorePage, context.PlayerLists)
            End If
        End If

        Dim pp As New Baseball.PlayController(context)
        pp.ExcludeTieBreakToTotal = vDoc.ExcludeTieBreakToTotal

        Dim playError As New PlayError
        Dim dw As New DrawingUpdater(inning)
        Dim up As New ScoreUpdater(inning, rts)

        PlayBeforeLoop(inning)
        For Each record In records
            If isManualOperation Then
                ' Manual records are round-tripped through their record string, so the played
                ' record matches what will later be parsed back from storage.
                record = Baseball.PlayRecordHelper.GeneratePlayRecord(record.ToRecordString)
            End If
            ' The record is saved before it is played, so a record that fails is still stored; the
            ' error message then asks the user to delete it.
            SaveRecord(inning, record)
            Dim result = Play(pp, record, up, dw)
            ' playError accumulates over every record, so one message covers the whole batch.
            playError.Update(result)
            PlayAfter(context, inning, record, isManualOperation)
        Next
        PlayAfterLoop(context, dw)

        If needsQueueRefreshBatterForm Then
            QueueRefreshBatterForm(inning.Shape.Application)
        End If
        If isManualOperation Then
            ShowPlayErrorMessage(playError)
        End If
    End Sub

    Public Shared Sub Operate(masu As Masu, record As Baseball.PlayRecord, Optional isManualOperation As Boolean = True, Optional needsQueueRefreshBatterForm As Boolean = True)
        Dim inning = masu.Inning
        Dim context = PlayContextHelper.GetPlayContext(inning)
        Dim records As New List(Of Baseball.PlayRecord)
        records.Add(record)
        Call Operate(inning, records, context, isManualOperation, needsQueueRefreshBatterForm)
    End Sub

    ''' <summary>
    ''' Plays a whole list from the inning's start: it resets the active masu to the start masu and
    ''' runs non-manually, so there is no re-parsing, no live totals, no next-inning presets and no
    ''' error dialog.
    ''' </summary>
    Public Shared Sub Operate(inning As Inning, records As List(Of Baseball.PlayRecord))
        inning.ActiveMasuID = inning.StartMasuID
        inning.ActiveMasu.Active = True
        Dim context = PlayContextHelper.GetPlayContextInStartingHalfInning(inning)
        Call Operate(inning, records, context, False)
    End Sub

    Private Shared Function Play(ctl As Baseball.PlayController, record As Baseball.PlayRecord, scorer As ScoreUpdater, drawer As DrawingUpdater) As Baseball.PlayResult
        ' Drawings are updated before scores, from the same PlayResult.
        Dim result = ctl.Play(record)
        drawer.UpdateDrawings(result.Drawings)
        scorer.UpdateScores(result.StatsChanges)
        Return result
    End Function

    Private Shared Sub PlayBeforeLoop(inning As Inning)
        ' An ActiveMasuID of 0 means no masu is active yet, so play begins at the starting masu.
        If inning.ActiveMasuID = 0 Then
            inning.ActiveMasuID = inning.StartMasuID
            inning.ActiveMasu().Active = True
        End If
        If inning.TieBreakOnly Then
            inning.ActivateTieBreak()
        End If
    End Sub

    Private Shared Sub PlayAfter(context As Baseball.PlayContext, inning As Inning, record As Baseball.PlayRecord, isManualOperation As Boolean)
        ' The out count is checked after every record, so the third out closes the half-inning
        ' immediately, even mid-batch.
        If context.Out = 3 Then
            inning.InningTotal.ShowZero(True)
            inning.ChangeProc(True)
        End If
        If isManualOperation Then
            If context.Out = 3 Then
                ' The next half-inning is prepared before the next inning, and the next
                ' half-inning step can itself run Operate.
                PresetNextHalfInning(inning)
                PresetNextInning(inning)
            End If
            TotalHelper.TotalWhenPlayAfter(inning, record)
        End If
    End Sub

    Private Shared Sub PlayAfterLoop(context As Baseball.PlayContext, drawer As DrawingUpdater)
        ' Once the game has ended, no masu is activated.
        If Not context.IsEnd Then
            drawer.ActivateCurrentMasu()
        End If
    End Sub

    Private Shared Sub ShowPlayErrorMessage(playError As PlayError)
        ' A system error takes precedence over a variance, so at most one message box appears.
        If playError.IsSystemError Then
            MessageBox.Show(
                "入力されたプレイを正常に処理出来ませんでした。" _
                & vbLf & "プログラムの問題か、あるいは Visco for Baseball に必要な情報が変更されている可能性があります。" _
                & vbLf & vbLf _
                & "入力を続ける場合、不整合を防ぐために、「スコアの修正」によりエラーとなっているプレイを削除してください。",
                "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Exclamation
            )
        ElseIf playError.IsVariance Then
            MessageBox.Show(
                "入力されたプレイは、前後のスコアに矛盾があったため処理されませんでした。" _
                & vbLf & "「スコアの修正」にてご確認ください。",
                "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Exclamation
            )
        End If
    End Sub

    Private Shared Sub SaveRecord(inning As Inning, record As Baseball.PlayRecord)
        inning.AddRecord(record.ToRecordString())
        ' Member changes are also kept as custom records, which PlayerHelper reads back to rebuild
        ' the lineups.
        If record.Type = Baseball.PlayRecordType.MemberChange Then
            inning.AddCustomRecord(record.ToRecordString())
        End If
    End Sub

    Private Shared Sub PresetNextInning(currentInning As Inning)
        Dim nextInning = currentInning.NextInning(True)
        ' Only fills an inning that has no start masu yet. The next inning then begins at the masu
        ' that is active after the last play.
        If nextInning.StartMasuID = 0 Then
            nextInning.StartMasuID = currentInning.ActiveMasuID
            nextInning.ActiveMasuID = currentInning.ActiveMasuID
            nextInning.ActiveMasu.Active = True
        End If
    End Sub

    Private Shared Sub PresetNextHalfInning(currentInning As Inning)
        Dim nextInning = currentInning.NextHalfInning
        Dim tiebreakData = currentInning.TieBreakData
        ' Presets apply only while the next half-inning is still empty. In inning 1 with no start
        ' masu, such as the first bottom half, it starts at masu 1.
        If nextInning.RecordNum = 0 Then
            If nextInning.InningNum = 1 AndAlso nextInning.StartMasuID = 0 Then
                Dim firstMasu = nextInning.Masu(1)
                firstMasu.Active = True
                nextInning.ActiveMasuID = firstMasu.ID
                nextInning.StartMasuID = firstMasu.ID
            End If
            If tiebreakData IsNot Nothing AndAlso nextInning.ActiveMasuID <> 0 Then
                ' Tie-break data is played as a single manual record into the next half-inning,
                ' with no refresh queued.
                Operate(nextInning.ActiveMasu, tiebreakData, True, False)
            End If
        End If
        ' Offers the fielder change form only when the next half-inning has no plays besides the
        ' tie-break, and only if this inning used a pinch hitter or pinch runner.
        If nextInning.RecordNumExcludeTieBreak = 0 Then
            Dim order = currentInning.GetOrderOfFirstPinchHitterOrPinchRunner()
            If order > 0 AndAlso g_Settings.ShowChangeForm AndAlso nextInning.ActiveMasuID <> 0 Then
                inputFielderChange(nextInning.ActiveMasu, order)
            End If
        End If
    End Sub

    Private Shared Sub inputFielderChange(nextMasu As Masu, selectOrder As Integer)
        ' The context is the next inning's full replay, including any tie-break record just
        ' applied.
        Dim context = PlayContextHelper.GetPlayContext(nextMasu.Inning)
        Dim vDoc As New ViscoDocument(nextMasu.Shape.Document)
        Dim setting = vDoc.GetPlayerFormSetting()
        Dim inp As New InputController(context)
        Dim record = inp.InputMemberChange(nextMasu.ID, MasuMenuType.ChangeFielder, setting, selectOrder)
        ' A Nothing record means the input was cancelled, so neither the form setting nor any
        ' record is saved.
        If record IsNot Nothing Then
            vDoc.SetPlayerFormSetting(setting)
            Dim records As New List(Of Baseball.PlayRecord)
            records.Add(record)
            Call Operate(nextMasu.Inning, records, context)
        End If
    End Sub

    ''' <summary>
    ''' Posted as a Visio marker event rather than called directly, so the form refresh runs only
    ''' when Visio processes its event queue.
    ''' </summary>
    Public Shared Sub QueueRefreshBatterForm(app As Visio.Application)
        app.QueueMarkerEvent("/sid=Solrivel.ViscoForBaseball2 /cmd=RefreshLabel")
    End Sub

    Public Shared Sub QueueCloseBatterForm(app As Visio.Application)
        app.QueueMarkerEvent("/sid=Solrivel.ViscoForBaseball2 /cmd=CloseBatterForm")
    End Sub

End Class
