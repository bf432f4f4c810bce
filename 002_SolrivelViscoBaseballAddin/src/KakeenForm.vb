' Collects one batted-ball play in a modal dialog and packs it into a PlayRecordKakeen2 through
' KakeenData2. Each radio-button, check-box and button handler writes its choice into the My*
' fields, often storing the control's TabIndex as the code, and then calls WriteStatus.
' WriteStatus rebuilds the status-bar text, decides whether OK is enabled and repaints the field
' picture through DrawGraphics. ClearSelect resets the fielder sequence, drop point and
' pinch-runner data and shows only the fielder buttons the current result allows, so changing the
' result often restarts entry. A typed command is parsed by KakeenCommand and replayed by
' SetCommand through the same controls, so it passes through the same handlers and checks as mouse
' input.
Imports Solrivel.Visco.Baseball

Friend Class KakeenForm

#Region "メンバ"
    ''' <summary>
    ''' Label for each position code stored in MyFlow, indexed 0 to 20 with 0 as empty. Codes 16 to
    ''' 20 reuse the texts of 7, 8, 9, 12 and 13, which matches the remapping KakeenData2 applies to
    ''' those codes.
    ''' </summary>
    Private positionString() As String = {"", _
                                          "１", "２", "３", "４", "５", "６", "７", "８", "９", "三遊間", "一・二塁間", "左中間", "右中間", "レフト線", "ライト線", _
                                          "７", "８", "９", "左中間", "右中間"}
    Private dropPointString() As String = {"", "左手前", "手前", "右手前", "左", "", "右", "左越え", "越え", "右越え"}
    ''' <summary>
    ''' Indexed by MyLine, which holds the TabIndex of the checked ball-line button; index 0 is
    ''' blank.
    ''' </summary>
    Private ballLineString() As String = {"", "ゴロ", "フライ", "ライナー"}

    ''' <summary>
    ''' Fielder sequence of the batted ball. Slot 0 is the first fielder or zone picked, slots 1 to
    ''' 8 are the following throws, and 0 marks an empty slot. Slots fill left to right, so the
    ''' first 0 ends the sequence both for drawing and for the status text.
    ''' </summary>
    Private MyFlow(8) As Integer
    ''' <summary>
    ''' Two-slot follow-up play, entered only after a pinch flow exists. Slot 0 is where the last
    ''' pinch flow ended, and slot 1 is a second fielder when the user clicked a different one.
    ''' </summary>
    Private MyReturnFlow(1) As Integer
    ''' <summary>
    ''' Set by the drop-point dialog on the first pick or by SetCommand; ClearSelect resets it to
    ''' Center.
    ''' </summary>
    Private MyDropPoint As DropPoint
    ''' <summary>
    ''' Holds the KakeenResult taken from the TabIndex of the checked result button.
    ''' </summary>
    Private MyResult As KakeenResult
    Private MyLine As BallLineType
    Private MyFair As Boolean
    Private MyErrorFlow As Integer  ' エラー時の選択位置 0:送球位置,1:捕球位置
    Private MyGidaGarami As Boolean
    Private MyOutType As OutType
    ''' <summary>
    ''' Number of RunnerPinchFlow entries recorded. Any value above 0 switches fielder clicks from
    ''' extending MyFlow to filling MyReturnFlow.
    ''' </summary>
    Private MyPass As Integer
    ''' <summary>
    ''' Created anew by every ClearSelect call. DrawGraphics reads it only once MyFlow(0) is above
    ''' 0, and a fielder pick can only set that after the Load handler has run ClearSelect.
    ''' </summary>
    Private MyRunnerPinchFlows As List(Of RunnerPinchFlow)
    Private _runnersStatus As Global.Solrivel.Visco.Baseball.RunContext
    ''' <summary>
    ''' One-shot flag from the InfieldFly preset. The next ClearSelect hides outfield buttons 7 to 9
    ''' and then resets the flag, so a later clear shows them again.
    ''' </summary>
    Private MyInfieldFlag As Boolean

    ''' <summary>
    ''' Settings read for the touch-out group and for skipping the drop-point dialog.
    ''' </summary>
    Private MyVs As ViscoSettings

    ''' <summary>
    ''' True only while SetCommand replays a command. During that time rabPosition_CheckedChanged
    ''' skips the drop-point dialog, so the parsed drop point is kept.
    ''' </summary>
    Private MyCommandInput As Boolean

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' Builds a new PlayRecordKakeen2 from the current fields on every read, so it reflects
    ''' whatever the dialog holds at that moment. IsEarnedRun is always set to False here.
    ''' </summary>
    Public ReadOnly Property KakeenData2() As PlayRecordKakeen2
        Get
            Dim p As New PlayRecordKakeen2
            p.Flow.AddRange(MyFlow)
            p.DropPoint = MyDropPoint
            ' Only slot 0 is remapped. Code 14 becomes 7 with DropPoint.Left and 15 becomes 9 with
            ' DropPoint.Right. Codes 16 to 18 drop by 9 (17 gives 8), and 19 and 20 drop by 7 (19
            ' gives 12). Codes 1 to 13 pass through with the stored drop point.
            Select Case MyFlow(0)
                Case 14
                    p.Flow(0) = 7
                    p.DropPoint = DropPoint.Left
                Case 15
                    p.Flow(0) = 9
                    p.DropPoint = DropPoint.Right
                Case 16 To 18
                    p.Flow(0) = p.Flow(0) - 9
                Case 19, 20
                    p.Flow(0) = p.Flow(0) - 7
            End Select
            p.ReturnFlow.AddRange(MyReturnFlow)
            If MyResult = KakeenResult.Honruida Then
                ' A home run picked in this dialog is always stored as KakeenResult.Honruida_ExtraAdv.
                p.Result = KakeenResult.Honruida_ExtraAdv
            Else
                p.Result = MyResult
            End If
            ' The error position is only kept for Sissaku; every other result stores -1.
            If MyResult = KakeenResult.Sissaku Then
                p.ErrorFlow = MyErrorFlow
            Else
                p.ErrorFlow = -1
            End If

            p.BallLine = MyLine
            p.IsFair = MyFair
            p.IsGidaGarami = MyGidaGarami
            p.Pass = MyPass
            p.RunnerPinchFlows = MyRunnerPinchFlows
            p.IsEarnedRun = False
            p.OutType = MyOutType
            Return p
        End Get
    End Property
#End Region

