' Recomputes a game's totals by replaying every recorded play and writes the result into the
' drawing. The TotalHelper entry points each decide, from Globals2.g_Settings.RealTimeTotalize and
' the trigger, whether to run a Totalizer or only refresh the order boxes. Totalizer.Totalize
' builds a PlayContext by feeding each half inning's records through one PlayController, then
' SetTotalToDrawing writes order info to the first and last score pages. When the run came from
' the menu, it also recalculates the total page. Every entry point except TotalFromMenu and
' TotalFromGameSet's caller-free path reads g_Settings, which must already be loaded.
Imports Solrivel.Visco.Baseball
Imports Solrivel.visCommon

Friend Class TotalHelper
    ''' <summary>
    ''' The only entry point that sets FromMenu, so it alone can show the tie-break dialog and the
    ''' error messages and reload the total page; it also counts runners left on base.
    ''' </summary>
    Public Shared Sub TotalFromMenu(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        Dim total As New Totalizer
        total.FromMenu = True
        total.CountLeftOnBase = True
        total.Totalize(doc)
    End Sub
    ''' <summary>
    ''' Counts left-on-base like the menu run, but leaves the total page alone because FromMenu
    ''' stays False.
    ''' </summary>
    Public Shared Sub TotalFromGameSet(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        If Globals2.g_Settings.RealTimeTotalize Then
            Dim total As New Totalizer
            total.CountLeftOnBase = True
            total.Totalize(doc)
        End If
    End Sub
    ''' <summary>
    ''' With real-time totalizing off, nothing is replayed; the order boxes are only refreshed from
    ''' the latest player lists.
    ''' </summary>
    Public Shared Sub TotalNormal(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        If Globals2.g_Settings.RealTimeTotalize Then
            Dim total As New Totalizer
            total.Totalize(doc)
        Else
            ReloadOrderInfo(doc)
        End If
    End Sub
    ''' <summary>
    ''' Member-change records go through TotalNormal. Other records trigger a full replay only when
    ''' real-time is on, RecordNumExcludeTieBreak equals RecordNumWithMemberChanges plus one, and
    ''' the previous half inning has a pinch hitter or runner (order above 0). Nothing is totalized
    ''' when there is no previous half inning.
    ''' </summary>
    Public Shared Sub TotalWhenPlayAfter(ByVal inning As Inning, ByVal record As Baseball.PlayRecord)
        If Not record.Type = PlayRecordType.MemberChange Then
            If Globals2.g_Settings.RealTimeTotalize AndAlso _
            inning.RecordNumExcludeTieBreak = inning.RecordNumWithMemberChanges + 1 Then
                Dim preInning As Inning = inning.PrevHalfInning
                If preInning IsNot Nothing AndAlso _
                preInning.GetOrderOfFirstPinchHitterOrPinchRunner > 0 Then
                    Dim total As New Totalizer
                    total.Totalize(inning.Shape.Document)
                End If
            End If
        Else
            TotalNormal(inning.Shape.Document)
        End If
    End Sub
    Public Shared Sub TotalWhenReplay(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        If Globals2.g_Settings.RealTimeTotalize Then
            Dim total As New Totalizer
            total.Totalize(doc)
        End If
    End Sub
    ''' <summary>
    ''' Index 0 is written to the FirstPage and index 1 to the LastPage; score pages of other types
    ''' are not touched. It differs from SetOrderInfo only in reading the document's latest player
    ''' lists and passing False instead of True.
    ''' </summary>
    Public Shared Sub ReloadOrderInfo(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        Dim sets As PlayerListSets = PlayerHelper.GetLatestPlayerListSets(doc)
        Dim orderInfos(1) As OrderInfo
        For t As Integer = 0 To 1
            orderInfos(t) = PlayerHelper.AllocateToOrderBox(sets(t).AllPlayers)
        Next
        Dim visdoc As New ViscoDocument(doc)
        For Each scorePage As ScorePage In visdoc.AllScorePages
            Select Case scorePage.ScorePageType
                Case ScorePageTypes.FirstPage
                    scorePage.SetOrderInfo(orderInfos(0), False)
                Case ScorePageTypes.LastPage
                    scorePage.SetOrderInfo(orderInfos(1), False)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Called by SetTotalToDrawing with the replayed context's player lists.
    ''' </summary>
    Public Shared Sub SetOrderInfo(ByVal doc As Microsoft.Office.Interop.Visio.Document, _
                               ByVal listSets As Baseball.PlayerListSets)
        Dim orderInfos(1) As OrderInfo
        For t As Integer = 0 To 1
            orderInfos(t) = PlayerHelper.AllocateToOrderBox(listSets(t).AllPlayers)
        Next
        Dim visdoc As New ViscoDocument(doc)
        For Each scorePage As ScorePage In visdoc.AllScorePages
            Select Case scorePage.ScorePageType
                Case ScorePageTypes.FirstPage
                    scorePage.SetOrderInfo(orderInfos(0), True)
                Case ScorePageTypes.LastPage
                    scorePage.SetOrderInfo(orderInfos(1), True)
            End Select
        Next
    End Sub
End Class
Friend Class Totalizer
    ''' <summary>
    ''' Also passed as reloadTotalPage, and gates both message boxes and the tie-break dialog.
    ''' </summary>
    Private _FromMenu As Boolean
    ''' <summary>
    ''' When True, CountLeftOnBase runs after the last record of every half inning.
    ''' </summary>
    Private _CountLeftOnBase As Boolean
    Public Sub New()
    End Sub

    Public Property FromMenu() As Boolean
        Get
            Return _FromMenu
        End Get
        Set(ByVal value As Boolean)
            _FromMenu = value
        End Set
    End Property
    Public Property CountLeftOnBase() As Boolean
        Get
            Return _CountLeftOnBase
        End Get
        Set(ByVal value As Boolean)
            _CountLeftOnBase = value
        End Set
    End Property
    ''' <summary>
    ''' GetTotalizedContext returns Nothing when there is no starting member, when the tie-break
    ''' dialog is cancelled, or when a member-change error occurs; the drawing is then left
    ''' untouched. Any exception is shown by ShowErrorMessage instead of propagating.
    ''' </summary>
    Public Sub Totalize(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        Try
            Dim context As PlayContext = GetTotalizedContext(doc, True)
            If context IsNot Nothing Then
                Using form As New WaitingForm
                    form.Show()
                    ' Lets the waiting form paint before the blocking write starts.
                    System.Windows.Forms.Application.DoEvents()
                    SetTotalToDrawing(doc, context, FromMenu)
                End Using
            End If
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Public Function GetTotalizedContext(ByVal doc As Microsoft.Office.Interop.Visio.Document, ByVal showWaiting As Boolean) As PlayContext
        Dim visDoc As New ViscoDocument(doc)

        If Not visDoc.HasStartingMember Then
            ShowStartingMemberNotExitst()
            Return Nothing
        End If

        Dim plays As New AllPlayRecordSet(doc)
        ' Nothing here means the user cancelled the tie-break dialog.
        Dim exTbToTotal As Boolean? = getExcludeTieBreak(doc)
        If Not exTbToTotal.HasValue Then
            Return Nothing
        Else
            Return GetTotalizedContext(plays, exTbToTotal.Value)
        End If
    End Function
    ''' <summary>
    ''' Replays the game in play order: inning index i, team 0 (top) then team 1 (bottom), for as
    ''' long as either team has an index i. Example: top has 3 innings and bottom has 2, giving 1表,
    ''' 1裏, 2表, 2裏, 3表; at i=3 neither has records and the loop ends. The controller updates the
    ''' same context that is returned. The first member-change error returns Nothing, so a partly
    ''' replayed context is never used.
    ''' </summary>
    Private Function GetTotalizedContext(ByVal scoreRecord As AllPlayRecordSet, ByVal excludeTieBreakToTotal As Boolean) As PlayContext
        Dim context As PlayContext = getInitialPlayContext(scoreRecord)
        Dim controller As PlayController = New PlayController(context)
        controller.ExcludeTieBreakToTotal = excludeTieBreakToTotal

        Dim inningCnt As Integer = 0
        Dim hasMore As Boolean = True
        Do While hasMore
            hasMore = False
            For teamCnt As Integer = 0 To 1
                If inningCnt < scoreRecord(teamCnt).Count Then
                    Dim recs As AllPlayRecordSet.InningRecordStruct = scoreRecord(teamCnt)(inningCnt)
                    ' Gives the half inning its start masu ID, its 1-based inning number and
                    ' whether it is the top half.
                    context.Reset(recs.StartMasuID, inningCnt + 1, (teamCnt = 0))
                    For Each recStr As String In recs.Records
                        Dim rec As PlayRecord = PlayRecordHelper.GeneratePlayRecord(recStr)
                        controller.Play(rec)
                        If controller.HasMemberChangeError Then
                            ShowMemberChangeError(teamCnt, inningCnt)
                            Return Nothing
                        End If
                    Next
                    If CountLeftOnBase Then
                        controller.CountLeftOnBase()
                    End If
                    hasMore = True
                End If
            Next
            inningCnt += 1
        Loop

        Return context
    End Function
    ''' <summary>
    ''' Suspends data-change events (-2), screen updates and recalculation during the write. Finally
    ''' restores them even on error; only OnDataChangeDelay gets its saved value back, while
    ''' ShowChanges and DeferRecalc are set to True and 0.
    ''' </summary>
    Public Sub SetTotalToDrawing(ByVal doc As Microsoft.Office.Interop.Visio.Document, _
                                 ByVal context As PlayContext, _
                                 ByVal reloadTotalPage As Boolean)
        Dim app As Microsoft.Office.Interop.Visio.Application = doc.Application
        Dim visDoc As New ViscoDocument(doc)

        Dim oldDataChangeDelay As Integer = app.OnDataChangeDelay
        app.OnDataChangeDelay = -2
        app.ShowChanges = False
        app.DeferRecalc = -1
        Try
            TotalHelper.SetOrderInfo(doc, context.PlayerListSets)
            If reloadTotalPage Then
                Dim totalData As Total = ContextToTotal(context)
                ' Same-name players are merged before CalculateTotal, so the totals are computed
                ' on the merged rows.
                totalData.MergeSameNamePlayers()
                Dim gameSetRecord As PlayRecordGameSetInfo = visDoc.GetGameSetRecord
                totalData.CalculateTotal(gameSetRecord)
                Dim gameInfo As Microsoft.Office.Interop.Visio.Shape = New ScorePage(doc, ScorePageTypes.FirstPage).Page.Shapes("GameInfo")
                ' A nonzero User.OurTeamIsFirst on the first page's GameInfo shape becomes myfirst
                ' for the total page.
                Dim myfirst As Boolean = gameInfo.Cells("User.OurTeamIsFirst").ResultIU <> 0
                Dim summaryPage As TotalPage = New TotalPage(doc)
                summaryPage.SetTotalData(totalData, myfirst)
            End If
        Finally
            app.DeferRecalc = 0
            app.ShowChanges = True
            app.OnDataChangeDelay = oldDataChangeDelay
        End Try
    End Sub

    ''' <summary>
    ''' Only the initial player lists and team names are set here; everything else comes from the
    ''' replay.
    ''' </summary>
    Private Function getInitialPlayContext(ByVal scoreRecord As AllPlayRecordSet) As PlayContext
        Dim context As New PlayContext
        context.PlayerListSets = scoreRecord.InitialPlayerListSets
        For t As Integer = 0 To 1
            context.Teams(t).Name = scoreRecord.TeamName(t)
        Next
        Return context
    End Function
    ''' <summary>
    ''' Each team is taken from the context, then given the final player list and pitchers of its
    ''' side.
    ''' </summary>
    Private Function ContextToTotal(ByVal context As PlayContext) As Total
        Dim totalData As New Total
        For t As Integer = 0 To 1
            totalData.Teams(t) = context.Teams(t)
            totalData.Teams(t).Players = context.PlayerListSets(t).AllPlayers()
            totalData.Teams(t).Pitchers = context.PlayerListSets(t).GetPitchers()
        Next
        Return totalData
    End Function
    ''' <summary>
    ''' Non-menu runs use the value stored in the document. A menu run with a tie-break opens the
    ''' dialog prefilled with that value; OK saves the choice back to the document, and cancel
    ''' returns Nothing, which stops the run.
    ''' </summary>
    Private Function getExcludeTieBreak(ByVal doc As Microsoft.Office.Interop.Visio.Document) As Boolean?
        Dim visDoc As New ViscoDocument(doc)
        Dim exTbToTotal As Boolean = visDoc.ExcludeTieBreakToTotal
        If Not FromMenu Then
            Return exTbToTotal
        End If
        If visDoc.HasTieBreak Then
            Using dlg As New TieBreakTotalOptionForm
                dlg.ExcludeTieBreakToTotal = exTbToTotal
                If dlg.ShowDialog = DialogResult.OK Then
                    exTbToTotal = dlg.ExcludeTieBreakToTotal
                Else
                    Return Nothing
                End If
            End Using
            visDoc.ExcludeTieBreakToTotal = exTbToTotal
        End If

        Return exTbToTotal
    End Function
    ''' <summary>
    ''' Automatic runs stop silently; only a menu run shows the message.
    ''' </summary>
    Private Sub ShowStartingMemberNotExitst()
        If FromMenu Then
            MessageBox.Show("集計される選手がいません。スタメン入力を行ってください。", _
                                         "記録の集計", _
                                         MessageBoxButtons.OK, _
                                         MessageBoxIcon.Asterisk)
        End If
    End Sub
    Private Sub ShowMemberChangeError(ByVal teamCnt As Integer, ByVal inningCnt As Integer)
        If FromMenu Then
            ' Builds the half-inning label from zero-based counts, for example inningCnt 2 and
            ' teamCnt 1 give "3回裏".
            Dim inn As String = CStr(inningCnt + 1) & "回"
            Select Case teamCnt
                Case 0
                    inn &= "表"
                Case 1
                    inn &= "裏"
            End Select
            MessageBox.Show(inn & "より前の情報が変更されたため、" + vbCrLf + _
                                          inn & "に行った選手交代の設定に不正が生じています。" + vbLf + vbLf + _
                                          "正しく集計するためには、" & inn & "以降の選手交代を設定し直してください。" + vbCrLf + _
                                          "または、" & inn & "より前の情報を設定し直してください。", _
                                         "正しく集計できません", _
                                         MessageBoxButtons.OK, _
                                         MessageBoxIcon.Asterisk)
        End If
    End Sub

End Class
