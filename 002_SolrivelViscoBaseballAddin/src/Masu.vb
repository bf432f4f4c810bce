' Records and draws one scoring-sheet cell (a "masu") held as a Visio group shape, with its state
' kept in that shape's User cells. Runner base, score, strike and ball counts, next drawing offset
' and last count mark are read and written through cached UserDefinedCells and ShapeSheet
' wrappers. Every drawing method funnels through DrawScoreMark, which drops a stencil master at a
' fixed pin inside the masu. In the count column it also advances NextPos and records LastCount,
' so later marks stack below earlier ones and timing marks can find the previous entry. The owning
' Inning supplies the shared CheckNum, RecordNum and out count, and DrawBallCountTimingMark writes
' CheckNum back to it.
Imports Solrivel.visCommon
Imports Solrivel.Visco.Baseball
Imports Visio = Microsoft.Office.Interop.Visio

Partial Class Masu

    ''' <summary>
    ''' The Visio group shape this object wraps; every drop, cell read and child search goes through
    ''' it.
    ''' </summary>
    Private MyShape As Visio.Shape
    ''' <summary>
    ''' Lazily built from the masu's containing shape on first use of Inning, unless the setter
    ''' injects one first.
    ''' </summary>
    Private MyInning As Inning
    ''' <summary>
    ''' MyUsers and MySheet are wrapper caches over MyShape, created on first access by the Users
    ''' and Sheet properties and then reused.
    ''' </summary>
    Private MyUsers As UserDefinedCells
    Private MySheet As ShapeSheet

    ''' <summary>
    ''' When masuShape is Nothing, MyShape stays Nothing, and every member that reads the shape or
    ''' its cells needs a shape to be set first.
    ''' </summary>
    Sub New(masuShape As Visio.Shape)
        If IsNothing(masuShape) = False Then            'マスシェイプが渡された場合
            MyShape = masuShape
        End If
    End Sub

    ''' <summary>
    ''' Compares this masu's shape with the shape of the inning's start masu, so it can build the
    ''' Inning on first call.
    ''' </summary>
    Public Function IsStartMasu() As Boolean
        Dim stMasu = Inning.StartMasu
        Return stMasu.Shape.Equals(Shape)
    End Function

    Public ReadOnly Property Shape() As Visio.Shape
        Get
            Return MyShape
        End Get
    End Property

    ''' <summary>
    ''' Returns the shape's Name converted to Integer, so it relies on the shape name being numeric
    ''' text.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            Return MyShape.Name
        End Get
    End Property

    ''' <summary>
    ''' The getter wraps MyShape.ContainingShape in a new Inning only when none is cached, so each
    ''' masu reuses one Inning object after the first read.
    ''' </summary>
    Public Property Inning() As Inning
        Get
            If IsNothing(MyInning) Then
                MyInning = New Inning(MyShape.ContainingShape)        'マスの祖父階層にある回シェイプをセット
            End If
            Return MyInning
        End Get
        Set(value As Inning)
            MyInning = value
        End Set
    End Property

    ''' <summary>
    ''' Each member's Short value is what Users.Row receives, so the order here has to match the
    ''' User rows of the masu shape.
    ''' </summary>
    Private Enum UserCell As Short
        ShapeKind
        Active
        Runner
        Score
        Strike
        Ball
        NextPos
        ScoreRecordNo
        MemberChanged
        LastCount
        NoDaten
    End Enum
    ''' <summary>
    ''' Created on first access and then reused, so all the state properties below share one cell
    ''' wrapper.
    ''' </summary>
    Private Property Users() As UserDefinedCells
        Get
            If IsNothing(MyUsers) Then
                MyUsers = New UserDefinedCells(MyShape)
            End If
            Return MyUsers
        End Get
        Set(value As UserDefinedCells)
            MyUsers = value
        End Set
    End Property

    ''' <summary>
    ''' Used by Clear to reach the Controls section; created on first access like Users.
    ''' </summary>
    Private Property Sheet() As ShapeSheet
        Get
            If IsNothing(MySheet) Then
                MySheet = New ShapeSheet(MyShape)
            End If
            Return MySheet
        End Get
        Set(value As ShapeSheet)
            MySheet = value
        End Set
    End Property

    ''' <summary>
    ''' The getter treats any non-zero result as True, and the setter writes the Boolean's text
    ''' ("True" or "False") into the cell.
    ''' </summary>
    Public Property Active() As Boolean
        Get
            Return Users.Row(UserCell.Active).GetValueResult <> 0
        End Get
        Set(value As Boolean)
            Users.Row(UserCell.Active).SetValue(value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Writes -1 instead of True, which the Active getter still reads as True because only zero
    ''' counts as inactive.
    ''' </summary>
    Public Sub SetInvisibleActive()
        Users.Row(UserCell.Active).SetValue(-1)
    End Sub

    Public Property Runner() As Integer
        Get
            Return Users.Row(UserCell.Runner).GetValueResult
        End Get
        Set(value As Integer)
            Users.Row(UserCell.Runner).SetValue(value)
        End Set
    End Property

    Public Property Score() As Integer
        Get
            Return Users.Row(UserCell.Score).GetValueResult
        End Get
        Set(value As Integer)
            Users.Row(UserCell.Score).SetValue(value)
        End Set
    End Property

    Public Property NextPos() As Double
        Get
            Return Users.Row(UserCell.NextPos).GetValueResult
        End Get
        Set(value As Double)
            Users.Row(UserCell.NextPos).SetValue(value)
        End Set
    End Property

    Public Property Strike() As Integer
        Get
            Return Users.Row(UserCell.Strike).GetValueResult
        End Get
        Set(value As Integer)
            Users.Row(UserCell.Strike).SetValue(value)
        End Set
    End Property

    Public Property Ball() As Integer
        Get
            Return Users.Row(UserCell.Ball).GetValueResult
        End Get
        Set(value As Integer)
            Users.Row(UserCell.Ball).SetValue(value)
        End Set
    End Property

    Public Property ScoreRecordNo() As Integer
        Get
            Return Users.Row(UserCell.ScoreRecordNo).GetValueResult
        End Get
        Set(value As Integer)
            Users.Row(UserCell.ScoreRecordNo).SetValue(value)
        End Set
    End Property

    Public Property MemberChanged() As Boolean
        Get
            Return Users.Row(UserCell.MemberChanged).GetValueResult <> 0
        End Get
        Set(value As Boolean)
            Users.Row(UserCell.MemberChanged).SetValue(value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Holds the NameID of the last shape dropped into the ball-count column;
    ''' DrawBallCountTimingMark looks that child up by this name, and an empty string means no entry
    ''' yet.
    ''' </summary>
    Public Property LastCount() As String
        Get
            Return Users.Row(UserCell.LastCount).GetValueFormula(True)
        End Get
        Set(value As String)
            Users.Row(UserCell.LastCount).SetValue(value, True)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other properties, this tolerates a shape without the NoDaten row: the getter
    ''' returns -1 and the setter does nothing.
    ''' </summary>
    Public Property NoDaten() As Integer
        Get
            Dim ucell = Users.Row(UserCell.NoDaten)
            If IsNothing(ucell) = False Then
                Return ucell.GetValueResult
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            Dim ucell = Users.Row(UserCell.NoDaten)
            If IsNothing(ucell) = False Then
                ucell.SetValue(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True when the runner is on a base or the Score cell is positive; DrawOutCount also writes
    ''' the out count into Score, so a recorded out makes this True too.
    ''' </summary>
    Public Function IsScored() As Boolean
        Return (Me.Runner > 0) Or (Me.Score > 0)
    End Function

    '------------------------------------------------------------------------------------------------------------
    ' マスの初期化
    '------------------------------------------------------------------------------------------------------------
    Public Sub Clear()
        ' Visio's Shapes collection is 1-based, so deleting item 2 until one child is left keeps
        ' the first child and removes every mark dropped later.
        While MyShape.Shapes.Count > 1
            MyShape.Shapes.Item(2).Delete()
        End While
        ' Assigning 0 to the Boolean Active and MemberChanged converts to False, and Score =
        ' Nothing stores 0; NoDaten returns to its -1 unset value.
        Me.Active = 0
        Me.Runner = 0
        Me.Score = Nothing
        Me.NextPos = 0.0
        Me.Strike = 0
        Me.Ball = 0
        Me.ScoreRecordNo = 0
        Me.MemberChanged = 0
        Me.LastCount = ""
        Me.NoDaten = -1
        ' Removes every control handle row, including those added by setControlHandle and
        ' setControlHandle_ForPR for player names.
        While Sheet.Controls.Count > 0
            Sheet.Controls.DeleteRow(0S)
        End While
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' タイブレーク開始
    '------------------------------------------------------------------------------------------------------------
    Public Sub ActivateTieBreak()
        ' Looks at direct children only and switches on User.IsActive for every child whose
        ' User.ShapeKind result is TieBreakRunner.
        For Each shp As Visio.Shape In Shape.Shapes
            If Globals.VisLib.ShapeHelper.GetCellResultStr(shp, "User.ShapeKind") = "TieBreakRunner" Then
                Globals.VisLib.ShapeHelper.SetCellResult(shp, "User.IsActive", 1, True)
            End If
        Next
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' ボールカウントのシェイプをボールカウント欄に直接描画する
    '------------------------------------------------------------------------------------------------------------
    Public Sub DropBallCount(kind As ViscoStencil.BallIDs)
        ' Uses the BatterBox stencil with AutoPosition, so the pin stays at (0, 0) and, unlike
        ' BallCount drops, NextPos and LastCount are left unchanged.
        DrawScoreMark(kind, DrawingPosition.AutoPosition, ViscoStencil.StencilIDs.BatterBox)
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' スコアモード作画用メソッド
    '------------------------------------------------------------------------------------------------------------

    Public Sub GetBoundsBottomLeft(ByRef pinX As Double, ByRef pinY As Double)
        ' Converts the masu's local origin (0, 0) to page coordinates and returns them through the
        ' ByRef arguments.
        Shape.XYToPage(0.0, 0.0, pinX, pinY)
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' ボールカウント（K,B,前カウントの右下へのボール,空振り,見逃し,振り逃げ）をマスに描画する
    '   スコアモード専用メソッド
    '------------------------------------------------------------------------------------------------------------
    Public Sub DrawBallCount(prm As DrawBallCount)
        'ボールカウントの作成
        Select Case prm.PlayRecordType
            ' Most pitch results stack in the ball-count column, while dead ball, foul attack,
            ' interference and batting-order marks go to the First position instead; any other
            ' record type draws nothing but still updates the counts.
            Case Baseball.PlayRecordType.Ball        'ボールカウントのボール
                DrawScoreMark(ViscoStencil.MarkIDs.Ball, DrawingPosition.BallCount)
            Case Baseball.PlayRecordType.BallIntentional
                DrawScoreMark(ViscoStencil.MarkIDs.BallIntentional, DrawingPosition.BallCount)
            Case Baseball.PlayRecordType.BuntFoul
                DrawScoreMark(ViscoStencil.MarkIDs.BuntFoul, DrawingPosition.BallCount)
            Case Baseball.PlayRecordType.BuntSwing
                DrawScoreMark(ViscoStencil.MarkIDs.BuntSwing, DrawingPosition.BallCount)
            Case Baseball.PlayRecordType.DeadBall
                DrawScoreMark(ViscoStencil.MarkIDs.DeadBall, DrawingPosition.First)
            Case Baseball.PlayRecordType.Foul
                DrawScoreMark(ViscoStencil.MarkIDs.Foul, DrawingPosition.BallCount)
            Case Baseball.PlayRecordType.FoulAttack
                DrawScoreMark(ViscoStencil.MarkIDs.FoulAttack, DrawingPosition.First)
            Case Baseball.PlayRecordType.Interfere
                DrawScoreMark(ViscoStencil.MarkIDs.Interfere, DrawingPosition.First)
            Case Baseball.PlayRecordType.MissOrder
                DrawScoreMark(ViscoStencil.MarkIDs.MissOrder, DrawingPosition.First)
            Case Baseball.PlayRecordType.StrikeLooking
                DrawScoreMark(ViscoStencil.MarkIDs.StrikeLooking, DrawingPosition.BallCount)
            Case Baseball.PlayRecordType.StrikeSwing
                DrawScoreMark(ViscoStencil.MarkIDs.StrikeSwing, DrawingPosition.BallCount)
        End Select

        'ストライクとボールをマスに反映する
        If IsNothing(prm.Strike) = False Then
            ' Strike and Ball are copied only when the record carries them, so a record without a
            ' count leaves the stored count as it was.
            Me.Strike = prm.Strike
        End If
        If IsNothing(prm.Ball) = False Then
            Me.Ball = prm.Ball
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' ボール事故（盗塁・牽制死での捕殺・封殺）によるボールカウントマークの描画
    ' スコアモード専用メソッド
    '------------------------------------------------------------------------------------------------------------
    Public Sub DrawBallCountFoulError(prm As PlayRecordKakeen2)
        ' The FoulError mark is stacked in the count column, and its Text user cell gets the first
        ' fielder of the flow plus "E"; for example a Flow(0) of 2 gives "2E".
        Dim kansho = DrawScoreMark(ViscoStencil.MarkIDs.FoulError, DrawingPosition.BallCount)
        Dim cellsKansho As New UserDefinedCells(kansho)
        Dim cellKanshoText As UserDefinedCell = cellsKansho.Row("Text")
        If IsNothing(cellKanshoText) = False Then
            cellKanshoText.SetValue(prm.Flow(0) & "E", True)
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' ボールカウント以外の来歴（四球でも空振りでも）が発生した時刻のマークを描画する
    '------------------------------------------------------------------------------------------------------------
    Public Sub DrawBallCountTimingMark(timing As OccasionCase, Optional ByVal isDeferExpanding As Boolean = False)
        ' tgtMasu starts as this masu and moves to the inning's last active masu only in the
        ' BeforeAfter case.
        Dim tgtMasu As Masu = Me
        ' num is the inning-wide timing counter; it is raised by one only when a timing string is
        ' actually written, then stored back at the end.
        Dim num = Inning.CheckNum
        Dim visShape As Visio.Shape

        Select Case timing
            ' Pitching and Balk run the same steps: raise the counter, drop a new Timing mark in
            ' the count column and write the counter's string on it.
            Case OccasionCase.Pitching            '放置すればタイミングをチェック時刻として採用される場合
                num += 1
                visShape = tgtMasu.DrawScoreMark(ViscoStencil.MarkIDs.Timing, DrawingPosition.BallCount)
                visShape.Text = timingString(num)
            Case OccasionCase.BeforeAfter          'タイミングを前項目から持ち越す場合
                ' A zero NextPos means nothing has been stacked in this masu's count column yet,
                ' so the timing goes to the previous active masu; isDeferExpanding forces that
                ' choice too.
                If NextPos = 0 Or isDeferExpanding = True Then
                    tgtMasu = Inning.LastActiveMasu()
                End If
                ' With no recorded last entry there is nothing to stamp, so a new Timing mark is
                ' dropped just as in the Pitching case.
                If tgtMasu.LastCount = "" Then                      '前項目がない場合の特殊処理
                    num += 1
                    visShape = tgtMasu.DrawScoreMark(ViscoStencil.MarkIDs.Timing, DrawingPosition.BallCount)
                    visShape.Text = timingString(num)
                Else                                                     '前項目シェイプを書き換える場合
                    ' LastCount holds a NameID, so the previous count shape is fetched by name
                    ' from the target masu's children.
                    visShape = tgtMasu.Shape.Shapes.Item(tgtMasu.LastCount)
                    ' Only a previous mark with empty text gets the timing string; if it already
                    ' shows one, the counter stays unchanged.
                    If visShape.Text.Length = 0 Then                 'マークがない(Know,Count,Pitch,Pinchのいづれか)場合
                        num += 1
                        visShape.Text = timingString(num)
                    End If
                End If
            Case OccasionCase.Balk           '他項目の有無に関わらず、必ず時刻が刻まれる場合
                num += 1
                visShape = tgtMasu.DrawScoreMark(ViscoStencil.MarkIDs.Timing, DrawingPosition.BallCount)
                visShape.Text = timingString(num)
        End Select

        ' Written back even when num is unchanged, so the Inning's CheckNum always matches the
        ' last string written.
        Inning.CheckNum = num
    End Sub

    '------------------------------------------------------------------------------------------------------------
    ' 盗塁をマスに描画する
    '------------------------------------------------------------------------------------------------------------
    Public Sub DrawRunnerAdvance(advType As AdvanceType, advNum As Integer, Optional because As Integer = 0, _
                                 Optional prm As PlayRecord = Nothing, Optional earnedRun As Boolean = False, _
                                 Optional isNoDaten As Boolean = False, Optional ByVal [continue] As Boolean = False)
        Dim i As Integer
        ' Works on a local copy of the base (0 for batter, 1 to 3 on base, 4 for home) and stores
        ' it back only at the end.
        Dim curRunner = Me.Runner
        Dim shp As Visio.Shape

        'ランナーを進塁させる

        Select Case advType
            Case AdvanceType.Steal
                ' A steal draws a base-line segment for every base passed, from the next base up
                ' to the arrival base; casting the number to DrawingPosition relies on First to
                ' Home having the values 1 to 4.
                For i = curRunner + 1 To curRunner + advNum
                    shp = DrawScoreMark(ViscoStencil.MarkIDs.BaseLine, CType(i, DrawingPosition))
                    ' Each segment is turned by 90 degrees per base: position 1 gets 0 deg, 2 gets
                    ' 90 deg, 3 gets 180 deg, 4 gets 270 deg.
                    shp.Cells("Angle").FormulaForce = CStr((i - 1) * 90) + " deg"
                Next
            Case AdvanceType.TieBreakRunner    '進塁なし　但し例外として打撃完了
                '描画すべきものはない
            Case Else                                                        'シングルヒットなど、それ以外は無条件成功
                ' Other advances draw one arrow fewer than a steal; for example a batter (0) with
                ' advNum 2 gets a single arrow at position 1, and the BatterNo mark at position 2
                ' closes the path.
                For i = curRunner + 1 To curRunner + advNum - 1           '進塁の動画
                    If [continue] Then
                        shp = DrawScoreMark(ViscoStencil.MarkIDs.ContinueCuv, CType(i, DrawingPosition))
                    Else
                        shp = DrawScoreMark(ViscoStencil.MarkIDs.AdvanceArrow, CType(i, DrawingPosition))
                    End If
                    shp.Cells("Angle").FormulaForce = CStr((i - 1) * 90) + " deg"
                    ' Arrowheads are switched off on all but the last arrow, so only the segment
                    ' before the arrival base shows a head.
                    If i < curRunner + advNum - 1 AndAlso [continue] = False Then
                        shp.Cells("User.Arrow").ResultIUForce = 0
                    End If
                Next
                ' After the For loop, i equals curRunner + advNum (or curRunner + 1 when the loop
                ' body never ran), so the ContinueLine is drawn at the arrival base.
                If [continue] Then
                    shp = DrawScoreMark(ViscoStencil.MarkIDs.ContinueLine, CType(i, DrawingPosition))
                    shp.Cells("Angle").FormulaForce = CStr((i - 1) * 90) + " deg"
                End If
        End Select

        ' endPosition is the arrival base; a total of 4 means the runner reached home.
        curRunner += advNum
        Dim endPosition As DrawingPosition = CType(curRunner, DrawingPosition)

        Select Case advType
            Case AdvanceType.Anda, AdvanceType.NotAnda, AdvanceType.Push, AdvanceType.NormalAdvance
                shp = DrawScoreMark(ViscoStencil.MarkIDs.BatterNo, endPosition)
                shp.Text = because.ToString
                ' NoDaten is written only when home is reached: 1 for isNoDaten, otherwise 0, with
                ' the circle on the batter number switched on.
                If curRunner = 4 Then                                     '第4ベースまで辿り着いたときだけ　不足だけは常に描画
                    If isNoDaten Then
                        NoDaten = 1
                    Else
                        NoDaten = 0
                        shp.Cells("User.Circle").ResultIUForce = 1
                    End If
                End If
            Case AdvanceType.Steal
                shp = DrawScoreMark(ViscoStencil.MarkIDs.Steal, endPosition)
                shp.Text = timingString(Me.Inning.CheckNum)
            Case AdvanceType.WildPitch, AdvanceType.WildPitchRunaway
                shp = DrawScoreMark(ViscoStencil.MarkIDs.WildPitch, endPosition)
                shp.Text = timingString(Me.Inning.CheckNum)
            Case AdvanceType.PassBall, AdvanceType.PassBallRunaway
                shp = DrawScoreMark(ViscoStencil.MarkIDs.PassBall, endPosition)
                shp.Text = timingString(Me.Inning.CheckNum)
            Case AdvanceType.Obstraction
                shp = DrawScoreMark(ViscoStencil.MarkIDs.Obstruction, endPosition)
                ' prm has to be a PlayRecordAdvance here, and in the Sissaku/Soukyuu case below;
                ' the TieBreakRunner case needs a PlayRecordTiebreak.
                shp.Text = "OB" + CInt(DirectCast(prm, PlayRecordAdvance).Fielder).ToString
            Case AdvanceType.Sissaku, AdvanceType.Soukyuu
                shp = DrawScoreMark(ViscoStencil.MarkIDs.SmallDefenseNo, endPosition)
                writeSissakuText(shp, DirectCast(prm, PlayRecordAdvance))
            Case AdvanceType.Balk
                shp = DrawScoreMark(ViscoStencil.MarkIDs.Balk, endPosition)
                shp.Text = timingString(Me.Inning.CheckNum)
            Case AdvanceType.TieBreakRunner
                shp = DrawScoreMark(ViscoStencil.MarkIDs.TieBreakRunner, endPosition)
                shp.Text = DirectCast(prm, PlayRecordTiebreak).Mark
        End Select
        
        'スコアの描画
        If curRunner = 4 Then
            ' Reaching home clears the runner, draws the score mark at Center and stores the
            ' inning's current record number; Score becomes 6 for an earned run and 5 otherwise.
            curRunner = 0
            '得点の描画（クリアが前提）
            shp = DrawScoreMark(ViscoStencil.MarkIDs.Score, DrawingPosition.Center)                      '得点を描画
            ScoreRecordNo = Inning.RecordNum
            If earnedRun = True Then
                Score = 6
            Else
                Score = 5
            End If
        End If

        Me.Runner = curRunner
    End Sub

    '---------------------------------------------------------------------------------------------------------------
    ' ランナーのアウトケースをマスに描画するメソッド
    '---------------------------------------------------------------------------------------------------------------
    Public Sub DrawRunnerOut(prm As PlayRecordOut)

        ' The out is drawn at the base the runner was heading for, one past the current Runner
        ' value.
        Dim outBase As Integer = Me.Runner + 1
        Dim t As String = ""
        Dim c As String = Nothing

        Dim shp As Visio.Shape = DrawScoreMark(ViscoStencil.MarkIDs.SmallDefenseNo, CType(outBase, DrawingPosition))
        Dim sh As New ShapeSheet(shp)
        Dim cells As UserDefinedCells = sh.UserDefinedCells

        Dim startPoint As Integer = 0               'ボールフローの数を基点数に換算しておく
        Dim num As Integer = 0

        ' Counts the flow entries up to the first zero, with at most nine; a full flow leaves num
        ' at 9.
        For num = 0 To 8
            If prm.BallFlow(num) = 0 Then
                Exit For
            End If
        Next
        startPoint = num

        ' A dash is put before the last fielder, so flow {6, 4, 3} gives "64-3", and a single
        ' fielder {6} gives "-6".
        For num = 0 To startPoint - 1
            If num = startPoint - 1 Then
                t += "-"
            End If
            t += CStr(prm.BallFlow(num))
        Next

        Select Case prm.Reason
            Case 0, 1
                ' Font size follows text length: 5 characters give 10 pt, 6 to 8 give 9 pt, 9 to
                ' 11 give 8 pt, and anything shorter or longer gives 12 pt; "64-3" has 4
                ' characters and so gets 12 pt.
                Select Case t.Length - 5                        'UCを基準に形状を分ける
                    Case 0
                        c = "10 pt"
                    Case 1, 2, 3
                        c = "9 pt"
                    Case 4, 5, 6
                        c = "8 pt"
                    Case Else
                        c = "12 pt"
                End Select
                ' Texts longer than 6 characters break before their last four characters;
                ' "5346-13" becomes "534" and "6-13" on two lines.
                If t.Length > 6 Then
                    t = t.Substring(0, t.Length - 4) + vbNewLine + t.Substring(t.Length - 4)
                End If
            Case 2, 3
                ' For reasons 2 and 3 the timing string goes into User.Row_1 as a quoted string
                ' formula.
                shp.Cells("User.Row_1").FormulaForce = """" + timingString(Me.Inning.CheckNum) + """"
                ' The size shrinks half a point per character: "4-6" (3 characters) gives 9.5 pt.
                c = CStr(11 - t.Length * 0.5) + " pt"
                Select Case prm.Reason
                    Case 2
                        t = "CS" + vbNewLine + "(" + t + ")"
                    Case 3
                        t = "ヶ" + vbNewLine + "(" + t + ")"
                End Select
            Case 4
                c = "12 pt"
                ' Reason 4 shows "IP" plus the fielder number, or only "IP" without a fielder; the
                ' fielder is also written into the first flow slot after the text is built.
                t = "IP" + If(prm.Fielder.HasValue, CStr(CInt(prm.Fielder.Value)), Nothing)
                prm.BallFlow(0) = prm.Fielder
        End Select
        shp.Text = t

        ' The touch-out or force-out mark goes into the TO cell only when the out type matches and
        ' that mark is switched on in G_Settings; a shape without a TO row is left alone.
        Dim objTO As UserDefinedCell = cells.Row("TO")
        If IsNothing(objTO) = False Then
            If prm.OutType = OutType.TouchOut And G_Settings.TouchOut Then
                objTO.SetValue(G_Settings.TouchOutMark, True)
            End If
            If prm.OutType = OutType.ForceOut And G_Settings.ForceOut Then
                objTO.SetValue(G_Settings.ForceOutMark, True)
            End If
        End If

        shp.Cells("Char.Size").Formula = c
        ' Reason 1 adds a ContinueLine at the out base, rotated in the same 90-degrees-per-base
        ' steps used for advance marks.
        If prm.Reason = 1 Then
            '盗塁死の場合、盗塁記録の矢印消去
            shp = DrawScoreMark(ViscoStencil.MarkIDs.ContinueLine, CType(outBase, DrawingPosition))
            ' Same rotation rule as in DrawRunnerAdvance: (base - 1) * 90 degrees.
            shp.Cells("Angle").FormulaForce = CStr((outBase - 1) * 90) + " deg"
        End If
    End Sub
    '---------------------------------------------------------------------------------------------------------------
    ' アウトカウントのマスへの描画
    '---------------------------------------------------------------------------------------------------------------
    Public Sub DrawOutCount(outCount As Integer)
        ' The out count is also stored in Score and used directly as the master ID of the mark
        ' dropped at Center.
        Me.Inning.OutCount = outCount
        Score = outCount
        Runner = 0
        DrawScoreMark(outCount, DrawingPosition.Center)
    End Sub

    '---------------------------------------------------------------------------------------------------------------
    ' マークをマスに描画するメソッド
    '---------------------------------------------------------------------------------------------------------------
    Public Function DrawScoreMark(masterId As Integer, pos As DrawingPosition, _
                                  Optional stencilId As ViscoStencil.StencilIDs = ViscoStencil.StencilIDs.ScoreMark) As Visio.Shape


        ' A new ViscoStencil wrapper is built on every call, and the master is taken from it by
        ' ID.
        Dim stencil As New ViscoStencil(MyShape.Application, stencilId)
        Dim master As Visio.Master = stencil.Master(masterId)
        Dim pinX As Double
        Dim pinY As Double

        Select Case pos
            ' AutoPosition sets no pin, so the master is dropped at the masu's local (0, 0).
            Case DrawingPosition.AutoPosition
            Case DrawingPosition.First
                ' Fixed pins inside the masu: First and Second share one X, Third and Home share a
                ' smaller X, and Center lies between them.
                pinX = 0.8267716535433072
                pinY = 0.15748031496062992
            Case DrawingPosition.Second
                pinX = 0.8267716535433072
                pinY = 0.6299212598425197
            Case DrawingPosition.Third
                pinX = 0.35433070866141736
                pinY = 0.6299212598425197
            Case DrawingPosition.Home
                pinX = 0.35433070866141736
                pinY = 0.15748031496062992
            Case DrawingPosition.Center
                pinX = 0.5905511811023623
                pinY = 0.3937007874015748
            Case DrawingPosition.MemberChangeLine
                pinX = 0.909448818897638
                pinY = 0.07480314960629922
            Case DrawingPosition.BallCount
                ' The master's height is read so that the mark can be stacked right after the
                ' previous count entry.
                Dim sh As New ShapeSheet(stencil.MasterShape(masterId))
                Dim height = sh.ShapeTransform.GetHeightResult
                Dim posPrev As Double = Me.NextPos             '引き継がれたポジションは前マスの他マークとの接続のために必要
                Dim posUnder As Double = 0.7774015748031496                        '次のマス位置まで書く
                pinX = 0.0984251968503937
                ' Worked example: NextPos 0.8 and height 0.1 give 0.7774 - 0.8 - 0.05 = -0.0726,
                ' so the loop moves one column right to pinY 0.7148, and NextPos becomes 0.9.
                pinY = posUnder - posPrev - height * 0.5        '前マスコネクトから自分のサイズを差し引く
                ' Each pass moves one column step right and one column height up; a large NextPos
                ' can wrap more than once, e.g. 1.6 wraps twice.
                Do While pinY <= 0
                    pinX += 0.0984251968503937
                    pinY += 0.7874015748031497
                    ' When wrapping overshoots the top limit the pin is clamped and the gap is
                    ' added to posPrev: NextPos 0.76 and height 0.04 give -0.0026, then 0.7848,
                    ' clamped to 0.7380, with posPrev raised by 0.0468.
                    If posUnder - 0.03937007874015748 < pinY Then           'マスのはるか下に突き抜けた場合もチェック
                        posPrev += pinY - (posUnder - 0.03937007874015748)
                        pinY = posUnder - 0.03937007874015748
                    End If
                Loop
                ' NextPos keeps growing past one column height, which is what lets later calls
                ' keep wrapping into later columns.
                Me.NextPos = posPrev + height                'ポジション保持の場合はその意を含む

            Case DrawingPosition.Change                 '左下
                pinX = 0.01968503937007874
                pinY = 0.01968503937007874
            Case DrawingPosition.FielderName
                pinX = 0.1968503937007874
                pinY = 0.7874015748031497
            Case DrawingPosition.BatterName
                pinX = 0.01968503937007874
                pinY = 0.05905511811023623
            Case DrawingPosition.RunnerCircle1
                pinX = 0.8070866141732284
                pinY = 0.3937007874015748
            Case DrawingPosition.RunnerCircle2
                pinX = 0.5905511811023623
                pinY = 0.610236220472441
            Case DrawingPosition.RunnerCircle3
                pinX = 0.37401574803149606
                pinY = 0.3937007874015748
        End Select

        ' The master is dropped into the masu group, so pin values are in the masu's local
        ' coordinates.
        Dim drtd As Visio.Shape = MyShape.Drop(master, pinX, pinY)
        If pos = DrawingPosition.BallCount Then
            ' Only count-column drops update LastCount, which later timing marks use to find the
            ' previous entry.
            LastCount = drtd.NameID                             '前項目シェイプを記録
        End If
        ' With StrikeOutMark set to 1 in G_Settings, a BuntFailure mark from the ScoreMark stencil
        ' gets its text overridden.
        If stencilId = ViscoStencil.StencilIDs.ScoreMark And _
            masterId = ViscoStencil.MarkIDs.BuntFailure And _
            G_Settings.StrikeOutMark = 1 Then
            drtd.Text = "◆Ｋ"
        End If
        Return drtd
    End Function

    '---------------------------------------------------------------------------------------------------------------
    ' 打席結果をマスに描画するメソッド
    '---------------------------------------------------------------------------------------------------------------
    Public Sub DrawBattingResult(prm As PlayRecordKakeen2)
        Dim i As Integer
        ' The play is drawn as one DefenseNo shape at First, and its text parts go into that
        ' shape's User cells.
        Dim shp As Visio.Shape = DrawScoreMark(ViscoStencil.MarkIDs.DefenseNo, DrawingPosition.First)
        Dim sh As New ShapeSheet(shp)
        Dim cells As UserDefinedCells = sh.UserDefinedCells

        Dim t1 As String = ""
        Dim t2 As String = ""
        Dim t3 As String = ""

        ' A foul fly starts t1 with "f"; flow codes 10 to 13 become the two-digit strings "56",
        ' "43", "78", "89", and other values are written as their number.
        If prm.IsFair = False Then t1 = "f"
        ' Only Flow(0) goes through this mapping; later flow entries are written with CStr as they
        ' are.
        Select Case prm.Flow(0)
            Case 10
                t1 += "56"
            Case 11
                t1 += "43"
            Case 12
                t1 += "78"
            Case 13
                t1 += "89"
            Case Else
                t1 += CStr(prm.Flow(0))
        End Select
        ' For an error (Sissaku) on the first fielder with no return flow and no second fielder,
        ' "E" goes right after the first fielder.
        If prm.Result = KakeenResult.Sissaku And prm.ErrorFlow = 1 And prm.ReturnFlow(0) = 0 And prm.Flow(1) = 0 Then
            t1 += "E"
        End If

        ' Middle fielders are added to t1 and the last one goes into t2 with a dash; for example
        ' Flow {6, 3} with a flowNum of 2 gives t1 "6" and t2 "-3".
        Dim flowNum = AppTools.FlowCount(prm.Flow.ToArray)
        For i = 1 To flowNum - 1
            If i < flowNum - 1 Then
                t1 += CStr(prm.Flow(i))
            Else
                If prm.Result = KakeenResult.Sissaku And prm.ErrorFlow = 0 Then
                    t1 += "E"
                End If
                ' For an error, ErrorFlow 0 puts "E" at the end of t1 before the last fielder, and
                ' ErrorFlow 1 puts it after the last fielder in t2.
                t2 = "-" + CStr(prm.Flow(i))
                If prm.Result = KakeenResult.Sissaku And prm.ErrorFlow = 1 Then
                    t2 += "E"
                End If
            End If
        Next
        If prm.Pass > 0 Then
            t1 += "-"
        End If
        ' The return throw goes into t3, e.g. "5-4"; with a single return fielder it becomes "
        ' -5", and "E" is added depending on ErrorFlow for an error play.
        If prm.ReturnFlow(0) > 0 Then
            t3 = prm.ReturnFlow(0).ToString
            If prm.Result = KakeenResult.Sissaku And (prm.ErrorFlow = 0 Or prm.ReturnFlow(1) = 0) Then
                t3 += "E"
            End If
            If prm.ReturnFlow(1) > 0 Then
                t3 += "-" + prm.ReturnFlow(1).ToString
                If prm.Result = KakeenResult.Sissaku And prm.ErrorFlow = 1 Then
                    t3 += "E"
                End If
            Else
                t3 = " -" + t3
            End If
        End If
        
        'スコア関連
        cells.Row("BallLine").SetValue(CInt(prm.BallLine))
        ' The text parts are written as string formulas; TextFC gets "True" or "False" for the
        ' Yasen result.
        cells.Row("DropPoint").SetValue(CInt(prm.DropPoint))
        cells.Row("Text1").SetValue(t1, True)
        cells.Row("Text2").SetValue(t2, True)
        cells.Row("Text3").SetValue(t3, True)
        cells.Row("TextFC").SetValue((prm.Result = KakeenResult.Yasen).ToString, True)
        Dim objTO As UserDefinedCell = cells.Row("TO")

        If IsNothing(objTO) = False Then
            If G_Settings.TouchOut = True And prm.OutType = OutType.TouchOut Then
                objTO.SetValue(G_Settings.TouchOutMark, True)
            End If
            If G_Settings.ForceOut = True And prm.OutType = OutType.ForceOut Then
                objTO.SetValue(G_Settings.ForceOutMark, True)
            End If
        End If

        ' Sacrifice is 1 for Gihi, Gida, GidaSippai or IsGidaGarami, 2 for Foul, and otherwise
        ' left as the master has it.
        If prm.Result = KakeenResult.Gihi Or prm.IsGidaGarami _
            Or prm.Result = KakeenResult.Gida _
            Or prm.Result = KakeenResult.GidaSippai Then
            cells.Row("Sacrifice").SetValue(1)
        Else
            If prm.Result = KakeenResult.Foul Then
                cells.Row("Sacrifice").SetValue(2)
            End If
        End If

        'スコア以外の描画
        Select Case prm.Result
            ' Infield hit and bunt hit add their own mark at First on top of the DefenseNo shape.
            Case KakeenResult.NaiyaAnda
                DrawScoreMark(ViscoStencil.MarkIDs.InfieldHit, DrawingPosition.First)                 '内野安打のマークを描画
            Case KakeenResult.BuntHit
                DrawScoreMark(ViscoStencil.MarkIDs.BuntHit, DrawingPosition.First)                 'バントヒットのマークを描画
        End Select

    End Sub

    '---------------------------------------------------------------------------------------------------------------
    ' 振り逃げの結果をマスに描画するメソッド
    '---------------------------------------------------------------------------------------------------------------
    Public Sub DrawRunawayResult(prm As PlayRecordRunaway)
        ' The Runaway mark is dropped first; its text depends on the outcome.
        Dim t As String = Nothing
        Dim shp As Visio.Shape = DrawScoreMark(ViscoStencil.MarkIDs.Runaway, DrawingPosition.First)

        ' A safe runaway shows "KW" for a wild pitch or "KP" for a passed ball; any other reason
        ' writes Nothing, which leaves the text empty.
        Select Case prm.Result
            Case PlayRecordRunaway.ResultKind.Safe                 '振り逃げで出塁
                Select Case prm.Reason
                    Case PlayRecordRunaway.ReasonKind.WildPitch
                        t = "KW"
                    Case PlayRecordRunaway.ReasonKind.PassBall
                        t = "KP"
                End Select
                shp.Text = t
            Case PlayRecordRunaway.ResultKind.Out                   '振り逃げで捕殺
                ' An out shows "K" plus the fielders: flow {2, 3} gives "K2-3", and {2} gives
                ' "K2".
                t = "K" + CStr(prm.BallFlow(0))
                If prm.BallFlow(1) > 0 Then
                    t += "-" + CStr(prm.BallFlow(1))
                End If
                shp.Text = t

        End Select
    End Sub

    '---------------------------------------------------------------------------------------------------------------
    ' 守備妨害(捕手・野手)結果をマスに描画するメソッド
    '---------------------------------------------------------------------------------------------------------------
    Public Sub DrawDefInterfere(prm As PlayRecordDefInterfere)
        ' The play is written as "IP" plus the fielder number on a small defense number mark at
        ' First.
        Dim shp As Visio.Shape = DrawScoreMark(ViscoStencil.MarkIDs.SmallDefenseNo, DrawingPosition.First)

        shp.Text = "IP" + CStr(prm.FieldPlayer)
    End Sub

    ''' <summary>
    ''' Builds the fielder text for error and Soukyuu advances using the same count and size rules
    ''' as DrawRunnerOut.
    ''' </summary>
    Private Sub writeSissakuText(visShape As Visio.Shape, prm As PlayRecordAdvance)
        Dim c As String
        Dim t As String = ""

        Dim startPoint As Integer = 0               'ボールフローの数を基点数に換算しておく
        Dim num As Integer = 0

        ' Counts the flow entries up to the first zero, with at most nine.
        For num = 0 To 8
            If prm.BallFlow(num) = 0 Then
                Exit For
            End If
        Next
        startPoint = num

        For num = 0 To startPoint - 1
            ' The num > 0 test means a single fielder has no dash: {5} gives "5", and {6, 4, 3}
            ' gives "64-3".
            If num > 0 And num = startPoint - 1 Then
                t += "-"
            End If
            t += CStr(prm.BallFlow(num))
            ' The "E" follows the fielder at ErrorFlowIndex, but only for Sissaku; flow {6, 4, 3}
            ' with index 1 gives "64E-3".
            If num = prm.ErrorFlowIndex And prm.Reason = AdvanceReason.Sissaku Then
                t += "E"
            End If
        Next

        ' A Soukyuu advance is wrapped in parentheses, which adds two to the length used for
        ' sizing.
        If prm.Reason = AdvanceReason.Soukyuu Then
            t = "(" + t + ")"
        End If

        ' These ranges are the same as the length - 5 ranges in DrawRunnerOut: "64E-3" has 5
        ' characters and gets 10 pt, "5E" gets 12 pt.
        Select Case t.Length
            Case 5
                c = "10 pt"
            Case 6, 7, 8
                c = "9 pt"
            Case 9, 10, 11
                c = "8 pt"
            Case Else
                c = "12 pt"
        End Select

        ' Long text breaks before its last four characters, as in DrawRunnerOut.
        If t.Length > 6 Then
            t = t.Substring(0, t.Length - 4) + vbNewLine + t.Substring(t.Length - 4)
        End If

        visShape.Text = t
        visShape.Cells("Char.Size").Formula = c

    End Sub
    '----------------------------------------------------------------------------------------------------------------
    '　試合時間・ランナー・打撃時間などのシェイプに記入する時刻の文字列を返す
    '----------------------------------------------------------------------------------------------------------------
    Private Function timingString(checkNum As Integer) As String
        ' Values below 3 are written as that many "’" marks: 2 gives "’’", and 0 gives an empty
        ' string.
        If checkNum < 3 Then
            Return "".PadLeft(checkNum, "’")
        Else
            ' From 3 on, each full five becomes one "゜" and the rest stay as "’": 7 gives "゜’’",
            ' 10 gives "゜゜", and 3 gives "’’’".
            Dim cnt = checkNum \ 5
            checkNum -= cnt * 5
            Return "".PadLeft(cnt, "゜") + "".PadLeft(checkNum, "’")
        End If
    End Function

    '----------------------------------------------------------------------------------------------------------------
    '　打選変更をマスに描画する
    '----------------------------------------------------------------------------------------------------------------
    Public Sub DrawMemberChange(prm As PlayRecordMemberChange)

        ' Every mode sets MemberChanged at the end, including modes that draw nothing.
        Select Case prm.Mode
            Case MemberChangeMode.PinchHitter               '代打　マスシェイプは新マスのシェイプを利用（前シェイプは消える）
                Dim objPH As PlayerBase = Nothing
                ' The loop stops at the first member whose Order is above 10; if none qualifies,
                ' objPH keeps the last member visited.
                For Each objPH In prm.ChangingMembers
                    If objPH.Order > 10 Then
                        Exit For
                    End If
                Next
                ' A masu holds one pinch-hitter name shape: the first change creates it, and later
                ' ones add a line to it.
                Dim visShape = getPinchHitterShape(Me.Shape)
                Dim visText As Visio.Shape
                If IsNothing(visShape) Then
                    ' The blue line goes to the lower-left Change pin, and the name shape is then
                    ' tied to a new control handle on the masu.
                    visText = DrawScoreMark(ViscoStencil.MarkIDs.BlueLine, DrawingPosition.Change)    'この場ではマスシェイプの作成に留める
                    visShape = DrawScoreMark(ViscoStencil.MarkIDs.Batter, DrawingPosition.BatterName)
                    visShape.Text = objPH.Name
                    setControlHandle(Me.Shape, visShape)
                Else
                    visShape.Text = visShape.Text + vbNewLine + objPH.Name
                End If
            Case MemberChangeMode.PinchRunner                               'ランナー[何塁]にランナー出現
                Dim objPR As PlayerBase = Nothing
                For Each objPR In prm.ChangingMembers
                    If objPR.Order > 10 Then
                        Exit For
                    End If
                Next
                ' Picks the pinch runner the same way as the pinch hitter, then draws the name at
                ' the runner circle of the current base.
                Dim visText = DrawScoreMark(ViscoStencil.MarkIDs.BlueLine, DrawingPosition.Change)    'この場ではマスシェイプの作成に留める
                ' Runner 1..3 maps onto DrawingPosition.RunnerCircle1..3, so Runner must be at least 1 here.
                Dim visShape = DrawScoreMark(ViscoStencil.MarkIDs.PinchRunner, CType(Me.Runner - 1 + DrawingPosition.RunnerCircle1, DrawingPosition))             '凡退塁0起算 /１塁起算に変換
                ' The name is tied to a control handle through User.X/User.Y instead of being
                ' pinned directly.
                visShape.Text = objPR.Name
                setControlHandle_ForPR(Me.Shape, visShape)
            Case MemberChangeMode.ChangeFielder, MemberChangeMode.ChangePitcher     '配置換・守備交代
                Dim t As String = ""
                Dim visText As Visio.Shape
                Dim visShape As Visio.Shape
                Dim objPC As PlayerBase

                ' Builds one line per member as position (or "DH"), name and batting order, with
                ' orders above 10 shown minus 10; e.g. "6 Name(3)".
                For Each objPC In prm.ChangingMembers
                    If objPC.Position = PlayerPosition.DesignatedHitter Then
                        t += "DH"
                    Else
                        t += CStr(objPC.Position)
                    End If
                    t += " " + objPC.Name
                    If objPC.Order > 10 Then
                        t += "(" + CStr(objPC.Order - 10) + ")" + vbLf
                    Else
                        t += "(" + CStr(objPC.Order) + ")" + vbLf
                    End If
                Next
                ' Trims the trailing line feed, so at least one changing member is needed.
                t = t.Substring(0, t.Length - 1)
                visText = DrawScoreMark(ViscoStencil.MarkIDs.RedLine, DrawingPosition.Change)
                Dim posPrev As Double = Me.NextPos        '引き継がれたポジションは前マスの他マークとの接続のために必要
                Dim posUnder As Double = 0.7874015748031497         '次のマス位置まで書く
                Dim pinX As Double = 0.01968503937007874
                ' Stacking works like the BallCount case but without the mark height, without
                ' adjusting posPrev, and without updating NextPos.
                Dim pinY As Double = posUnder - posPrev                 '前マスコネクトから自分のサイズを差し引く
                Do While pinY <= 0
                    pinX += 0.0984251968503937
                    pinY += 0.7874015748031497
                    If posUnder - 0.03937007874015748 < pinY Then           'マスのはるか下に突き抜けた場合もチェック
                        pinY = posUnder - 0.03937007874015748
                    End If
                Loop
                ' User.Pos stores how far below the top of the column the line sits, and the
                ' line's PinX is moved to the chosen column.
                visText.Cells("User.Pos").ResultIUForce = 0.7874015748031497 - pinY

                visText.Cells("PinX").ResultIUForce = pinX
                ' The top is lowered a little, then pushed below any fielder-change name already
                ' in this masu.
                pinY -= 0.016216535433070868
                ' getPositionOfDropFielderName returns the lowest bottom edge among existing
                ' fielder-change shapes, or the given value if that is lower.
                pinY = getPositionOfDropFielderName(Me.Shape, pinY)
                visShape = DrawScoreMark(ViscoStencil.MarkIDs.Pitcher, DrawingPosition.FielderName)
                visShape.Text = t
                ' The name shape's line is sized with a formula that names the red line by NameID,
                ' so it follows that shape's height.
                visShape.Cells("Geometry1.Y2").FormulaForce = "LocPinY-PinY+" + visText.NameID + "!Height+0.5 mm"
                ' The offset makes the control Y equal pinY minus half the name shape's height,
                ' which puts the dropped name just below the chosen point.
                setControlHandle(Me.Shape, visShape, 0.7874015748031497 - pinY + visShape.Cells("Height").ResultIU * 0.5)
        End Select
        ' Set for every mode, so the masu records that a change happened even when nothing was
        ' drawn.
        MemberChanged = True
    End Sub

    ''' <summary>
    ''' Returns the first child whose ShapeKind formula text matches the pinch-hitter value, or
    ''' Nothing if no child matches.
    ''' </summary>
    Private Function getPinchHitterShape(visShape As Visio.Shape) As Visio.Shape
        For Each visChildShape As Visio.Shape In visShape.Shapes
            Dim shpObj As New ShapeSheet(visChildShape)
            Dim cells As UserDefinedCells = shpObj.UserDefinedCells
            Dim cell As UserDefinedCell = cells.Row("ShapeKind")
            If IsNothing(cell) = False Then
                ' The comparison is on the formula text with quotes removed, so the string must
                ' match exactly.
                If cell.GetValueFormula(True) = "Solrivel.ViscoForBaseball2.Shape.PinchHitter" Then
                    Return visChildShape
                End If
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the lowest value among pos and every fielder-change child's bottom edge (PinY -
    ''' LocPinY) in masu coordinates.
    ''' </summary>
    Private Function getPositionOfDropFielderName(visShape As Visio.Shape, pos As Double) As Double
        For Each visChildShape As Visio.Shape In visShape.Shapes

            Dim shpObj As New ShapeSheet(visChildShape)
            Dim cells As UserDefinedCells = shpObj.UserDefinedCells
            Dim cell As UserDefinedCell = cells.Row("ShapeKind")
            If IsNothing(cell) = False Then
                If cell.GetValueFormula(True) = "Solrivel.ViscoForBaseball2.Shape.FielderChange" Then
                    ' PinY minus LocPinY gives the child's bottom when it is not rotated, so the
                    ' new name is placed below the lowest earlier one.
                    Dim newPos = visChildShape.Cells("PinY").ResultIU - visChildShape.Cells("LocPinY").ResultIU
                    If newPos < pos Then
                        pos = newPos
                    End If
                End If
            End If
        Next

        Return pos

    End Function

    ''' <summary>
    ''' Adds a control row on the masu at the text's current pin, lowered by offsetY, and then ties
    ''' the text's pin to it so that dragging the handle moves the text.
    ''' </summary>
    Private Sub setControlHandle(visShape As Visio.Shape, visText As Visio.Shape, Optional offsetY As Double = 0)
        Dim shObj As New ShapeSheet(visShape)
        Dim ctrls = shObj.Controls
        Dim ctrlName As String

        Dim pinX = visText.Cells("PinX").ResultIU
        Dim pinY = visText.Cells("PinY").ResultIU
        ' The control is created before the pins are overwritten, so it starts where the text was
        ' dropped.
        Dim ctrl As Control = ctrls.AddRow
        ctrl.SetX(pinX)
        ctrl.SetY(pinY - offsetY)
        ctrlName = visShape.NameID

        ' PinX and PinY become formulas referencing the control by the masu's NameID and the
        ' control's name, so the text follows that handle.
        visText.Cells("PinX").FormulaForce = ctrlName + "!Controls." + ctrl.GetName
        visText.Cells("PinY").FormulaForce = ctrlName + "!Controls." + ctrl.GetName + ".Y"
    End Sub

    ''' <summary>
    ''' Like setControlHandle, but the control sits a fixed amount above the text pin and the link
    ''' goes into User.X and User.Y instead of the pin.
    ''' </summary>
    Private Sub setControlHandle_ForPR(visShape As Visio.Shape, visText As Visio.Shape)
        Dim shObj As New ShapeSheet(visShape)
        Dim ctrls = shObj.Controls
        Dim ctrlName As String

        Dim pinX = visText.Cells("PinX").ResultIU
        Dim pinY = visText.Cells("PinY").ResultIU
        Dim ctrl As Control = ctrls.AddRow
        ctrl.SetX(pinX)
        ' The handle is raised above the runner name rather than being placed at its pin.
        ctrl.SetY(pinY + 0.03937007874015748)
        ctrlName = visShape.NameID

        ' The formula is the control position minus PinX plus LocPinX, which the shape's own
        ' formulas are left to use.
        visText.Cells("User.X").FormulaForce = ctrlName + "!Controls." + ctrl.GetName + "-PinX+LocPinX"
        visText.Cells("User.Y").FormulaForce = ctrlName + "!Controls." + ctrl.GetName + ".Y-PinY+LocPinY"
    End Sub


End Class