#Region "共通サブルーチン"

    ''' <summary>
    ''' 入力結果のイメージを描画する
    ''' </summary>
    Private Sub DrawGraphics(ByRef g As Graphics)
        ' Nothing is drawn until a first fielder or zone is chosen. The batted ball runs from the
        ' batter marker (getRab(0)) to slot 0, then each throw continues from where the previous
        ' segment ended, up to the first empty slot.
        If MyFlow(0) > 0 Then
            Dim pen As New Pen(Color.Blue)
            '打球
            Dim p1 As PointF = getPointFFromPos(0)
            Dim p2 As PointF = getPointFFromPos(MyFlow(0))
            ' isHonruida only changes the arc when MyLine is Fly, raising its start speed from
            ' 300/s to 450/s.
            drawParabola(g, pen, p1, p2, MyLine, MyResult = KakeenResult.Honruida)

            '送球
            Dim i As Integer
            For i = 1 To 8
                If MyFlow(i) > 0 Then
                    p1 = p2
                    p2 = getPointFFromPos(MyFlow(i))
                    drawParabola(g, pen, p1, p2, BallLineType.Pass)
                Else
                    Exit For
                End If
            Next

            '代走の誘導路
            If MyRunnerPinchFlows.Count > 0 Then
                ' Pinch flows are drawn in red. Each one starts at its own PinchFlow(0) rather
                ' than continuing from the batted-ball path, and stops at its first entry that is
                ' 0 or less.
                Dim runnerPinch As RunnerPinchFlow
                pen.Dispose()
                pen = New Pen(Color.Red)
                For Each runnerPinch In MyRunnerPinchFlows
                    p2 = getPointFFromPos(runnerPinch.PinchFlow(0))
                    For i = 1 To 8
                        If runnerPinch.PinchFlow(i) > 0 Then
                            p1 = p2
                            p2 = getPointFFromPos(runnerPinch.PinchFlow(i))
                            drawParabola(g, pen, p1, p2, BallLineType.Pass)
                        Else
                            Exit For
                        End If
                    Next
                Next
            End If

            '返球
            If MyReturnFlow(1) > 0 Then
                ' The return segment is drawn only when slot 1 is set, so a return play with only
                ' slot 0 shows no line.
                pen.Dispose()
                pen = New Pen(Color.Blue)
                p1 = getPointFFromPos(MyReturnFlow(0))
                p2 = getPointFFromPos(MyReturnFlow(1))
                drawParabola(g, pen, p1, p2, BallLineType.Pass)
            End If
            pen.Dispose()
        End If
    End Sub

    Private Function getPointFFromPos(ByVal pos As Integer) As PointF
        Dim rob As RadioButton = getRab(pos)
        ' Converts a position code to a drawing point from its radio button's location, adds
        ' Picture's own Left and Top, and shifts the result by (-2.5, -5.5). getRab returns
        ' Nothing outside 0 to 20, so callers must pass a code in that range.
        Dim p As New PointF(Picture.Left + rob.Left - 2.5, Picture.Top + rob.Top - 5.5)
        Return p
    End Function

    ''' <summary>
    ''' Draws the segment from p1 to p2 as 30 small circles, each lifted by a simulated height,
    ''' which gives a different arc for each ball-line type.
    ''' </summary>
    Private Sub drawParabola(ByRef g As Graphics, ByVal pen As Pen, ByVal p1 As PointF, ByVal p2 As PointF, ByVal lType As BallLineType, Optional ByVal isHonruida As Boolean = False)


        Dim s As Integer = 30           '描画用の分割数
        Dim FirstV As Single            'y方向の初速
        Dim SecondV As Single

        ' Values are start speed and per-step gravity in pixels, with s = 30. Fly gives FirstV 10
        ' and SecondV about -0.67, so the height peaks near 80 pixels at step 15 and is back near
        ' 10 at the end. Honruida fly and HomeRun give 15 and -1 and peak near 120. Liner peaks
        ' about a third as high as Fly, and Pass stays flat.
        Select Case lType
            Case BallLineType.Grounder
                ' Gravity here is five times the start speed divided by s: FirstV about 6.67 and
                ' SecondV about -1.11. The ball tops out near 23 pixels after six steps before
                ' coming down.
                FirstV = 200 / s
                SecondV = -(FirstV * 5) / s
            Case BallLineType.Fly
                If isHonruida Then
                    FirstV = 450 / s
                    SecondV = -(FirstV * 2) / s
                Else
                    FirstV = 300 / s
                    SecondV = -(FirstV * 2) / s
                End If

            Case BallLineType.Liner
                FirstV = 100 / s
                SecondV = -(FirstV * 2) / s
            Case BallLineType.HomeRun
                FirstV = 450 / s
                SecondV = -(FirstV * 2) / s
            Case BallLineType.Pass
                FirstV = 0
                SecondV = 0
        End Select

        ' h is the circle radius. x and y are the fixed per-step advance, so the 30 circles start
        ' at p1 and step evenly toward p2, with p2 itself never drawn.
        Dim h As Single = 2
        Dim x As Single = (p2.X - p1.X) / s
        Dim y As Single = (p2.Y - p1.Y) / s
        Dim v As Single = FirstV
        Dim p As PointF = p1
        Dim lenY As Single = 0

        For i As Integer = 0 To s - 1
            lenY = lenY + v     '高さに速度を加算
            v = v + SecondV     '速度を重力を加算 

            ' When the height reaches zero or below, the speed is reversed and halved, so a
            ' grounder makes smaller hops along the rest of the segment. On that step the circle
            ' sits at or slightly below the straight line.
            If lenY <= 0 Then
                v = v * -0.5    '最低点に来たら上昇方向に向きを変える
            End If

            ' The height is subtracted from Y because screen Y grows downward.
            g.DrawEllipse(pen, p.X - h, p.Y - h - lenY, 2 * h, 2 * h)
            p.X = p.X + x
            p.Y = p.Y + y
        Next

    End Sub

    ''' <summary>
    ''' Runs on every repaint of Picture, including the ones WriteStatus requests with Refresh.
    ''' </summary>
    Private Sub Picture_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture.Paint
        DrawGraphics(e.Graphics)
    End Sub

#End Region

