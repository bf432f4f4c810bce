''' <summary>
''' Applies drawing instructions from the scoring core to the masu cells of one inning, sending each
''' instruction to the matching Masu or Inning method by its type. Each instruction reaches the cell
''' for its batting order through Inning.HotMasu. Moving to the next batter deactivates the old cell
''' and advances ActiveMasuID. When the next batter belongs to the next inning, _deferExpand holds
''' back expansion. Expansion and activation of the new cell happen only when an instruction
''' touching the active cell arrives.
''' </summary>
Class DrawingUpdater
    Private _inning As Inning
    Private _isManualOperation As Boolean
    ''' <summary>
    ''' Set by MoveNext when the next batter falls in the next inning and cleared only by
    ''' ActivateCurrentMasu; its current value is passed to HotMasu on every cell lookup.
    ''' </summary>
    Private _deferExpand As Boolean
    Public Sub New(inning As Inning)
        Me._inning = inning
        Me._deferExpand = False
    End Sub

    ''' <summary>
    ''' Instructions are applied in list order, and the order matters: a DrawMoveNext sets the
    ''' deferred state that a later instruction in the same list consumes.
    ''' </summary>
    Public Sub UpdateDrawings(methods As List(Of Baseball.DrawingMethod))
        For Each method As Baseball.DrawingMethod In methods
            Me.UpdateDrawing(method)
        Next
    End Sub

    Public Sub UpdateDrawing(method As Baseball.DrawingMethod)
        ' Pending expansion is resolved before the target cell is looked up, so the lookup below
        ' already sees the expanded inning; instructions for other batting orders leave the
        ' expansion pending.
        If _deferExpand Then
            If Me.IsIncludeActiveMasuDrawing(method) Then
                Me.ActivateCurrentMasu()
            End If
        End If
        Dim masu As Masu = Me.GetTargetMasu(method)
        Select Case method.Type
            Case Baseball.DrawingMethodType.DrawBallCount
                masu.DrawBallCount(CType(method, Baseball.DrawBallCount))
            Case Baseball.DrawingMethodType.DrawBallCountFoulError
                Dim drawer As Baseball.DrawBallCountFoulError = method
                masu.DrawBallCountFoulError(drawer.PlayRecord)
            Case Baseball.DrawingMethodType.DrawBallCountTimingMark
                Dim drawer As Baseball.DrawBallCountTimingMark = CType(method, Baseball.DrawBallCountTimingMark)
                masu.DrawBallCountTimingMark(drawer.Timing, _deferExpand)
            Case Baseball.DrawingMethodType.DrawBattingResult
                Dim drawer As Baseball.DrawBattingResult = CType(method, Baseball.DrawBattingResult)
                masu.DrawBattingResult(drawer.PlayRecord)
            Case Baseball.DrawingMethodType.DrawDefInterfere
                Dim drawer As Baseball.DrawDefInterfere = CType(method, Baseball.DrawDefInterfere)
                masu.DrawDefInterfere(drawer.PlayRecord)
            Case Baseball.DrawingMethodType.DrawMemberChange
                Dim drawer As Baseball.DrawMemberChange = CType(method, Baseball.DrawMemberChange)
                masu.DrawMemberChange(drawer.PlayRecord)
            Case Baseball.DrawingMethodType.DrawRunawayResult
                Dim drawer As Baseball.DrawRunawayResult = CType(method, Baseball.DrawRunawayResult)
                masu.DrawRunawayResult(drawer.PlayRecord)
            Case Baseball.DrawingMethodType.DrawRunnerAdvance
                Dim drawer As Baseball.DrawRunnerAdvance = CType(method, Baseball.DrawRunnerAdvance)
                masu.DrawRunnerAdvance(drawer.AdvType, drawer.AdvNum, drawer.Because, drawer.PlayRecord, drawer.EarnedRun, drawer.NoDaten, drawer.Continue)
            Case Baseball.DrawingMethodType.DrawRunnerOut
                Dim drawer As Baseball.DrawRunnerOut = CType(method, Baseball.DrawRunnerOut)
                masu.DrawRunnerOut(drawer.PlayRecord)
            Case Baseball.DrawingMethodType.DrawScoreMark
                Dim drawer As Baseball.DrawScoreMark = CType(method, Baseball.DrawScoreMark)
                masu.DrawScoreMark(drawer.Id, drawer.Position, ViscoStencil.StencilIDs.ScoreMark)
            Case Baseball.DrawingMethodType.DrawDoublePlay
                Dim drawer As Baseball.DrawDoublePlay = CType(method, Baseball.DrawDoublePlay)
                ' A double play spans several cells, so the batting orders listed on the
                ' instruction are resolved to cells and handed to the inning as one group; the
                ' single masu looked up above is not used in this case.
                Dim masus As List(Of Masu) = Me.GetTargetMasus(drawer.BattingOrders)
                Me._inning.DrawDoublePlay(masus)
            Case Baseball.DrawingMethodType.DrawBatterLeave
                Me.BatterLeave(masu)
            Case Baseball.DrawingMethodType.DrawMoveNext
                Me.MoveNext(masu)
            Case Baseball.DrawingMethodType.DrawOutCount
                Dim drawer As Baseball.DrawOutCount = CType(method, Baseball.DrawOutCount)
                masu.DrawOutCount(drawer.OutCount)
            Case Baseball.DrawingMethodType.DrawGameSet
                Me.GameSet(masu)
        End Select
    End Sub

    ''' <summary>
    ''' A timing mark counts as touching the active masu whatever its batting order. Other methods
    ''' count only when their batting order is the active one.
    ''' </summary>
    Private Function IsIncludeActiveMasuDrawing(method As Baseball.DrawingMethod) As Boolean
        Select Case method.Type
            Case Baseball.DrawingMethodType.DrawBallCountTimingMark
                ' The core has no batter-hand timing, so every timing mark touches the active masu.
                Return True
        End Select
        Return (method.BattingOrder = Me._inning.ActiveMasuID)
    End Function

    Public Function GetTargetMasu(method As Baseball.DrawingMethod) As Masu
        Return Me._inning.HotMasu(method.BattingOrder, _deferExpand)
    End Function

    Public Function GetTargetMasus(orders As List(Of Integer)) As List(Of Masu)
        Dim result As New List(Of Masu)
        For Each order As Integer In orders
            result.Add(Me._inning.HotMasu(order, _deferExpand))
        Next
        Return result
    End Function

    Private Sub BatterLeave(masu As Masu)
        masu.Score = -1
    End Sub

    ''' <summary>
    ''' The current cell is deactivated first, and the next-inning check runs before ActiveMasuID
    ''' changes; the new active cell is not switched on here but waits for ActivateCurrentMasu.
    ''' </summary>
    Private Sub MoveNext(masu As Masu)
        masu.Active = False
        If masu.Inning.NextActiveMasuIsNextInning Then
            Me._deferExpand = True
        End If
        Dim nextOrder As Integer = masu.Inning.NextActiveMasuID
        masu.Inning.ActiveMasuID = nextOrder
    End Sub

    ''' <summary>
    ''' Expands the inning at most once per deferral, because the flag is cleared before
    ''' ExpandInning; the active cell is set active on every call.
    ''' </summary>
    Public Sub ActivateCurrentMasu()
        If _deferExpand Then
            _deferExpand = False
            Me._inning.ExpandInning()
        End If
        Me._inning.ActiveMasu.Active = True
    End Sub

    Private Sub GameSet(gsMasu As Masu)
        gsMasu.DrawScoreMark(ViscoStencil.MarkIDs.GameSet, Baseball.DrawingPosition.AutoPosition, ViscoStencil.StencilIDs.ScoreMark)
        gsMasu.Inning.InningTotal.ShowZero(True)
        ' ChangeProc runs only when the active batting order is above zero; the out count is then
        ' set to 3 regardless of the outs already recorded.
        If gsMasu.Inning.ActiveMasuID > 0 Then
            gsMasu.Inning.ChangeProc(False)
        End If
        gsMasu.Inning.OutCount = 3
        ' The finishing inning's info is stored on the Visio document that owns the masu's shape,
        ' through a ViscoDocument wrapper.
        Dim doc As New ViscoDocument(gsMasu.Shape.Document)
        doc.SetGameSetInningInfo(gsMasu.Inning.InningInfo)
    End Sub

End Class
