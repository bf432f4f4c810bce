Imports Solrivel.Visco.Baseball

''' <summary>
''' 走者の進塁(盗塁・暴投・捕逸・走塁妨害・失策・送球間・打者による進塁)を入力するフォームクラスです。
''' </summary>
Partial Friend Class AdvanceForm

    ''' <summary>
    ''' Only IsFirstPlay, NumOfBase and DefaultBattingOrder are read from param. If any step throws,
    ''' the error is shown and the form is still created, with whatever setup had been done up to
    ''' that point.
    ''' </summary>
    Public Sub New(ByVal param As AdvanceFormParam)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Try
            InitializeComponent()
            _isFirstPlay = param.IsFirstPlay
            '初期設定
            ' 本塁までの残りの塁数が進塁数の上限
            nudAdvNum.Maximum = Math.Max(1, 4 - param.NumOfBase)
            ' Maximum is set first and is never below 1, so assigning 1 here cannot fall outside
            ' the allowed range.
            nudAdvNum.Value = 1
            ' The default is clamped because assigning a Value outside Minimum..Maximum throws.
            ' For example, with a range of 1 to 9, a default of 0 becomes 1 and 12 becomes 9.
            nudBatter.Value = Math.Min(Math.Max(param.DefaultBattingOrder, nudBatter.Minimum), nudBatter.Maximum)
            cboFielder.SelectedIndex = 0
            ' rabReason_CheckedChanged casts each Tag back to an AdvanceReason. A new reason
            ' button needs its Tag set here and must also be added to that handler's Handles list.
            rabNormalAdvance.Tag = AdvanceReason.NormalAdvance
            rabSteal.Tag = AdvanceReason.Steal
            rabWildPitch.Tag = AdvanceReason.WildPitch
            rabPassBall.Tag = AdvanceReason.PassBall
            rabObstraction.Tag = AdvanceReason.Obstraction
            rabSissaku.Tag = AdvanceReason.Sissaku
            rabSoukyuu.Tag = AdvanceReason.Soukyuu
            ' Checked を設定すると rabReason_CheckedChanged が _reason とボタンの状態を決める
            rabSteal.Checked = True
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try

    End Sub

#Region " Members "
    ''' <summary>
    ''' Only rabReason_CheckedChanged sets this. It decides which inputs are enabled and which
    ''' fields PlayRecord fills.
    ''' </summary>
    Private _reason As AdvanceReason
    ''' <summary>
    ''' 失策・送球間のときの送球経路(9 枠)と、失策のときにエラーを起こした野手の添字。
    ''' </summary>
    Private _pinchFlow() As FieldPlayer = New FieldPlayer(8) {}
    ''' <summary>
    ''' Filled from PinchPlayForm together with _pinchFlow. It is copied into the record only for
    ''' Sissaku.
    ''' </summary>
    Private _errorFlowIndex As Integer
    ''' <summary>
    ''' Stays Nothing for reasons other than steal, wild pitch and passed ball. It is set to Action
    ''' without asking on the first play.
    ''' </summary>
    Private _checkTiming As OccasionCase?
    ''' <summary>
    ''' When True, btnOK_Click skips TimingForm.
    ''' </summary>
    Private _isFirstPlay As Boolean

    ''' <summary>
    ''' Each read builds a new record from the controls and fields as they are at that moment, so it
    ''' should be read after the form has closed with OK.
    ''' </summary>
    Public ReadOnly Property PlayRecord() As PlayRecordAdvance
        Get
            ' Assigning to the property name sets the return value. The lines below then fill that
            ' same object.
            PlayRecord = New PlayRecordAdvance()
            '進塁要因
            PlayRecord.Reason = _reason
            PlayRecord.AdvNum = CInt(nudAdvNum.Value)
            PlayRecord.Continue = False
            PlayRecord.CheckTiming = _checkTiming
            ' Only the fields that belong to the reason are filled. A steal, for example, leaves
            ' RelatedBatter, Fielder and BallFlow untouched.
            Select Case _reason
                Case AdvanceReason.NormalAdvance
                    PlayRecord.RelatedBatter = CInt(nudBatter.Value)
                Case AdvanceReason.Obstraction
                    PlayRecord.RelatedBatter = CInt(nudBatter.Value)
                    ' Combo index 0 maps to FieldPlayer 1, so the combo items must be listed in
                    ' FieldPlayer order.
                    PlayRecord.Fielder = CType(cboFielder.SelectedIndex + 1, FieldPlayer)
                Case AdvanceReason.Sissaku
                    ' Every slot of _pinchFlow is appended as it stands.
                    PlayRecord.BallFlow.AddRange(_pinchFlow)
                    PlayRecord.ErrorFlowIndex = _errorFlowIndex
                Case AdvanceReason.Soukyuu
                    PlayRecord.BallFlow.AddRange(_pinchFlow)
            End Select
        End Get
    End Property