#Region "     プロシージャ"

    ''' <summary>
    ''' Radio buttons checked here can raise their CheckedChanged handlers before Load. For that
    ''' reason MyVs and _runnersStatus are assigned first, since those handlers and WriteStatus read
    ''' them. Exceptions are reported through AppTools.ShowErrorMessage and not rethrown, so the
    ''' form can still be shown partly set up.
    ''' </summary>
    Public Sub New(ByVal defaultSelect As DefaultSelectType, ByVal runnersStatus As Visco.Baseball.RunContext)
        MyBase.new()

        Try

            ' この呼び出しはWindows フォーム デザイナで必要です。
            InitializeComponent()

            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            _runnersStatus = runnersStatus
            MyVs = Globals2.g_Settings

            ' MyResult is set before each Checked assignment. For HomeRun, when the check raises
            ' the result handler, the handler sees Honruida as the previous result and runs
            ' ClearSelect at once. The InfieldFly flag is consumed later by the ClearSelect in the
            ' Load handler.
            Select Case defaultSelect
                Case KakeenForm.DefaultSelectType.Kakeen
                    MyResult = KakeenResult.Out
                    rabOut.Checked = True
                    rabLineGrounder.Checked = True
                    rabFair.Checked = True
                Case KakeenForm.DefaultSelectType.HomeRun
                    MyResult = KakeenResult.Honruida
                    rabHonruida.Checked = True
                    rabLineFly.Checked = True
                    rabFair.Checked = True
                Case KakeenForm.DefaultSelectType.InfieldFly
                    MyResult = KakeenResult.Out
                    rabOut.Checked = True
                    rabLineFly.Checked = True
                    rabFair.Checked = True
                    MyInfieldFlag = True
            End Select

            '走者のいない塁の代走ボタンは非表示
            If Not _runnersStatus.ExistsRunnerOnBase(1) Then
                ' Each base without a runner hides its button and moves grpError and the buttons
                ' below it down 24 pixels. For example, with first and second both empty, grpError
                ' drops 48 and btnPass3 drops 48.
                grpError.Top = grpError.Top + 24
                btnPass3.Top = btnPass3.Top + 24
                btnPass2.Top = btnPass2.Top + 24
                btnPass1.Visible = False
            End If
            If Not _runnersStatus.ExistsRunnerOnBase(2) Then
                grpError.Top = grpError.Top + 24
                btnPass3.Top = btnPass3.Top + 24
                btnPass2.Visible = False
            End If
            If Not _runnersStatus.ExistsRunnerOnBase(3) Then
                grpError.Top = grpError.Top + 24
                btnPass3.Visible = False
            End If

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ClearSelect creates MyRunnerPinchFlows and sets fielder-button visibility for the result
    ''' chosen by the constructor.
    ''' </summary>
    Private Sub KakeenForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ClearSelect()
    End Sub


    ''' <summary>
    ''' Resets the fielder sequence, return play, drop point and pinch data while keeping MyResult,
    ''' MyLine and MyFair. It then rebuilds visibility and enabled states from MyResult and ends
    ''' with WriteStatus.
    ''' </summary>
    Private Sub ClearSelect()


        '軌道のクリア
        Array.Clear(MyFlow, 0, 9)
        ' The counts 9 and 2 are the full lengths of MyFlow and MyReturnFlow.
        Array.Clear(MyReturnFlow, 0, 2)
        MyDropPoint = DropPoint.Center
        MyPass = 0
        MyRunnerPinchFlows = New List(Of RunnerPinchFlow)

        '野手選択のクリア 表示の調整もする
        deselectRadioButton(Picture)
        ' The checked fielder is cleared first because setRadioButtonVisible never changes a
        ' checked button. Hits show positions and zones 1 to 15, Honruida only 16 to 20, NaiyaAnda
        ' and BuntHit only 1 to 6, and Foul none. Every other result shows 1 to 9.
        Select Case MyResult
            Case KakeenResult.Itiruida, KakeenResult.Niruida, KakeenResult.Sanruida
                setRadioButtonVisible(Picture, True, 1, 15)
                setRadioButtonVisible(Picture, False, 16, 20)
            Case KakeenResult.Honruida
                setRadioButtonVisible(Picture, False, 1, 15)
                setRadioButtonVisible(Picture, True, 16, 20)
            Case KakeenResult.NaiyaAnda, KakeenResult.BuntHit
                setRadioButtonVisible(Picture, True, 1, 6)
                setRadioButtonVisible(Picture, False, 7, 20)
            Case KakeenResult.Foul
                setRadioButtonVisible(Picture, False, 1, 20)
            Case Else
                setRadioButtonVisible(Picture, True, 1, 9)
                setRadioButtonVisible(Picture, False, 10, 20)
                ' The InfieldFly preset hides 7 to 9 just once. Clearing the flag here means the
                ' Clear button shows them again later.
                If MyInfieldFlag Then
                    setRadioButtonVisible(Picture, False, 7, 9)
                    MyInfieldFlag = False
                End If
        End Select

        'エラーの場合の表示と選択のクリア foulFly、gidaGarami以外の場合はgidaGarami不可
        grpError.Visible = (MyResult = Global.Solrivel.Visco.Baseball.KakeenResult.Sissaku)
        chkGidaGarami.Checked = False
        ' Only Sissaku and Yasen allow chkGidaGarami. Unchecking it above also raises its handler,
        ' which resets MyGidaGarami.
        chkGidaGarami.Enabled = (MyResult = Global.Solrivel.Visco.Baseball.KakeenResult.Sissaku) Or (MyResult = Global.Solrivel.Visco.Baseball.KakeenResult.Yasen)

        '失策の選択(送球者選択不可 捕球者選択)
        rabError2.Checked = True
        ' rabError1 stays disabled until WriteStatus sees a throw in MyFlow(1) or MyReturnFlow(1).
        rabError1.Enabled = False

        'ピンチプレイヤー選択(捕球位置選択が終わるまで入力不可)
        pnlPass.Enabled = False

        '代走関連の表示
        Select Case MyResult
            ' The pinch-runner panel is shown only for these five results, and it stays disabled
            ' until a first fielder is picked.
            Case KakeenResult.Sissaku, KakeenResult.Safe, KakeenResult.Out, KakeenResult.GidaSippai, KakeenResult.GidaSippaiOut
                pnlPass.Visible = True
            Case Else
                pnlPass.Visible = False
        End Select

        'タッチアウト関連の表示
        Select Case MyResult
            Case KakeenResult.Gida, KakeenResult.Gihi, KakeenResult.Out, KakeenResult.GidaSippaiOut
                ' The touch-out group needs either the TouchOut or the ForceOut setting. rabTouch0
                ' is rechecked so that MyOutType returns to its first choice.
                If MyVs.TouchOut Or MyVs.ForceOut Then
                    grpTouchOut.Visible = True
                    rabTouch0.Checked = True
                End If
            Case Else
                grpTouchOut.Visible = False
                rabTouch0.Checked = True
        End Select

        'OKボタン
        btnOK.Enabled = False

        ' WriteStatus turns OK back on only if the cleared state is already complete, which here
        ' is only the case for Foul.
        WriteStatus()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ClearSelect()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the hint in sbMessage, the summary in sbStatus and btnOK.Enabled from the fields,
    ''' then repaints. Every handler ends here. It reads the fields and changes only display and
    ''' enabled states.
    ''' </summary>
    Private Sub WriteStatus()

        ' OK is allowed by default and turned off when no first fielder or zone is chosen; Foul
        ' overrides this and is always allowed.
        Dim canOK As Boolean = True

        Dim s As String
        Dim i As Integer
        Dim flowCount As Integer
        ' Without a pinch flow, the hints ask first for the first fielder, then for throws while
        ' slot 0 is a fielder 1 to 9 and the flow is not full. Zones above 9 and FoulError get no
        ' throw hint. With a pinch flow, an Out with no throw asks for the fielder of the return
        ' play.
        If MyPass = 0 Then
            If MyFlow(8) = 0 Then
                If MyFlow(0) = 0 Then
                    canOK = False
                    Select Case MyResult
                        Case KakeenResult.Itiruida, KakeenResult.Niruida, KakeenResult.Sanruida
                            sbMessage.Text = "捕球した野手、または打球の落下点を選択してください。"
                        Case KakeenResult.Honruida
                            sbMessage.Text = "打球の落下点を選択してください。"
                        Case KakeenResult.Foul
                            sbMessage.Text = ""
                        Case Else
                            sbMessage.Text = "捕球した野手を選択してください。"
                    End Select

                ElseIf MyFlow(0) <= 9 Then
                    If MyResult = KakeenResult.FoulError Then
                        sbMessage.Text = ""
                    Else
                        sbMessage.Text = "送球があった場合は、送球先の野手を選択してください。"
                    End If
                Else
                    sbMessage.Text = ""
                End If
            Else
                '送球完了
                sbMessage.Text = ""
            End If

        Else
            If MyFlow(1) = 0 And MyReturnFlow(0) = 0 And MyResult = KakeenResult.Out Then
                sbMessage.Text = "返球があった場合は、刺殺者を選択してください。"
            Else
                sbMessage.Text = ""
            End If
        End If

        ' The summary starts with the checked result button's text up to its first '('. A result
        ' button must be checked, otherwise Text is read on Nothing.
        s = getCheckedRadioButton(grpResult).Text().Split("("c)(0)
        If MyResult = KakeenResult.Foul Then
            canOK = True
            sbMessage.Text = ""
        Else
            If chkGidaGarami.Checked Then
                s = "犠打" & s
            End If
            s = s & " : "
            If MyFair = False Then
                s = s & "ｆ"
            End If
            If MyFlow(0) > 0 Then
                s = s & positionString(MyFlow(0))
            Else
                canOK = False
            End If
            s = s & ballLineString(MyLine)
            ' An error charged to the catching fielder with no throw at all is marked right after
            ' the first fielder and ball line, giving for example '６ゴロＥ'.
            If MyResult = KakeenResult.Sissaku And MyErrorFlow = 1 And MyReturnFlow(0) = 0 And MyFlow(1) = 0 Then
                s = s & "Ｅ"
            End If

            ' rabPosition_CheckedChanged writes the next pick at index FlowCount, so this value is
            ' the number of filled slots; for {6, 4, 3, 0, ...} it is 3. An Out grounder then
            ' reads '... : ６ゴロ４－３': middle relays are appended without a dash, and only the last
            ' receiver gets '－'.
            flowCount = AppTools.FlowCount(MyFlow)
            For i = 1 To flowCount - 1
                If i < flowCount - 1 Then
                    If i > 0 Then
                        s = s & positionString(MyFlow(i))
                    End If
                Else
                    ' For Sissaku, ErrorFlow 0 puts 'Ｅ' after the thrower and ErrorFlow 1 puts it
                    ' after the receiver. With {6, 3} these read '６ゴロＥ－３' and '６ゴロ－３Ｅ'.
                    If MyResult = KakeenResult.Sissaku And MyErrorFlow = 0 Then
                        s = s & "Ｅ"
                    End If
                    s = s & "－" & positionString(MyFlow(i))   '送球者
                    If MyResult = KakeenResult.Sissaku And MyErrorFlow = 1 Then
                        s = s & "Ｅ"
                    End If
                End If

            Next

            ' With a pinch flow, the return play follows after '～': slot 0, an 'Ｅ' for a thrower
            ' error, then '－' and slot 1 when it is set, then an 'Ｅ' for a receiver error. When
            ' slot 0 is empty, positionString(0) adds nothing.
            If MyPass > 0 Then
                s = s & "～  "
                s = s & positionString(MyReturnFlow(0))
                If MyResult = KakeenResult.Sissaku And MyErrorFlow = 0 Then
                    s = s & "Ｅ"
                End If
                If MyReturnFlow(0) > 0 Then
                    If MyReturnFlow(1) > 0 Then
                        s = s & "－" & positionString(MyReturnFlow(1))   '送球者
                    Else
                        s = s & "－"
                    End If
                    If MyResult = KakeenResult.Sissaku And MyErrorFlow = 1 Then
                        s = s & "Ｅ"
                    End If
                End If
            End If

            'タッチアウト描画
            If grpTouchOut.Visible Then
                ' The out type is added only while the touch-out group is visible; CatchOut adds
                ' nothing.
                Select Case MyOutType
                    Case OutType.TouchOut
                        s = s & "タッチ"
                    Case OutType.ForceOut
                        s = s & "封殺"
                End Select
            End If
        End If

        'エラーのときは送球先の選択可能
        rabError1.Enabled = (MyFlow(1) > 0 Or MyReturnFlow(1) > 0)

        'ステータス設定
        sbStatus.Text = s

        btnOK.Enabled = canOK
        ' Refresh repaints Picture at once so that the drawn path matches the new fields.
        Picture.Refresh()

    End Sub

