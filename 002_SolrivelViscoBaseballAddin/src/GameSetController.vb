' Runs the end-of-game step on a score document and can also undo it. MenuProc finds the cell
' where play ended and hands it to GameSet. GameSet gathers both scores for that inning and the
' pitchers who appeared, checks any saved result against them, and shows GameSetForm. On OK it
' stores the result, adds a game-set play record only if none exists yet, drops an end mark when
' the bottom team leads, and recomputes totals. DeleteGameSet removes game-set records from an
' inning and replays the rest; every step shares the document and the ViscoDocument wrapper
' created in the constructor.
Imports Solrivel.Visco.Baseball
Imports Solrivel.visCommon

Friend Class GameSetController

    Private _visDoc As Microsoft.Office.Interop.Visio.Document
    Private _viscoDoc As ViscoDocument

    Public Sub New(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        Me._visDoc = doc
        Me._viscoDoc = New ViscoDocument(doc)
    End Sub

    Public Sub MenuProc()
        Dim gsMasu As Masu = Me._viscoDoc.GetGameSetMasu()
        If gsMasu Is Nothing Then
            System.Windows.Forms.MessageBox.Show("スコアが入力されていません。", "Visco for Baseball", _
                                                 System.Windows.Forms.MessageBoxButtons.OK, _
                                                 System.Windows.Forms.MessageBoxIcon.Information)
        Else
            Me.GameSet(gsMasu)
        End If
    End Sub

    ''' <summary>
    ''' Records are read before the inning is cleared. GameSet records are filtered out, and the
    ''' remaining records are replayed from the context of the cleared inning. Stored game-set
    ''' details are cleared last.
    ''' </summary>
    Public Sub DeleteGameSet(ByVal inning As Inning)
        Dim lastContext As PlayContext
        Dim records As System.Collections.Generic.List(Of PlayRecord)
        records = PlayContextHelper.GetPlayRecords(inning)
        Me.removeGameSetRecord(records)
        inning.Clear(False)
        lastContext = PlayContextHelper.GetPlayContext(inning)
        PlayHelper.Operate(inning, records, lastContext, False, True)
        _viscoDoc.ClearGameSetInfos()
    End Sub

    ''' <summary>
    ''' Removes every GameSet record in place. The index advances only when nothing was removed, so
    ''' adjacent matches are not skipped, e.g. [A, GameSet, GameSet, B] becomes [A, B].
    ''' </summary>
    Private Sub removeGameSetRecord(ByVal records As System.Collections.Generic.List(Of PlayRecord))

        Dim count As Integer = 0
        While count < records.Count
            If records(count).Type = PlayRecordType.GameSet Then
                records.RemoveAt(count)
            Else
                count += 1
            End If
        End While
    End Sub

    Public Sub GameSet(ByVal gsMasu As Masu)
        Dim gameSetInning As Integer = gsMasu.Inning.InningNum
        Dim param As GameSetFormParam = Me.GetGameSetParam(gameSetInning)
        Me.CheckDefaultData(param)
        Using form As New GameSetForm(param)
            If form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The end time is set to the current clock time only when the form's checkbox is
                ' ticked.
                If form.chkSetTime.Checked Then
                    Me._viscoDoc.SetEndTime(Date.Now)
                End If
                Me._viscoDoc.SetGameSetRecord(form.GameSetData)

                ' A game-set play record is added only when the document has no game-set inning
                ' info yet, so a rerun updates the stored result without adding a second record.
                ' The new record's BattingOrder is the ID of the cell where play ended.
                If Me._viscoDoc.GetGameSetInningInfo() Is Nothing Then
                    Dim lastContext As PlayContext
                    lastContext = PlayContextHelper.GetPlayContext(gsMasu.Inning)

                    Dim record As New PlayRecordGameSet()
                    record.BattingOrder = gsMasu.ID
                    PlayHelper.Operate(gsMasu, record, False, True)
                End If

                Me.DropEndMark(param, New ScorePage(Me._visDoc, ScorePageTypes.LastPage), gsMasu.Inning.InningNum)

                Me._viscoDoc.HideRedFrame()

                ' Totals are recomputed after the record and end mark are in place.
                TotalHelper.TotalFromGameSet(gsMasu.Shape.Document)

                System.Windows.Forms.MessageBox.Show("ゲームセット！", "Visco for Baseball", _
                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Builds the form input from three sources: both teams' scores for the given inning from the
    ''' last score page (index 0 feeds the top team, 1 the bottom), pitcher names from the totalized
    ''' final context, and the previously saved result.
    ''' </summary>
    Private Function GetGameSetParam(ByVal inningNum As Integer) As GameSetFormParam
        Dim param As New GameSetFormParam
        Dim finalScorePage As ScorePage
        Dim visPage As Microsoft.Office.Interop.Visio.Page
        Dim viscoDoc As ViscoDocument
        Dim totalizer As Totalizer
        Dim lastContext As PlayContext

        viscoDoc = New ViscoDocument(Me._visDoc)

        'このイニング裏終了時の得点を取得
        finalScorePage = New ScorePage(Me._visDoc, ScorePageTypes.LastPage)
        visPage = finalScorePage.Page

        param.TopTeamTokuten = finalScorePage.GetTokuten(0, inningNum)
        param.BottomTeamTokuten = finalScorePage.GetTokuten(1, inningNum)

        'ゲームセット時の状態（投手）を取得
        totalizer = New Totalizer()
        totalizer.FromMenu = False
        totalizer.CountLeftOnBase = False
        lastContext = totalizer.GetTotalizedContext(Me._visDoc, False)
        If Not lastContext Is Nothing Then
            ' For each side, pitcher names are listed once each in order of first appearance, e.g.
            ' appearances A, B, A give [A, B]; if the context is Nothing, PitcherNames stays as
            ' GameSetFormParam initialized it.
            For i As Integer = 0 To 1
                Dim pitchers As Generic.List(Of Player) = lastContext.PlayerListSets(i).GetPitchers()
                Dim pitcherNames As New Generic.List(Of String)
                For Each p As Player In pitchers
                    If Not pitcherNames.Contains(p.Name) Then
                        pitcherNames.Add(p.Name)
                    End If
                Next
                param.PitcherNames(i) = pitcherNames
            Next
        End If

        '前回の設定を呼び出し
        param.GameSetInfo = viscoDoc.GetGameSetRecord()

        Return param

    End Function

    ''' <summary>
    ''' A saved result is kept only if its winning side matches the current score and its winning
    ''' and losing pitchers pitched for the winning and losing sides. Otherwise the user is told and
    ''' GameSetInfo is set to Nothing, so the form opens without it.
    ''' </summary>
    Private Sub CheckDefaultData(ByRef param As GameSetFormParam)
        If (param.GameSetInfo Is Nothing) Then
            Exit Sub
        End If

        Dim winlossCheck As Boolean = False
        Dim pitcherNames(1) As Generic.List(Of String)
        Me.SetPitcherNames(param, pitcherNames)

        ' Example: top 5 and bottom 3 give winning 0, so the saved winner must be in side 0's list
        ' and the loser in side 1's. A tie gives -1 and skips the pitcher test, but it still fails
        ' if the saved WinningTeam is not -1.
        Dim winning As Integer
        ' A tie has no pitchers to check.
        If param.TopTeamTokuten = param.BottomTeamTokuten Then
            winlossCheck = True
            winning = -1
        ElseIf param.TopTeamTokuten > param.BottomTeamTokuten Then
            If pitcherNames(0).Contains(param.GameSetInfo.WinningPitcher) And _
            pitcherNames(1).Contains(param.GameSetInfo.LosingPitcher) Then
                winlossCheck = True
            End If
            winning = 0
        Else
            If pitcherNames(1).Contains(param.GameSetInfo.WinningPitcher) And _
            pitcherNames(0).Contains(param.GameSetInfo.LosingPitcher) Then
                winlossCheck = True
            End If
            winning = 1
        End If

        If winning <> param.GameSetInfo.WinningTeam _
            Or Not winlossCheck Then
            System.Windows.Forms.MessageBox.Show("試合状況が変わっているため、前回の設定内容を表示できませんでした。" & vbLf & _
            "勝利・敗戦・セーブの設定を再度入力してください。", "ゲームセット", _
            System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            param.GameSetInfo = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Each list starts with an empty string, so a saved result with no winner or loser name still
    ''' passes the Contains tests; both sides are copied when side 0's list is present.
    ''' </summary>
    Private Sub SetPitcherNames(ByVal param As GameSetFormParam, _
                                ByRef pitcherNames() As Generic.List(Of String))

        pitcherNames(0) = New Generic.List(Of String)
        pitcherNames(1) = New Generic.List(Of String)
        pitcherNames(0).Add("")
        pitcherNames(1).Add("")
        If Not param.PitcherNames(0) Is Nothing Then
            pitcherNames(0).AddRange(param.PitcherNames(0))
            pitcherNames(1).AddRange(param.PitcherNames(1))
        End If
    End Sub

    Private Sub DropEndMark(ByVal param As GameSetFormParam, _
                            ByVal bottomScorePage As ScorePage, _
                            ByVal inningNum As Integer)

        ' The mark is drawn only for an inning within the page's MaxInning and only when the
        ' bottom team leads.
        If inningNum > bottomScorePage.MaxInning Then
            Exit Sub
        End If

        Dim visShape As Microsoft.Office.Interop.Visio.Shape = _
            bottomScorePage.Page.Shapes("ScoreL" & inningNum)
        Dim inningScore As Integer
        ' The inning's score is the first custom property value of the shape named "ScoreL" plus
        ' the inning number, e.g. "ScoreL9"; a score above 0 selects SmallBatu, otherwise BigBatu.
        inningScore = CInt(visShape.CellsSRC(Microsoft.Office.Interop.Visio.VisSectionIndices.visSectionProp, _
                                        Microsoft.Office.Interop.Visio.VisRowIndices.visRowProp, _
                                        Microsoft.Office.Interop.Visio.VisCellIndices.visCustPropsValue).ResultIU)

        If param.TopTeamTokuten < param.BottomTeamTokuten Then
            Dim okijiShape As Microsoft.Office.Interop.Visio.Shape
            Dim mst As ViscoStencil
            mst = New ViscoStencil(Me._visDoc.Application, ViscoStencil.StencilIDs.ScoreMark)

            Dim xPos As Double
            Dim yPos As Double
            ' From "2.0.0" on, inning 9 with no runs gives x = 4.0551 + 8 × 10 / 25.4 ≈ 7.2047 and
            ' y ≈ 10.6358. Older layouts step by 8.5 / 25.4 per inning from the inning number
            ' itself, so inning 9 with runs gives x ≈ 3.8189 + 3.0118 ≈ 6.8307.
            Select Case g_DocVersion
                Case Is >= "2.0.0"
                    If inningScore > 0 Then
                        okijiShape = mst.MasterShape(ViscoStencil.MarkIDs.SmallBatu)
                        xPos = 4.202755905511811 + ((inningNum - 1) * 10 / 25.4)
                        yPos = 10.54527559055118
                    Else
                        okijiShape = mst.MasterShape(ViscoStencil.MarkIDs.BigBatu)
                        xPos = 4.05511811023622 + ((inningNum - 1) * 10 / 25.4)
                        yPos = 10.635826771653543
                    End If
                Case Else
                    If inningScore > 0 Then
                        okijiShape = mst.MasterShape(ViscoStencil.MarkIDs.SmallBatu)
                        xPos = 3.818897637795276 + (inningNum * 8.5 / 25.4)
                        yPos = 10.206692913385828
                    Else
                        okijiShape = mst.MasterShape(ViscoStencil.MarkIDs.BigBatu)
                        xPos = 3.690944881889764 + (inningNum * 8.5 / 25.4)
                        yPos = 10.354330708661418
                    End If
            End Select

            ' Page.Drop places the chosen master at xPos, yPos in the page's internal units.
            bottomScorePage.Page.Drop(okijiShape, xPos, yPos)
        End If

    End Sub

End Class