#End Region

    Private Sub rabReason_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rabNormalAdvance.CheckedChanged, rabSteal.CheckedChanged, rabWildPitch.CheckedChanged, rabPassBall.CheckedChanged, rabObstraction.CheckedChanged, rabSissaku.CheckedChanged, rabSoukyuu.CheckedChanged
        Try
            Dim radio As RadioButton = CType(sender, RadioButton)
            ' Checking one button also raises CheckedChanged for the button being cleared. That
            ' call exits here, so only the newly checked button sets the state.
            If radio.Checked = False Then Exit Sub
            _reason = CType(radio.Tag, AdvanceReason)

            '理由ごとに必要な入力だけを有効にする
            nudBatter.Enabled = (_reason = AdvanceReason.NormalAdvance Or _reason = AdvanceReason.Obstraction)
            cboFielder.Enabled = (_reason = AdvanceReason.Obstraction)
            ' OK stays disabled for Sissaku and Soukyuu until the first slot of _pinchFlow is
            ' above zero. A flow entered earlier therefore survives switching to another reason
            ' and back.
            Dim needsFlow As Boolean = (_reason = AdvanceReason.Sissaku Or _reason = AdvanceReason.Soukyuu)
            btnPinchPlay.Enabled = needsFlow
            ' 失策と送球間は送球経路が入力されるまで OK できない
            btnOK.Enabled = (Not needsFlow) OrElse _pinchFlow(0) > 0
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' プレー経過ボタンを押して、送球経路を入力する画面を起動する
    ''' </summary>
    Private Sub btnPinchPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPinchPlay.Click
        Try
            ' The current flow is passed in, so the dialog opens with what was entered before. On
            ' cancel, _pinchFlow and _errorFlowIndex keep their earlier values.
            Using dlg As New PinchPlayForm(PinchType.Safe, _pinchFlow, 0, Nothing, 0)
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    _pinchFlow = dlg.PinchFlow
                    _errorFlowIndex = dlg.ErrorFlowIndex
                    btnOK.Enabled = True
                End If
            End Using
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' リアルタイム入力時用のタイミングを決定する
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Timing is asked only for steal, wild pitch and passed ball. Other reasons record no
            ' timing.
            Select Case _reason
                Case AdvanceReason.Steal, AdvanceReason.WildPitch, AdvanceReason.PassBall
                    ' 最初のプレーではタイミングを聞かない
                    If _isFirstPlay Then
                        _checkTiming = OccasionCase.Action
                    Else
                        ' If TimingForm is cancelled, the Exit Sub below leaves before
                        ' DialogResult is set. AdvanceForm stays open and OK can be pressed again.
                        Using chkForm As New TimingForm()
                            chkForm.Label1.Text = "進塁のタイミングを選択してください。"
                            '選択されない時は終了
                            If chkForm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                            _checkTiming = chkForm.CheckTiming
                        End Using
                    End If
                Case Else
                    _checkTiming = Nothing
            End Select

            ' Setting DialogResult already ends a modal dialog, and Close is then called as well.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
End Class