#End Region

#Region "RadioButtonイベント(打撃結果)"
    ''' <summary>
    ''' Runs for both the unchecked and the newly checked button of the group, and only the checked
    ''' one does any work. MyResult is taken from the button's TabIndex, so each result button's
    ''' TabIndex must equal its KakeenResult value.
    ''' </summary>
    Private Sub rabResult_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rabItiruida.CheckedChanged, rabNiruida.CheckedChanged, rabSanruida.CheckedChanged, rabHonruida.CheckedChanged, rabNaiyaAnda.CheckedChanged, rabBuntHit.CheckedChanged, rabSissaku.CheckedChanged, rabYasen.CheckedChanged, rabSafe.CheckedChanged, rabGida.CheckedChanged, rabGihi.CheckedChanged, rabOut.CheckedChanged, rabFoulResult.CheckedChanged, rabGidaSippai.CheckedChanged, rabGidaSippaiOut.CheckedChanged, rabFoulError.CheckedChanged
        Try
            Dim bFlowDeselect As Boolean
            Dim rob As RadioButton = CType(sender, RadioButton)
            If rob.Checked = False Then
                Exit Sub
            End If

            '選択時のフローの選択クリア
            If MyResult = KakeenResult.Honruida Or MyResult = KakeenResult.Foul Then
                bFlowDeselect = True
            End If

            ' The check above uses the previous result, so it must run before MyResult is
            ' overwritten here.
            MyResult = rob.TabIndex
            ' The current flow no longer fits, and everything is cleared, in these cases: entering
            ' Honruida or Foul; a bunt-type result with a fielder above 6 already chosen; another
            ' result with a zone above 9 in slot 0; or any recorded pinch flow. Otherwise entry
            ' continues, and only panels and visible buttons are adjusted.
            Select Case MyResult
                Case KakeenResult.Honruida, KakeenResult.Foul
                    bFlowDeselect = True
                Case KakeenResult.NaiyaAnda, KakeenResult.BuntHit
                    If (MyFlow(0) > 6 Or MyFlow(1) > 6) Then
                        bFlowDeselect = True
                    End If
                Case KakeenResult.Sissaku, KakeenResult.Yasen, KakeenResult.Safe, KakeenResult.Gida, KakeenResult.Gihi, KakeenResult.Out, KakeenResult.GidaSippai, KakeenResult.GidaSippaiOut, KakeenResult.FoulError
                    If MyFlow(0) > 9 Then
                        bFlowDeselect = True
                    End If
            End Select

            If MyPass > 0 Then
                bFlowDeselect = True
            End If

            If bFlowDeselect Then
                btnClear.Select()
                ClearSelect()
            Else

                'エラーの場合の表示と選択のクリア foulFly、gidaGarami以外の場合はgidaGarami不可
                grpError.Visible = (MyResult = Global.Solrivel.Visco.Baseball.KakeenResult.Sissaku)
                chkGidaGarami.Checked = False
                chkGidaGarami.Enabled = (MyResult = Global.Solrivel.Visco.Baseball.KakeenResult.Sissaku) Or (MyResult = Global.Solrivel.Visco.Baseball.KakeenResult.Yasen)


                'ピンチプレイヤー入力に関する設定
                Select Case MyResult
                    Case KakeenResult.Sissaku, KakeenResult.Safe, KakeenResult.Out, KakeenResult.GidaSippai, KakeenResult.GidaSippaiOut
                        ' The pinch panel becomes usable only after a first fielder is picked and
                        ' while no pinch flow exists, which allows one pinch dialog per entry.
                        pnlPass.Enabled = (MyFlow(0) > 0) And (MyPass = 0)
                        pnlPass.Visible = True
                    Case Else
                        pnlPass.Enabled = False
                        pnlPass.Visible = False
                End Select

                'タッチアウト関連の表示
                Select Case MyResult
                    Case KakeenResult.Gida, KakeenResult.Gihi, KakeenResult.Out, KakeenResult.GidaSippaiOut
                        If MyVs.TouchOut Or MyVs.ForceOut Then
                            grpTouchOut.Visible = True
                        End If
                    Case Else
                        grpTouchOut.Visible = False
                        rabTouch0.Checked = True
                End Select

                '野手の表示の調整 
                Select Case MyResult
                    ' Hits reveal positions 7 to 15 only when nothing is picked yet, and bunt-type
                    ' results hide 7 to 15. Other results hide zones 10 to 15 and show 7 to 9
                    ' again unless a throw exists. Checked buttons are left as they are.
                    Case KakeenResult.Itiruida, KakeenResult.Niruida, KakeenResult.Sanruida
                        If MyFlow(0) = 0 And MyFlow(1) = 0 Then
                            setRadioButtonVisible(Picture, True, 7, 15)
                        End If
                    Case KakeenResult.NaiyaAnda, KakeenResult.BuntHit
                        setRadioButtonVisible(Picture, False, 7, 15)
                    Case Else
                        setRadioButtonVisible(Picture, False, 10, 15)
                        If MyFlow(1) = 0 Then
                            setRadioButtonVisible(Picture, True, 7, 9)
                        End If
                End Select
            End If

            '選択したRadioButtonにあわせて打球の種類を選択を初期化
            Select Case MyResult
                ' Gihi and FoulError force the fly line, which raises rabLine_CheckedChanged and
                ' updates MyLine.
                Case KakeenResult.Gihi, KakeenResult.FoulError
                    rabLineFly.Checked = True
            End Select



            WriteStatus()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

#End Region

#Region "RadioButtonイベント(位置)"
    ''' <summary>
    ''' A fielder click either extends MyFlow or, once a pinch flow exists, fills MyReturnFlow.
    ''' Clicking the already-checked button raises no CheckedChanged, so the same position cannot be
    ''' added twice in a row.
    ''' </summary>
    Private Sub rabPosition_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rab1.CheckedChanged, rab2.CheckedChanged, rab3.CheckedChanged, rab4.CheckedChanged, rab5.CheckedChanged, rab6.CheckedChanged, rab7.CheckedChanged, rab8.CheckedChanged, rab9.CheckedChanged, rab10.CheckedChanged, rab11.CheckedChanged, rab12.CheckedChanged, rab13.CheckedChanged, rab14.CheckedChanged, rab15.CheckedChanged, rab16.CheckedChanged, rab17.CheckedChanged, rab18.CheckedChanged, rab19.CheckedChanged, rab20.CheckedChanged
        Try
            Dim rob As RadioButton = CType(sender, RadioButton)
            If rob.Checked = False Then
                Exit Sub
            End If

            If MyPass = 0 Then
                If MyFlow(0) = 0 Then
                    ' The first pick asks for a drop point only for codes 1 to 13, unless the
                    ' NotSelectDropPoint setting is on or a command is being replayed. Codes 14
                    ' and above use Center and are remapped later by KakeenData2.
                    MyFlow(0) = rob.TabIndex
                    '落球点の有無
                    If MyFlow(0) <= 13 Then
                        If Not MyCommandInput Then
                            If MyVs.NotSelectDropPoint Then
                                MyDropPoint = DropPoint.Center
                            Else
                                ' The dialog is modal, and its DropPoint is stored once it closes.
                                Using frmD As New DropPointForm
                                    frmD.ShowDialog(Me)
                                    MyDropPoint = frmD.DropPoint
                                End Using
                            End If
                        End If
                    Else
                        MyDropPoint = DropPoint.Center
                    End If

                    ' A zone above 9 or a FoulError ends the sequence, so every fielder button
                    ' except the checked one is hidden. Otherwise only the zones are hidden, and
                    ' throws may follow.
                    If MyFlow(0) > 9 Or MyResult = KakeenResult.FoulError Then
                        setRadioButtonVisible(Picture, False, 1, 20)
                    Else
                        'ピンチプレイヤー入力
                        setRadioButtonVisible(Picture, False, 10, 15)
                        pnlPass.Enabled = (MyResult = KakeenResult.Out Or MyResult = KakeenResult.Safe Or MyResult = KakeenResult.Sissaku Or MyResult = KakeenResult.GidaSippai Or MyResult = KakeenResult.GidaSippaiOut)
                    End If
                Else
                    ' Later picks go into the first empty slot. Once all 9 slots are used, no more
                    ' buttons are shown.
                    MyFlow(AppTools.FlowCount(MyFlow)) = rob.TabIndex
                    If AppTools.FlowCount(MyFlow) = 9 Then
                        setRadioButtonVisible(Picture, False, 1, 20)
                    End If
                End If
            Else '代走時盗塁の場合

                ' Only the first click after a pinch flow counts. Slot 0 gets the position where
                ' the last pinch flow ended, and if the user clicked a different fielder, that
                ' fielder becomes slot 1. For a pinch flow ending at 4, a click on 2 gives {4, 2}
                ' and a click on 4 gives {4, 0}.
                If MyReturnFlow(0) = 0 Then
                    Dim ind As Integer = getLastFlow()

                    MyReturnFlow(0) = getRab(ind).TabIndex

                    '落球時は2回目の入力
                    If rob.TabIndex <> ind Then
                        MyReturnFlow(1) = rob.TabIndex
                    End If
                    ' Hiding the buttons blocks further return-play input until the next
                    ' ClearSelect.
                    setRadioButtonVisible(Picture, False, 1, 20)

                End If
            End If
            WriteStatus()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

#End Region

#Region "ButtonClickイベント(ピンチランナー)"
    ''' <summary>
    ''' Opens PinchPlayForm for the runner whose button was pressed, identified by its TabIndex,
    ''' starting from the fielder who last held the ball. It needs MyFlow(0) above 0, and pnlPass is
    ''' only enabled once a first fielder is set.
    ''' </summary>
    Private Sub btnPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPass1.Click, btnPass2.Click, btnPass3.Click
        Try
            Dim runnerIndex As Integer
            Dim pinchDefault As Integer()
            Dim runnerPinch As RunnerPinchFlow
            Dim runCount As Integer()
            Dim btn As Button = CType(sender, Button)
            runnerIndex = btn.TabIndex  '代走の対象走者
            pinchDefault = New Integer(8) {}
            ' FlowCount - 1 is the last filled slot, so with {6, 4, 0, ...} the pinch play starts
            ' at 4.
            pinchDefault(0) = MyFlow(AppTools.FlowCount(MyFlow) - 1)

            runCount = _runnersStatus.GetRunnerCounts()
            ' The selected runner's entry is zeroed in the counts handed to the dialog and set
            ' back to 1 afterwards.
            runCount(runnerIndex) = 0

            Using frmPinch As New PinchPlayForm(PinchType.Kakeen, pinchDefault, 0, runCount, runnerIndex)
                If frmPinch.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim l As List(Of RunnerPinchFlow) = frmPinch.RunnerPinchFlows
                    runnerPinch = New RunnerPinchFlow
                    runnerPinch.Runner = runnerIndex
                    runnerPinch.PinchFlow = frmPinch.PinchFlow
                    runnerPinch.OutType = frmPinch.OutType
                    ' The error position is kept only when the dialog enabled its error choice;
                    ' otherwise -1 marks that there is no error.
                    If frmPinch.rabError0.Enabled Then
                        runnerPinch.ErrorFlowIndex = frmPinch.ErrorFlowIndex
                    Else
                        runnerPinch.ErrorFlowIndex = -1
                    End If
                    ' The pressed runner's flow goes first, followed by any further flows the
                    ' dialog returned. MyPass then holds the total, so later fielder clicks fill
                    ' the return play.
                    MyRunnerPinchFlows.Add(runnerPinch)

                    For Each runnerPinch In l
                        MyRunnerPinchFlows.Add(runnerPinch)
                    Next
                    MyPass = MyRunnerPinchFlows.Count
                    pnlPass.Enabled = False
                    deselectRadioButton(Picture)
                    ' If the batted ball already had a throw, every fielder button is hidden, so
                    ' no return play can be entered.
                    If MyFlow(1) > 0 Then
                        setRadioButtonVisible(Picture, False, 1, 20)
                    End If
                End If
            End Using
            runCount(runnerIndex) = 1
            WriteStatus()

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the last position of the most recent pinch flow: the entry just before its first
    ''' FieldPlayer.NONE among indexes 1 to 8, for example 4 for {6, 4, NONE, ...}. It returns 0 if
    ''' all eight entries are set. At least one flow must be recorded, since index passCount - 1 is
    ''' read directly.
    ''' </summary>
    Private Function getLastFlow() As Integer

        '盗塁数
        Dim passCount As Integer = MyRunnerPinchFlows.Count
        Dim i As Integer

        Dim lastIndex As Integer
        With MyRunnerPinchFlows(passCount - 1)
            For i = 1 To 8
                If .PinchFlow(i) = FieldPlayer.NONE Then
                    lastIndex = .PinchFlow(i - 1)
                    Exit For
                End If
            Next
        End With

        Return lastIndex

    End Function
#End Region

#Region "RadioButtonイベント(ボールライン)"
    ''' <summary>
    ''' MyLine is the checked button's TabIndex. The same value indexes ballLineString and is
    ''' compared with BallLineType in drawParabola.
    ''' </summary>
    Private Sub rabLine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rabLineGrounder.CheckedChanged, rabLineFly.CheckedChanged, rabLineLiner.CheckedChanged
        Try
            Dim rob As RadioButton = CType(sender, RadioButton)
            If rob.Checked = False Then
                Exit Sub
            End If
            MyLine = rob.TabIndex
            WriteStatus()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
#End Region

#Region "RadioButtonイベント(フェア/ファウル)"
    ''' <summary>
    ''' MyFair comes from the control name, so renaming rabFair changes the result. Switching to
    ''' fair replaces a Foul or FoulError result with Out. Switching to foul keeps Gihi or Out and
    ''' otherwise selects Out. Checking rabOut runs the result handler before the visibility below
    ''' is applied.
    ''' </summary>
    Private Sub rabFair_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rabFair.CheckedChanged, rabFoul.CheckedChanged
        Try
            Dim rob As RadioButton = CType(sender, RadioButton)
            If rob.Checked = False Then
                Exit Sub
            End If
            MyFair = rob.Name.Equals("rabFair")
            If MyFair Then
                lblSyuturui.Text = "■出塁"
                If MyResult = KakeenResult.Foul Or MyResult = KakeenResult.FoulError Then
                    rabOut.Checked = True
                End If
            Else
                lblSyuturui.Text = "■ファウル"
                If Not (MyResult = KakeenResult.Gihi Or MyResult = KakeenResult.Out) Then
                    rabOut.Checked = True
                End If
            End If

            rabFoulResult.Visible = Not MyFair
            rabFoulError.Visible = Not MyFair
            picAnda.Visible = MyFair
            lblAnda.Visible = MyFair

            ' On foul, result buttons with TabIndex 0 to 9 are hidden except the checked one. On
            ' fair they are shown again while the two foul-only results are hidden.
            setRadioButtonVisible(grpResult, MyFair, 0, 9)

            '犠打関連
            chkGidaGarami.Visible = MyFair
            rabGidaSippai.Visible = MyFair
            rabGidaSippaiOut.Visible = MyFair


            WriteStatus()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
#End Region

#Region "RadioButtonイベント(失策位置番号)"
    ''' <summary>
    ''' MyErrorFlow takes the TabIndex of the chosen button. WriteStatus reads it as 0 for the
    ''' thrower and 1 for the catcher.
    ''' </summary>
    Private Sub rabError_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rabError1.CheckedChanged, rabError2.CheckedChanged
        Try
            Dim rob As RadioButton = CType(sender, RadioButton)
            If rob.Checked = False Then
                Exit Sub
            End If
            MyErrorFlow = rob.TabIndex
            WriteStatus()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
#End Region

#Region "CheckBoxイベント(犠打)"
    ''' <summary>
    ''' Also raised when ClearSelect or the result handler unchecks the box, which keeps
    ''' MyGidaGarami in step with it.
    ''' </summary>
    Private Sub chkGidaGarami_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGidaGarami.CheckedChanged
        Try
            MyGidaGarami = chkGidaGarami.Checked
            WriteStatus()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
#End Region

#Region "RadioButtonイベント(タッチアウト)"
    Private Sub rabTouch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rabTouch0.CheckedChanged, rabTouch1.CheckedChanged, rabTouch2.CheckedChanged
        Try
            Dim rob As RadioButton = CType(sender, RadioButton)
            If rob.Checked = False Then
                Exit Sub
            End If
            ' MyOutType is the TabIndex. SetCommand maps CatchOut, TouchOut and ForceOut to
            ' rabTouch0, rabTouch1 and rabTouch2.
            MyOutType = rob.TabIndex
            WriteStatus()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
#End Region

#Region "RadioButtonユーティリティ"

    ''' <summary>
    ''' Shows or hides the RadioButtons that are direct children of parentCtl with a TabIndex in the
    ''' inclusive range. Only the exact type RadioButton matches, and nested controls are not
    ''' searched. A checked button is never changed, so callers deselect first when the current
    ''' choice must also disappear.
    ''' </summary>
    Private Sub setRadioButtonVisible(ByVal parentCtl As Control, ByVal visible As Boolean, ByVal startIndex As Integer, ByVal endIndex As Integer)
        Dim ctl As Control
        For Each ctl In parentCtl.Controls
            If ctl.GetType.Equals(GetType(RadioButton)) Then
                Dim ctlR As RadioButton = CType(ctl, RadioButton)
                If startIndex <= ctlR.TabIndex And ctlR.TabIndex <= endIndex Then
                    'チェックが入っているコントロールは変更しない
                    If Not ctlR.Checked Then
                        If ctlR.Visible <> visible Then
                            ctlR.Visible = visible
                        End If
                    End If
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Returns the first checked RadioButton among the direct children, or Nothing when none is
    ''' checked.
    ''' </summary>
    Private Function getCheckedRadioButton(ByVal parentCtl As Control) As RadioButton
        Dim ctl As Control
        For Each ctl In parentCtl.Controls
            If ctl.GetType.Equals(GetType(RadioButton)) Then
                Dim ctlR As RadioButton = CType(ctl, RadioButton)
                If ctlR.Checked Then
                    getCheckedRadioButton = ctlR
                    Exit Function
                End If
            End If
        Next
        getCheckedRadioButton = Nothing
    End Function
    Private Sub deselectRadioButton(ByVal parentCtl As Control)
        Dim rab As RadioButton = getCheckedRadioButton(parentCtl)
        If Not IsNothing(rab) Then
            rab.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Yields 0 when nothing is checked, because the function value is never assigned in that case.
    ''' </summary>
    Private Function getCheckedRadioButtonIndex(ByVal parentCtl As Control) As Integer
        Dim rab As RadioButton = getCheckedRadioButton(parentCtl)
        If Not IsNothing(rab) Then
            getCheckedRadioButtonIndex = rab.TabIndex
        End If
    End Function

    ''' <summary>
    ''' Checks every direct child RadioButton whose TabIndex equals i, which raises its handler. The
    ''' returned Integer is never assigned, so it is always 0.
    ''' </summary>
    Private Function checkRadioButton(ByVal parentCtl As Control, ByVal i As Integer) As Integer
        Dim ctl As Control

        For Each ctl In parentCtl.Controls
            If ctl.GetType.Equals(GetType(RadioButton)) Then
                Dim ctlR As RadioButton = CType(ctl, RadioButton)
                If ctlR.TabIndex = i Then
                    ctlR.Checked = True
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Maps a position code to its button: 0 is the batter marker and 1 to 20 are the rab buttons;
    ''' any other value yields Nothing.
    ''' </summary>
    Private Function getRab(ByVal i As Integer) As RadioButton
        Select Case i
            Case 0 : getRab = rabBatter
            Case 1 : getRab = rab1
            Case 2 : getRab = rab2
            Case 3 : getRab = rab3
            Case 4 : getRab = rab4
            Case 5 : getRab = rab5
            Case 6 : getRab = rab6
            Case 7 : getRab = rab7
            Case 8 : getRab = rab8
            Case 9 : getRab = rab9
            Case 10 : getRab = rab10
            Case 11 : getRab = rab11
            Case 12 : getRab = rab12
            Case 13 : getRab = rab13
            Case 14 : getRab = rab14
            Case 15 : getRab = rab15
            Case 16 : getRab = rab16
            Case 17 : getRab = rab17
            Case 18 : getRab = rab18
            Case 19 : getRab = rab19
            Case 20 : getRab = rab20
            Case Else : getRab = Nothing
        End Select
    End Function
#End Region

#Region "コマンド対応"

    ''' <summary>
    ''' Escape cancels and closes. Enter replays a typed command; with an empty command box it acts
    ''' as OK, but only when btnOK is enabled.
    ''' </summary>
    Private Sub KakeenForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                Case Keys.Enter
                    If txtCmd.Text.Length > 0 Then
                        SetCommand(txtCmd.Text)
                    Else
                        If btnOK.Enabled Then
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        End If
                    End If
            End Select
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Digits, '+', '.', backspace, '*', '-' and '/' pass, and every other key is swallowed. A key
    ''' typed while another control has focus moves focus to txtCmd and is appended there, so the
    ''' command box fills without clicking it. Backspace is not appended.
    ''' </summary>
    Private Sub KakeenForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Select Case e.KeyChar
            Case "0"c To "9"c, "+", "."
            Case vbBack, "*", "-", "/"
            Case Else
                e.Handled = True
        End Select
        If Not txtCmd.Focused Then
            txtCmd.Focus()
            If Not e.Handled And Not e.KeyChar = vbBack Then
                txtCmd.AppendText(e.KeyChar)
            End If
        End If
    End Sub

    ''' <summary>
    ''' プレイコマンドを解析してForm上に反映する
    ''' </summary>
    ''' <param name="cmd">プレイコマンドの文字列</param>
    Private Sub SetCommand(ByVal cmd As String)

        Dim r As System.Windows.Forms.RadioButton
        Dim i As Integer

        ' While this flag is set, fielder picks keep the parsed drop point instead of opening the
        ' drop-point dialog. Finally clears it even when parsing or replay throws. Exceptions are
        ' not caught here and reach the Catch in KakeenForm_KeyDown.
        MyCommandInput = True
        Try

        ' Starts from a clean flow so that the replayed clicks fill MyFlow from slot 0.
        ClearSelect()
        r = Nothing

        Dim scd As New KakeenCommand(cmd, _runnersStatus.GetRunnerCounts)
        scd.AnalysisCommand()
        Dim d As KakeenCommand.KakeenCommandStruct
        d = scd.CommandData

        ' Fair or foul is set before the result because the fair/foul handler can replace the
        ' result with Out.
        If d.Fair Then
            rabFair.Checked = True
        Else
            rabFoul.Checked = True
        End If

        Select Case d.Result
            Case KakeenResult.Itiruida : r = rabItiruida
            Case KakeenResult.Niruida : r = rabNiruida
            Case KakeenResult.Sanruida : r = rabSanruida
            Case KakeenResult.Honruida : r = rabHonruida
            Case KakeenResult.NaiyaAnda : r = rabNaiyaAnda
            Case KakeenResult.BuntHit : r = rabBuntHit
            Case KakeenResult.Sissaku : r = rabSissaku
            Case KakeenResult.Yasen : r = rabYasen
            Case KakeenResult.Safe : r = rabSafe
            Case KakeenResult.Gida : r = rabGida
            Case KakeenResult.Gihi : r = rabGihi
            Case KakeenResult.Out : r = rabOut
            Case KakeenResult.Foul : r = rabFoulResult
            Case KakeenResult.GidaSippai : r = rabGidaSippai
            Case KakeenResult.GidaSippaiOut : r = rabGidaSippaiOut
            Case KakeenResult.FoulError : r = rabFoulError
        End Select
        ' A result whose button is hidden, such as a fair-only result in foul mode, is skipped,
        ' and the current result stays.
        If r IsNot Nothing AndAlso r.Visible Then
            r.Checked = True
        End If

        If d.GidaGarami Then
            chkGidaGarami.Checked = True
        End If

        Select Case d.Line
            Case BallLineType.Grounder : rabLineGrounder.Checked = True
            Case BallLineType.Fly : rabLineFly.Checked = True
            Case BallLineType.Liner : rabLineLiner.Checked = True
        End Select

        ' Assigned after the result because a result change can run ClearSelect, which resets the
        ' drop point to Center. Positions 14 and above still overwrite it with Center when they
        ' are replayed.
        MyDropPoint = d.DropPoint

        ' ErrorFlow 0 selects rabError1, and any other value selects rabError2.
        If d.ErrorFlow = 0 Then
            rabError1.Checked = True
        Else
            rabError2.Checked = True
        End If

        Select Case d.OutType
            Case OutType.CatchOut : rabTouch0.Checked = True
            Case OutType.TouchOut : rabTouch1.Checked = True
            Case OutType.ForceOut : rabTouch2.Checked = True
        End Select

        ' Each non-zero flow entry is replayed as a fielder click, so the position handler appends
        ' the entries in order. Entries whose buttons are hidden by the current result are
        ' dropped. A value above 20 makes getRab return Nothing and r.Visible throw.
        For i = 0 To 8
            If d.Flow(i) > 0 Then
                r = getRab(d.Flow(i))
                If r.Visible Then
                    r.Checked = True
                End If
            End If
        Next i

        ' A parsed pinch flow is installed directly, following the OK path of btnPass_Click
        ' without opening PinchPlayForm. When a throw is present, buttons 1 to 18 are hidden.
        If d.Pass > 0 Then
            MyRunnerPinchFlows = d.RunnerPinchFlows
            MyPass = d.Pass
            pnlPass.Enabled = False
            deselectRadioButton(Picture)
            If MyFlow(1) > 0 Then
                setRadioButtonVisible(Picture, False, 1, 18)
            End If
        End If
        ' Replays the return play as a single click, and the position handler always takes slot 0
        ' from the end of the last pinch flow. Clicking ReturnFlow(0) when it equals that end
        ' records {end, 0}. Clicking ReturnFlow(1) records {end, ReturnFlow(1)}.
        If d.ReturnFlow(0) > 0 Then
            If d.ReturnFlow(1) = 0 Then
                r = getRab(d.ReturnFlow(0))
            Else  '落球など 1度送球後2度目の送球がある場合
                r = getRab(d.ReturnFlow(1))
            End If
            If r.Visible Then
                r.Checked = True
            End If
        End If

        WriteStatus()

        ' The command box is emptied only when the replay completes without an exception.
        txtCmd.Text = ""
        Finally
            MyCommandInput = False
        End Try
    End Sub
#End Region

#Region "Buttonイベント(OK)"
    ''' <summary>
    ''' Setting DialogResult on a modal form closes it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#End Region

#Region "LabelClickイベント"
    Private Sub lbl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl1.Click
        labelClickToRadioButton(rab1)
    End Sub

    Private Sub lbl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl2.Click
        labelClickToRadioButton(rab2)
    End Sub

    Private Sub lbl3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl3.Click
        labelClickToRadioButton(rab3)
    End Sub

    Private Sub lbl5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl5.Click
        labelClickToRadioButton(rab5)
    End Sub

    Private Sub lbl4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl4.Click
        labelClickToRadioButton(rab4)
    End Sub

    Private Sub lbl11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl11.Click
        labelClickToRadioButton(rab11)
    End Sub

    Private Sub lbl6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl6.Click
        labelClickToRadioButton(rab6)
    End Sub

    Private Sub lbl10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl10.Click
        labelClickToRadioButton(rab10)
    End Sub

    Private Sub lbl21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl21.Click
        labelClickToRadioButton(rab15)
    End Sub

    Private Sub lbl14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl14.Click
        labelClickToRadioButton(rab14)
    End Sub

    Private Sub lbl9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl9.Click
        labelClickToRadioButton(rab9)
    End Sub

    Private Sub lbl7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl7.Click
        labelClickToRadioButton(rab7)
    End Sub

    Private Sub lbl13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl13.Click
        labelClickToRadioButton(rab13)
    End Sub

    Private Sub lbl12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl12.Click
        labelClickToRadioButton(rab12)
    End Sub
    Private Sub lbl8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl8.Click
        labelClickToRadioButton(rab8)
    End Sub


    Private Sub lbl17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl17.Click
        labelClickToRadioButton(rab17)
    End Sub

    Private Sub lbl20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl20.Click
        labelClickToRadioButton(rab20)
    End Sub

    Private Sub lbl19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl19.Click
        labelClickToRadioButton(rab19)
    End Sub

    Private Sub lbl18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl18.Click
        labelClickToRadioButton(rab18)
    End Sub

    Private Sub lbl16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl16.Click
        labelClickToRadioButton(rab16)
    End Sub


    ''' <summary>
    ''' Labels act as larger click targets, but a hidden button stays unselectable, so the
    ''' visibility rules still apply.
    ''' </summary>
    Private Sub labelClickToRadioButton(ByVal rab As RadioButton)
        If rab.Visible Then
            rab.PerformClick()
        End If
    End Sub

#End Region

#Region "入力画面のタイプ"
    ''' <summary>
    ''' Startup presets read by the constructor. Kakeen preselects Out, grounder and fair. HomeRun
    ''' preselects Honruida, fly and fair. InfieldFly preselects Out, fly and fair and hides
    ''' positions 7 to 9 on the first clear.
    ''' </summary>
    Public Enum DefaultSelectType
        Kakeen
        HomeRun
        InfieldFly
    End Enum
#End Region


End Class
